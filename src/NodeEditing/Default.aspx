<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.NodeEditing.DefaultVB" %>
<html>
<head><title>Node editing</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" OnNodeEdit="HandleNodeEdit" />
    </form>
</body>
</html>
