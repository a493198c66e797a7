<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.Overview.DefaultVB" %>
<html>
<head><title>Overview</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
    </form>
</body>
</html>
