<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.ClientLoadOnDemandSql.DefaultVB" %>
<html>
<head><title>Load on demand: database</title></head>
<body>
    <form id="form1" runat="server">
        <asp:RadioButtonList ID="LoadingMessagePos" runat="server" AutoPostBack="True" OnSelectedIndexChanged="LoadingMessagePositionChanged">
            <asp:ListItem Selected="True">Before</asp:ListItem>
            <asp:ListItem>After</asp:ListItem>
            <asp:ListItem>Below</asp:ListItem>
            <asp:ListItem>None</asp:ListItem>
        </asp:RadioButtonList>
        <rad:RadTreeView ID="RadTree1" runat="server" />
    </form>
</body>
</html>
