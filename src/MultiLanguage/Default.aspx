<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.MultiLanguage.DefaultVB" %>
<html>
<head><title>Multi-language</title></head>
<body>
    <form id="form1" runat="server">
        <asp:RadioButtonList ID="Language" runat="server" AutoPostBack="True" OnSelectedIndexChanged="SwitchLang">
            <asp:ListItem Value="en.xml" Selected="True">English</asp:ListItem>
            <asp:ListItem Value="de.xml">Deutsch</asp:ListItem>
            <asp:ListItem Value="fr.xml">Français</asp:ListItem>
        </asp:RadioButtonList>
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="en.xml" />
    </form>
</body>
</html>
