<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.Keyboard.DefaultVB" %>
<html>
<head><title>Keyboard</title></head>
<body>
    <form id="form1" runat="server">
        <asp:DataGrid ID="datagrid1" runat="server" />
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
    </form>
</body>
</html>
