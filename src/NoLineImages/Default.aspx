<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.NoLineImages.DefaultVB" %>
<html>
<head><title>No line images</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
    </form>
</body>
</html>
