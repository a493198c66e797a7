<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.MultipleSelect.DefaultVB" %>
<html>
<head><title>Multiple select</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" MultipleSelect="True" ContentFile="~/TreeView/Data/Sample.xml" />
        <asp:Button ID="Button1" runat="server" Text="Show selected nodes" OnClick="ShowSelected" />
        <asp:Label ID="info" runat="server" />
    </form>
</body>
</html>
