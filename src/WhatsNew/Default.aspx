<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.WhatsNew.DefaultVB" %>
<html>
<head><title>What's new</title></head>
<body>
    <form id="form1" runat="server">
        <asp:CheckBox ID="CheckBoxes" runat="server" AutoPostBack="True" Text="Check boxes" />
        <asp:CheckBox ID="AutoCheckChildNodes" runat="server" AutoPostBack="True" Text="Check child nodes" />
        <asp:CheckBox ID="MultipleNodes" runat="server" AutoPostBack="True" Text="Multiple select" />
        <asp:CheckBox ID="SingleExpandPath" runat="server" AutoPostBack="True" Text="Single expand path" />
        <asp:CheckBox ID="DragAndDrop" runat="server" AutoPostBack="True" Text="Drag and drop" />
        <asp:DropDownList ID="Skins" runat="server" AutoPostBack="True" OnSelectedIndexChanged="SwitchSkins">
            <asp:ListItem>A</asp:ListItem>
            <asp:ListItem>B</asp:ListItem>
            <asp:ListItem>C/D</asp:ListItem>
            <asp:ListItem>C/E</asp:ListItem>
        </asp:DropDownList>
        <rad:RadTreeView ID="RadTree1" runat="server" Skin="A" CheckBoxes="True" AfterClientCheck="CheckChildNodes" MultipleSelect="True" SingleExpandPath="True" DragAndDrop="True"
            OnNodeEdit="HandleNodeEdit" OnNodeContextClick="HandleContextClick" OnNodeDrop="HandleDrop" ContentFile="tree1.xml" />
        <rad:RadTreeView ID="RadTree2" runat="server" Skin="A" CheckBoxes="True" AfterClientCheck="CheckChildNodes" MultipleSelect="True" SingleExpandPath="True" DragAndDrop="True"
            OnNodeEdit="HandleNodeEdit" OnNodeContextClick="HandleContextClick" OnNodeDrop="HandleDrop" ContentFile="tree2.xml" />
        <asp:Label ID="DragMessage" runat="server" />
        <div id="Grid">
            <asp:DataGrid ID="DataGrid1" runat="server" />
        </div>
        <asp:TextBox ID="NodeText" runat="server" />
        <asp:Button ID="SubmitButton" runat="server" Text="Submit" />
    </form>
</body>
</html>
