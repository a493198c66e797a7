<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.ModalDialog.DefaultVB" %>
<html>
<head><title>Modal dialog</title></head>
<body>
    <form id="form1" runat="server">
        <asp:TextBox ID="TextBox1" runat="server" />
        <asp:Button ID="Button1" runat="server" Text="Submit" />
    </form>
</body>
</html>
