<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.RightToLeft.DefaultVB" %>
<html>
<head><title>Right to left</title></head>
<body>
    <form id="form1" runat="server">
        <div dir="rtl">
            <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
        </div>
    </form>
</body>
</html>
