<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.AddRemoveDisable.DefaultVB" %>
<html>
<head><title>Add, remove and disable nodes</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="tree.xml" OnNodeClick="TreeViewAction" />
    </form>
</body>
</html>
