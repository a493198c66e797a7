<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.Skinning.DefaultVB" %>
<html>
<head><title>Skinning</title></head>
<body>
    <form id="form1" runat="server">
        <asp:RadioButtonList ID="RadioButtonList1" runat="server" AutoPostBack="True" />
        <rad:RadTreeView ID="RadTreeView1" runat="server" Skin="A" ContentFile="~/TreeView/Data/Sample.xml" />
    </form>
</body>
</html>
