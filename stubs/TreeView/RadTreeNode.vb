' Stand-in for the tree control's node types (Telerik.WebControls), which are not part of this project.
' Written from the example pages that call them: only the members they use, with the behaviour they rely on.
Imports System.Collections.Generic

Namespace Global.Telerik.WebControls

    Public Enum ExpandMode
        ClientSide
        ServerSideCallBack
    End Enum

    Public Enum LoadingMessagePosition
        Before
        After
        Below
        None
    End Enum

    Public Enum RadTreeViewDropPosition
        Over
        Above
        Below
    End Enum

    ''' <summary>What holds nodes: the tree itself or a parent node.</summary>
    Public Interface IRadTreeNodeContainer
        ReadOnly Property Nodes As RadTreeNodeCollection
    End Interface

    Public Class RadTreeNode
        Implements IRadTreeNodeContainer

        Private ReadOnly _nodes As RadTreeNodeCollection

        Public Sub New()
            _nodes = New RadTreeNodeCollection(Me)
        End Sub

        Public Sub New(ByVal text As String)
            Me.New()
            Me.Text = text
        End Sub

        Public Property Text As String
        Public Property Value As String
        Public Property Category As String
        Public Property ImageUrl As String
        Public Property ContextMenuName As String
        Public Property Expanded As Boolean
        Public Property Enabled As Boolean = True
        Public Property Checked As Boolean
        Public Property Selected As Boolean
        Public Property ExpandMode As ExpandMode

        Public ReadOnly Property Nodes As RadTreeNodeCollection Implements IRadTreeNodeContainer.Nodes
            Get
                Return _nodes
            End Get
        End Property

        ''' <summary>The tree or the node whose collection holds this node.</summary>
        Public Property Owner As IRadTreeNodeContainer

        Public Property TreeView As RadTreeView

        ''' <summary>The texts from the top node down to this one, joined by "/".</summary>
        Public ReadOnly Property FullPath As String
            Get
                Dim parent As RadTreeNode = TryCast(Owner, RadTreeNode)
                If parent Is Nothing Then Return Text
                Return parent.FullPath & "/" & Text
            End Get
        End Property

        Public Sub Remove()
            Owner.Nodes.Remove(Me)
        End Sub

        Public Function IsAncestorOf(ByVal node As RadTreeNode) As Boolean
            Dim parent As RadTreeNode = TryCast(node.Owner, RadTreeNode)
            While parent IsNot Nothing
                If parent Is Me Then Return True
                parent = TryCast(parent.Owner, RadTreeNode)
            End While
            Return False
        End Function

        ''' <summary>Puts node into this node's owner just before this node.</summary>
        Public Sub InsertBefore(ByVal node As RadTreeNode)
            Owner.Nodes.Insert(Owner.Nodes.IndexOf(Me), node)
        End Sub

        ''' <summary>Puts node into this node's owner just after this node.</summary>
        Public Sub InsertAfter(ByVal node As RadTreeNode)
            Owner.Nodes.Insert(Owner.Nodes.IndexOf(Me) + 1, node)
        End Sub

        Friend Sub SetTreeView(ByVal tree As RadTreeView)
            TreeView = tree
            For Each child As RadTreeNode In Nodes
                child.SetTreeView(tree)
            Next
        End Sub
    End Class

    Public Class RadTreeNodeCollection
        Implements IEnumerable(Of RadTreeNode)

        Private ReadOnly _owner As IRadTreeNodeContainer
        Private ReadOnly _list As New List(Of RadTreeNode)

        Public Sub New(ByVal owner As IRadTreeNodeContainer)
            _owner = owner
        End Sub

        Public Sub Add(ByVal node As RadTreeNode)
            Insert(_list.Count, node)
        End Sub

        ''' <summary>Adds node at index; it takes this collection's owner and that owner's tree.</summary>
        Friend Sub Insert(ByVal index As Integer, ByVal node As RadTreeNode)
            _list.Insert(index, node)
            node.Owner = _owner
            Dim parent As RadTreeNode = TryCast(_owner, RadTreeNode)
            node.SetTreeView(If(parent Is Nothing, TryCast(_owner, RadTreeView), parent.TreeView))
        End Sub

        Public Sub Remove(ByVal node As RadTreeNode)
            _list.Remove(node)
        End Sub

        Friend Function IndexOf(ByVal node As RadTreeNode) As Integer
            Return _list.IndexOf(node)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As RadTreeNode
            Get
                Return _list(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of RadTreeNode) Implements IEnumerable(Of RadTreeNode).GetEnumerator
            Return _list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class RadTreeNodeEventArgs
        Inherits EventArgs

        Public Property NodeClicked As RadTreeNode
        Public Property NodeChecked As RadTreeNode
        Public Property NodeEdited As RadTreeNode
        Public Property NewText As String
        Public Property ContextMenuItemText As String
        Public Property ContextMenuItemID As String
        Public Property SourceDragNode As RadTreeNode
        Public Property DestDragNode As RadTreeNode
        Public Property DropPosition As RadTreeViewDropPosition
        Public Property HtmlElementID As String
    End Class

    Public Delegate Sub RadTreeViewEventHandler(ByVal sender As Object, ByVal e As RadTreeNodeEventArgs)

End Namespace
