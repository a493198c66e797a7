<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.Templates.DefaultVB" %>
<html>
<head><title>Custom template</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
    </form>
</body>
</html>
