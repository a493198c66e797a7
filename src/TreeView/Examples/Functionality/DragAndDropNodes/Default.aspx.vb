Option Strict

Imports Telerik.WebControls
Imports System.Data
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace TreeView.Examples.Functionality.DragAndDropNodes

    Public Class DefaultVB
        Inherits QuickStart.XhtmlPage

#Region "User declarations"


#End Region

        Protected RadTree1 As RadTreeView
        Protected RadTree2 As RadTreeView
        Protected DragMessage As Label
        Protected WithEvents ChbMultipleSelect As CheckBox
        Protected WithEvents ChbBetweenNodes As CheckBox
        Protected NodeText As TextBox
        Protected WithEvents SubmitButton As Button
        Protected Label1 As Label
        Protected DataGrid1 As DataGrid
        Protected prompt_result As HtmlControls.HtmlInputHidden

        ''' <summary>
        ''' A drop onto a tree node moves nodes inside the trees, and a drop onto the HTML element
        ''' with ID "Grid" adds rows to the grid; any other drop changes nothing. With zero or one
        ''' selected node only the dragged node is handled, otherwise every selected node is.
        ''' </summary>
        Protected Sub HandleDrop(ByVal sender As Object, ByVal e As RadTreeNodeEventArgs)

            Dim sourceNode As RadTreeNode = e.SourceDragNode
            Dim destNode As RadTreeNode = e.DestDragNode
            Dim dropPosition As RadTreeViewDropPosition = e.DropPosition
            Dim movedNodesText As String = ""

            If Not (destNode Is Nothing) Then
                ' When the between-nodes box is checked, PerformDragAndDrop places nodes above,
                ' below or inside the target by drop position; otherwise each node is simply
                ' appended as a child of the target.
                If ChbBetweenNodes.Checked = True Then
                    If sourceNode.TreeView.SelectedNodes.Count <= 1 Then
                        movedNodesText += "<b>" + sourceNode.Text + "</b>" + ";"
                        PerformDragAndDrop(dropPosition, sourceNode, destNode)
                    ElseIf sourceNode.TreeView.SelectedNodes.Count > 1 Then
                        For Each childNode As RadTreeNode In sourceNode.TreeView.SelectedNodes
                            movedNodesText += "<b>" + childNode.Text + "</b>" + ";"
                            PerformDragAndDrop(dropPosition, childNode, destNode)
                        Next
                    End If
                Else
                    If sourceNode.TreeView.SelectedNodes.Count <= 1 Then
                        ' Skipping a node that is an ancestor of the target keeps a node from
                        ' being moved into its own subtree.
                        If Not sourceNode.IsAncestorOf(destNode) Then
                            movedNodesText += "<b>" + sourceNode.Text + "</b>" + ";"
                            ' The node is removed from its current owner before it is added, so it
                            ' ends up with a single parent.
                            sourceNode.Owner.Nodes.Remove(sourceNode)
                            destNode.Nodes.Add(sourceNode)
                        End If
                    ElseIf sourceNode.TreeView.SelectedNodes.Count > 1 Then
                        For Each childNode As RadTreeNode In sourceNode.TreeView.SelectedNodes
                            If Not childNode.IsAncestorOf(destNode) Then
                                movedNodesText += "<b>" + childNode.Text + "</b>" + ";"
                                childNode.Owner.Nodes.Remove(childNode)
                                destNode.Nodes.Add(childNode)
                            End If
                        Next
                    End If
                End If
                ' The target is expanded so moved children are visible, and the selection is
                ' cleared so the next drag starts with no leftover selected nodes.
                destNode.Expanded = True
                DragMessage.Text = "You dragged node(s)" + movedNodesText + " onto node <b>" + destNode.Text + "</b>"
                sourceNode.TreeView.ClearSelectedNodes()
            ElseIf e.HtmlElementID = "Grid" Then
                ' The DataTable comes from session, where PopulateGrid stored it on the first
                ' request, so rows added on each drop pile up across postbacks.
                Dim dt As DataTable = CType(Session.Item("DataTable"), DataTable)
                If sourceNode.TreeView.SelectedNodes.Count <= 1 Then
                    AddRowToGrid(dt, sourceNode)
                ElseIf sourceNode.TreeView.SelectedNodes.Count > 1 Then
                    For Each n As RadTreeNode In sourceNode.TreeView.SelectedNodes
                        AddRowToGrid(dt, n)
                    Next
                End If
            End If

        End Sub
        Private Sub PopulateGrid()

            ' One value per column: Text, Value and Category, giving three identical seed rows.
            Dim placeholders As String() = New String() {"One", "Two", "Three"}

            Dim dt As New DataTable()
            dt.Columns.Add("Text") ' <- grid columns
            dt.Columns.Add("Value")
            dt.Columns.Add("Category")
            dt.Rows.Add(placeholders)
            dt.Rows.Add(placeholders)
            dt.Rows.Add(placeholders)
            'bind to grid
            Session("DataTable") = dt
            DataGrid1.DataSource = dt
            DataGrid1.DataBind()

        End Sub
        ''' <summary>
        ''' Appends the node's Text, Value and Category as a row. Because dt is the session table,
        ''' the row stays for later postbacks, and rebinding makes it show at once.
        ''' </summary>
        Private Sub AddRowToGrid(ByVal dt As DataTable, ByVal node As RadTreeNode)

            Dim row As String() = New String() {node.Text, node.Value, node.Category}

            ' We add actions in this sequence: first : add to the datatable,
            ' then :  bind the datatable to the DataGrid, at last rebind the datagrid
            dt.Rows.Add(row)
            DataGrid1.DataSource = dt
            DataGrid1.DataBind()

        End Sub

#Region "Event Handlers"

        ''' <summary>
        ''' Self-drops and drops onto a descendant are ignored. Otherwise the node is detached, then
        ''' Over makes it the last child of destNode, Above puts it just before destNode and Below
        ''' puts it just after it. It is Shared because it uses no page state.
        ''' </summary>
        Private Shared Sub PerformDragAndDrop(ByVal dropPosition As RadTreeViewDropPosition, ByVal sourceNode As RadTreeNode, ByVal destNode As RadTreeNode)

            If sourceNode.Equals(destNode) = True Or sourceNode.IsAncestorOf(destNode) Then
                ' preventing parent-child and self-drop
            Else
                sourceNode.Owner.Nodes.Remove(sourceNode)
                Select Case dropPosition
                    Case RadTreeViewDropPosition.Over
                        If Not sourceNode.IsAncestorOf(destNode) Then
                            destNode.Nodes.Add(sourceNode)
                        End If
                    Case RadTreeViewDropPosition.Above
                        destNode.InsertBefore(sourceNode)
                    Case RadTreeViewDropPosition.Below
                        destNode.InsertAfter(sourceNode)
                End Select
            End If

        End Sub
        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            ' The grid is seeded only on the first request; on postbacks AddRowToGrid rebinds it
            ' from the session table.
            If Not Page.IsPostBack Then
                PopulateGrid()
            End If
            ' Load runs before postback event handlers, so clearing here leaves only messages set
            ' during the current request.
            DragMessage.Text = ""
            RadTree1.ExpandAllNodes()
            RadTree2.ExpandAllNodes()

        End Sub
        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub
        Private Sub InitializeComponent()
        End Sub
        Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click

            If NodeText.Text <> String.Empty Then
                ' The typed text is HTML-encoded before it goes into the label's markup.
                DragMessage.Text = "The text-field contains the value: <b>" & Server.HtmlEncode(NodeText.Text) & "</b>"
            End If

        End Sub
        Private Sub ChbMultipleSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChbMultipleSelect.CheckedChanged
            ' Each change flips both trees' current setting instead of copying the box's Checked
            ' value.
            RadTree1.MultipleSelect = Not RadTree1.MultipleSelect
            RadTree2.MultipleSelect = Not RadTree2.MultipleSelect
        End Sub
        Private Sub ChbBetweenNodes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChbBetweenNodes.CheckedChanged
            ' Flips drag-and-drop-between-nodes on both trees the same way, toggling rather than
            ' reading the checkbox.
            RadTree1.DragAndDropBetweenNodes = Not RadTree1.DragAndDropBetweenNodes
            RadTree2.DragAndDropBetweenNodes = Not RadTree2.DragAndDropBetweenNodes
        End Sub

#End Region

    End Class

End Namespace
