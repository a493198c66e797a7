<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.TreeViewComboBox.DefaultVB" ValidateRequest="false" %>
<html>
<head><title>Tree in a combo box</title></head>
<body>
    <form id="form1" runat="server">
        <asp:TextBox ID="city" runat="server" />
        <asp:RequiredFieldValidator ID="Requiredfieldvalidator1" runat="server" ControlToValidate="city" ErrorMessage="Please choose a city" />
        <rad:RadTreeView ID="RadTree1" runat="server" ContentFile="cities.xml" />
        <asp:Button ID="Button1" runat="server" Text="Submit" OnClick="ProcessButtonClick" />
        <asp:Label ID="SelectedCity" runat="server" />
    </form>
</body>
</html>
