<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.CustomNodeStyle.DefaultVB" %>
<html>
<head><title>Custom node style</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
    </form>
</body>
</html>
