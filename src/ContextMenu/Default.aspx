<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.ContextMenu.DefaultVB" %>
<html>
<head><title>Context menu</title></head>
<body>
    <form id="form1" runat="server">
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="menus.xml" OnNodeContextClick="ContextClicked" OnNodeClick="NodeClicked" />
        <rad:RadTreeView ID="RadTree2" runat="server" ContentFile="menus.xml" OnNodeContextClick="ContextClicked" OnNodeClick="NodeClicked" />
        <asp:Label ID="message" runat="server" />
    </form>
</body>
</html>
