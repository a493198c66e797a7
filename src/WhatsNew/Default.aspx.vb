' Runs two tree views whose features are switched by check boxes and a skin drop-down, with
' context-menu editing and drag and drop. A drop onto a tree node moves the dragged or selected
' nodes within the trees. A drop on the element whose ID is "Grid" appends a row per node to a
' DataTable kept in session and rebinds the grid. On first load, every option box starts checked
' and the grid gets three filler rows. After that, each CheckedChanged handler copies its box's
' state to both trees.
Imports Telerik.WebControls
Imports System.Collections.Generic
Imports Telerik.QuickStart

Namespace WhatsNew
    Public Class DefaultVB : Inherits XhtmlPage

        Protected RadTree2 As Telerik.WebControls.RadTreeView
        Protected DragMessage As System.Web.UI.WebControls.Label
        Protected DataGrid1 As System.Web.UI.WebControls.DataGrid
        Protected Skins As System.Web.UI.WebControls.DropDownList
        Protected WithEvents DragAndDrop As System.Web.UI.WebControls.CheckBox
        Protected NodeText As System.Web.UI.WebControls.TextBox
        Protected SubmitButton As System.Web.UI.WebControls.Button
        Protected RadTree1 As Telerik.WebControls.RadTreeView
        Protected WithEvents CheckBoxes As System.Web.UI.WebControls.CheckBox
        Protected WithEvents AutoCheckChildNodes As System.Web.UI.WebControls.CheckBox
        Protected WithEvents SingleExpandPath As System.Web.UI.WebControls.CheckBox
        Protected WithEvents MultipleNodes As System.Web.UI.WebControls.CheckBox


        'initialize a data table and bind it to the datagrid
        Private Sub PopulateGrid()
            ' Each filler row holds one string per column, in the order Text, Value, Category.
            Dim placeholders() As String = {"Drop", "A Tree Node", "Here"}
            Dim dt As DataTable = New DataTable()
            dt.Columns.Add("Text")
            dt.Columns.Add("Value")
            dt.Columns.Add("Category")
            ' Three identical rows, so a fresh grid shows "Drop", "A Tree Node", "Here" three
            ' times.
            dt.Rows.Add(placeholders)
            dt.Rows.Add(placeholders)
            dt.Rows.Add(placeholders)
            ' Kept in session under "DataTable" so that later grid drops can append to the same
            ' table; HandleDrop reads it back by that key.
            Session.Item("DataTable") = dt
            DataGrid1.DataSource = dt
            DataGrid1.DataBind()
        End Sub

        ''' <summary>
        ''' Builds one row from the node's text, value and category, and rebinds so the grid shows
        ''' the new row at once.
        ''' </summary>
        Private Sub AddRowToGrid(ByVal dt As DataTable, ByVal node As RadTreeNode)
            ' row(2) holds three elements, 0 to 2, in the same order as the columns added in
            ' PopulateGrid.
            Dim row(2) As String
            row(0) = node.Text
            row(1) = node.Value
            row(2) = node.Category
            dt.Rows.Add(row)
            DataGrid1.DataSource = dt
            ' When several nodes are dropped, this rebind runs once per node.
            DataGrid1.DataBind()
        End Sub

        ''' <summary>
        ''' Called only on first load. Setting Checked in code does not raise CheckedChanged, so
        ''' this does not change any tree property.
        ''' </summary>
        Protected Sub InitCheckBoxes()
            Me.CheckBoxes.Checked = True
            AutoCheckChildNodes.Checked = True
            MultipleNodes.Checked = True
            DragAndDrop.Checked = True
            Me.SingleExpandPath.Checked = True
        End Sub

        ''' <summary>
        ''' Commits the text typed during in-place editing to the edited node, exactly as typed.
        ''' </summary>
        Protected Sub HandleNodeEdit(ByVal sender As Object, ByVal NodeEvents As RadTreeNodeEventArgs)
            NodeEvents.NodeEdited.Text = NodeEvents.NewText
        End Sub

        ''' <summary>
        ''' Dispatches on the exact text of the context-menu item; any other text does nothing.
        ''' </summary>
        Protected Sub HandleContextClick(ByVal sender As Object, ByVal NodeEvents As RadTreeNodeEventArgs)
            Dim nClicked As RadTreeNode = NodeEvents.NodeClicked

            Select Case NodeEvents.ContextMenuItemText
                Case "Delete node"
                    ' Removes the clicked node from its owner's Nodes collection, together with
                    ' its children.
                    nClicked.Owner.Nodes.Remove(nClicked)
                Case "Copy node (clone)"
                    ' The clone copies only the text, with a suffix, plus the image and menu name.
                    ' For example, "Inbox" becomes "Inbox (clone)", with no children, and is added
                    ' as the owner's last node.
                    Dim clone As New RadTreeNode(nClicked.Text & " (clone)")
                    clone.ImageUrl = nClicked.ImageUrl
                    'Copy the ContextMenu from the original node to the cloned node
                    clone.ContextMenuName = nClicked.ContextMenuName
                    nClicked.Owner.Nodes.Add(clone)
                Case "New folder"
                    ' A new folder gets the folder image and the "Mail" menu. The parent is
                    ' expanded so that the new child is visible.
                    Dim child As New RadTreeNode("New Folder")
                    child.ImageUrl = "folder.gif"
                    child.ContextMenuName = "Mail"
                    nClicked.Nodes.Add(child)
                    nClicked.Expanded = True
            End Select
        End Sub

        ''' <summary>
        ''' DestDragNode is set when the drop lands on a tree node. Otherwise, only the HTML element
        ''' ID tells where the drop landed.
        ''' </summary>
        Protected Sub HandleDrop(ByVal sender As Object, ByVal e As RadTreeNodeEventArgs)
            Dim sourceNode As RadTreeNode = e.SourceDragNode
            Dim destNode As RadTreeNode = e.DestDragNode
            Dim dropIndicatorPosition As RadTreeViewDropPosition = e.DropPosition
            If Not destNode Is Nothing Then
                'insert the node(s)
                If sourceNode.TreeView.SelectedNodes.Count <= 1 Then
                    PerformDragAndDrop(dropIndicatorPosition, sourceNode, destNode)
                ElseIf sourceNode.TreeView.SelectedNodes.Count > 1 Then
                    Dim node As RadTreeNode
                    For Each node In sourceNode.TreeView.SelectedNodes
                        PerformDragAndDrop(dropIndicatorPosition, node, destNode)
                    Next
                End If
                ' expand the destination node
                destNode.Expanded = True
                'clear the selected nodes after a drag and drop operation
                sourceNode.TreeView.ClearSelectedNodes()
            ElseIf e.HtmlElementID = "Grid" Then
                'Drop on the grid control. Get the datatable from Session and bind again the datagrid, after adding the node(s)
                'A session that has ended gets a new table with the filler rows first
                If Session("DataTable") Is Nothing Then PopulateGrid()
                ' The session value is an Object, so this assignment needs the stored value to be
                ' a DataTable.
                Dim dt As DataTable = Session("DataTable")
                ' Same rule as for tree drops: one row per selected node, or only the dragged node
                ' when at most one is selected.
                If sourceNode.TreeView.SelectedNodes.Count <= 1 Then
                    AddRowToGrid(dt, sourceNode)
                ElseIf sourceNode.TreeView.SelectedNodes.Count > 1 Then
                    Dim node As RadTreeNode
                    For Each node In sourceNode.TreeView.SelectedNodes
                        AddRowToGrid(dt, node)
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Shared because it uses only the nodes passed in. A drop onto the node itself or into its
        ''' own subtree is ignored, because moving a node under its own descendant would detach the
        ''' whole branch.
        ''' </summary>
        Private Shared Sub PerformDragAndDrop(ByVal dropPosition As RadTreeViewDropPosition, ByVal sourceNode As RadTreeNode, ByVal destNode As RadTreeNode)
            If sourceNode.Equals(destNode) Or sourceNode.IsAncestorOf(destNode) Then
                'Do not do anything
            Else
                ' The node leaves its old owner before it is inserted, so it never sits in two
                ' collections.
                sourceNode.Owner.Nodes.Remove(sourceNode)
                Select Case dropPosition
                    Case RadTreeViewDropPosition.Over
                        If Not sourceNode.IsAncestorOf(destNode) Then
                            destNode.Nodes.Add(sourceNode)
                        End If
                    Case RadTreeViewDropPosition.Above
                        ' Above and Below insert the node as a sibling before or after destNode;
                        ' Over appends it as destNode's last child.
                        destNode.InsertBefore(sourceNode)
                    Case RadTreeViewDropPosition.Below
                        destNode.InsertAfter(sourceNode)
                End Select
            End If

        End Sub

        ''' <summary>
        ''' Defaults and filler rows are set only on the first request. Postbacks keep the box
        ''' states and grid rows from view state.
        ''' </summary>
        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Put user code to initialize the page here
            If (Not Page.IsPostBack) Then
                Me.InitCheckBoxes()
                Me.PopulateGrid()
            End If
        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            ' 
            ' CODEGEN: This call is required by the ASP.NET Web Form Designer.
            '
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        Private Sub InitializeComponent()

        End Sub

        ''' <summary>
        ''' Each CheckedChanged handler runs on a postback in which its box changed, and applies the
        ''' new state to both trees.
        ''' </summary>
        Private Sub CheckBoxes_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxes.CheckedChanged
            RadTree1.CheckBoxes = CheckBoxes.Checked
            RadTree2.CheckBoxes = CheckBoxes.Checked
        End Sub

        Private Sub AutoCheckChildNodes_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AutoCheckChildNodes.CheckedChanged
            If AutoCheckChildNodes.Checked Then
                ' Names the client-side function to run after a check; an empty string removes
                ' that hook.
                RadTree1.AfterClientCheck = "CheckChildNodes"
                RadTree2.AfterClientCheck = "CheckChildNodes"
            Else
                RadTree1.AfterClientCheck = String.Empty
                RadTree2.AfterClientCheck = String.Empty
            End If
        End Sub

        Private Sub MultipleNodes_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MultipleNodes.CheckedChanged
            RadTree1.MultipleSelect = MultipleNodes.Checked
            RadTree2.MultipleSelect = MultipleNodes.Checked
        End Sub

        Private Sub SingleExpandPath_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SingleExpandPath.CheckedChanged
            RadTree1.SingleExpandPath = Me.SingleExpandPath.Checked
            RadTree2.SingleExpandPath = Me.SingleExpandPath.Checked
        End Sub

        Private Sub DragAndDrop_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DragAndDrop.CheckedChanged
            RadTree1.DragAndDrop = DragAndDrop.Checked
            RadTree2.DragAndDrop = DragAndDrop.Checked
        End Sub

        ''' <summary>
        ''' Applies the selected drop-down value as the skin name on both trees, so the list must
        ''' have a selected item.
        ''' </summary>
        Protected Sub SwitchSkins(ByVal sender As System.Object, ByVal e As System.EventArgs)
            RadTree1.Skin = Skins.SelectedItem.Value
            RadTree2.Skin = Skins.SelectedItem.Value
        End Sub

        Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        End Sub

    End Class
End Namespace
