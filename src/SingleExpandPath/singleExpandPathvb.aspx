<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.SingleExpandPath.DefaultVB" %>
<html>
<head><title>Single expand path</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" SingleExpandPath="True" ContentFile="~/TreeView/Data/Sample.xml" />
    </form>
</body>
</html>
