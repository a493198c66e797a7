<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.CheckBoxes.DefaultVB" %>
<html>
<head><title>Check boxes</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" CheckBoxes="True" ContentFile="~/TreeView/Data/Sample.xml" />
        <asp:Button ID="Button1" runat="server" Text="Show checked nodes" OnClick="ShowCheckedNodes" />
        <asp:Label ID="nodesClientside" runat="server" />
        <rad:RadTreeView ID="RadTree2" runat="server" CheckBoxes="True" ContentFile="~/TreeView/Data/Sample.xml" />
        <asp:Button ID="Button2" runat="server" Text="Show checked nodes" />
        <asp:Label ID="nodesServerside" runat="server" />
    </form>
</body>
</html>
