<%@ Page Inherits="Telerik.TreeViewExamplesVBNET.TreeView.Examples.Functionality.DragAndDropNodes.DefaultVB" ValidateRequest="false" %>
<html>
<head><title>Drag and drop nodes</title></head>
<body>
    <form id="form1" runat="server">
        <asp:CheckBox ID="ChbMultipleSelect" runat="server" AutoPostBack="True" Text="Multiple select" />
        <asp:CheckBox ID="ChbBetweenNodes" runat="server" AutoPostBack="True" Text="Drop between nodes" />
        <rad:RadTreeView ID="RadTree1" runat="server" DragAndDrop="True" OnNodeDrop="HandleDrop" ContentFile="~/TreeView/Data/Sample.xml" />
        <rad:RadTreeView ID="RadTree2" runat="server" DragAndDrop="True" OnNodeDrop="HandleDrop" ContentFile="tree2.xml" />
        <asp:Label ID="DragMessage" runat="server" />
        <div id="Grid">
            <asp:DataGrid ID="DataGrid1" runat="server" />
        </div>
        <asp:Label ID="Label1" runat="server" Text="Node text:" />
        <asp:TextBox ID="NodeText" runat="server" />
        <asp:Button ID="SubmitButton" runat="server" Text="Submit" />
        <input type="hidden" id="prompt_result" runat="server" />
    </form>
</body>
</html>
