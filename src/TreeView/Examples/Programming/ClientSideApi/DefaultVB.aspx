<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.TreeView.Examples.Programming.ClientSideApi.DefaultVB" %>
<html>
<head><title>Client-side API</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTreeView1" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
        <rad:RadTreeView ID="RadTreeView2" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
        <rad:RadTreeView ID="RadTreeView3" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
        <asp:Label ID="Label2" runat="server" />
        <button id="Button1" runat="server" type="button">Button1</button>
        <asp:Button ID="Button2" runat="server" Text="Button2" />
    </form>
</body>
</html>
