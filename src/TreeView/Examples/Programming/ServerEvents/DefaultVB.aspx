<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.TreeView.Examples.Programming.ServerEvents.DefaultVB" %>
<html>
<head><title>Server events</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTreeView1" runat="server" ContentFile="~/TreeView/Data/Sample.xml" />
        <asp:CheckBox ID="BeforeClientClick" runat="server" AutoPostBack="True" Text="BeforeClientClick" />
        <asp:CheckBox ID="BeforeClientCheck" runat="server" AutoPostBack="True" Text="BeforeClientCheck" />
        <asp:CheckBox ID="BeforeClientToggle" runat="server" AutoPostBack="True" Text="BeforeClientToggle" />
        <asp:CheckBox ID="BeforeClientHighlight" runat="server" AutoPostBack="True" Text="BeforeClientHighlight" />
        <asp:CheckBox ID="BeforeClientDrag" runat="server" AutoPostBack="True" Text="BeforeClientDrag" />
        <asp:CheckBox ID="BeforeClientDrop" runat="server" AutoPostBack="True" Text="BeforeClientDrop" />
        <asp:CheckBox ID="AfterClientEdit" runat="server" AutoPostBack="True" Text="AfterClientEdit" />
    </form>
</body>
</html>
