' Builds a tree from the Nodes table of an Access database and loads each node's children on
' demand through server callbacks. On the first request, LoadRootNodes adds the rows with no
' parent, and the tree's XML is stored in Session("treeViewState"). On each expand, AddChildNodes
' queries the clicked node's children and adds them both to the callback's node and to the session
' copy. The stored node is then marked as expanded on the client side.
' LoadingMessagePositionChanged rebuilds the tree from that XML, so a postback shows every level
' loaded so far.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports Telerik.WebControls
Imports Telerik.QuickStart
Imports System.Data.OleDb

Namespace ClientLoadOnDemandSql
Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadTree1 As Telerik.WebControls.RadTreeView
    Protected LoadingMessagePos As System.Web.UI.WebControls.RadioButtonList

#Region " Web Form Designer Generated Code "
    Private Sub InitializeComponent()

    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub
#End Region

    ''' <summary>
    ''' Every query on the page goes through here: it opens a Jet OLE DB connection to Nodes.mdb
    ''' under the site, fills a new DataTable with the result and closes the connection.
    ''' </summary>
    Private Function GetNodeData(ByVal query As String) As DataTable
        Dim nodesConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Server.MapPath("~/TreeView/Data/Nodes.mdb")

        Dim conn As OleDbConnection = New OleDbConnection(nodesConnectionString)

        conn.Open()

        Dim oleDA As OleDbDataAdapter = New OleDbDataAdapter(query, conn)
        Dim dt As DataTable = New DataTable

        oleDA.Fill(dt)

        ' be friendly, close our connection
        conn.Close()

        Return dt
    End Function

    Private Sub LoadRootNodes()
        Dim dt As DataTable = GetNodeData("SELECT * FROM Nodes WHERE ParentId IS NULL")
        Dim dr As DataRow

        For Each dr In dt.Rows
            Dim node As RadTreeNode = New RadTreeNode
            node.Text = CType(dr("Text"), String)
            ' The numeric Id becomes the node value; AddChildNodes parses it back with
            ' Integer.Parse, and FindNodeByValue uses it to find the stored copy, so ids must be
            ' unique.
            node.Value = CType(dr("Id"), Integer).ToString()
            node.Category = "Some Category"
            ' Every root gets a callback expand mode without a check for children, unlike the
            ' child nodes in AddChildNodes.
            node.ExpandMode = Telerik.WebControls.ExpandMode.ServerSideCallBack
            RadTree1.Nodes.Add(node)
        Next
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The session copy is reset only on a first request that is neither a postback nor a tree
        ' callback.
        If Not (Page.IsPostBack) And Not (RadTree1.IsCallBack) Then
            LoadRootNodes()
            Session("treeViewState") = RadTree1.GetXml()
        End If
    End Sub

    Private Sub AddChildNodes(ByVal node As RadTreeNode)
        ' The self left join counts each child's own children, so HasChildren is 0 for a leaf; a
        ' child with two rows whose ParentId points to it gets 2.
        Dim sql As String = "SELECT Nodes.Id AS NodeId, Nodes.Text AS NodeText, COUNT(Children.Id) AS HasChildren " & _
            "FROM Nodes LEFT JOIN Nodes Children ON Nodes.Id = Children.ParentId " & _
            "WHERE Nodes.ParentId = {0} GROUP BY Nodes.Id, Nodes.Text"

        ' Integer.Parse needs a numeric node value; anything else throws FormatException before
        ' the query runs.
        sql = String.Format(sql, Integer.Parse(node.Value))

        Dim dtChildren As DataTable = GetNodeData(sql)

        For Each drChild As DataRow In dtChildren.Rows
            Dim nodeChild As New RadTreeNode
            nodeChild.Text = CType(drChild("NodeText"), String)
            nodeChild.Value = CType(drChild("NodeId"), Integer).ToString()
            ' Leaves keep the default expand mode, so expanding them never calls back.
            If CType(drChild("HasChildren"), Integer) > 0 Then
                nodeChild.ExpandMode = Telerik.WebControls.ExpandMode.ServerSideCallBack
            End If
            node.Nodes.Add(nodeChild)
        Next
    End Sub

    Private Sub RadTree1_NodeExpand(ByVal o As Object, ByVal e As Telerik.WebControls.RadTreeNodeEventArgs) Handles RadTree1.NodeExpand
        ' This fills the tree in the current callback; the session copy is updated separately
        ' below.
        AddChildNodes(e.NodeClicked)

        Dim storedNode As RadTreeNode
        Dim storedTree As Telerik.WebControls.RadTreeView
        Dim treeViewState As String = CType(Session("treeViewState"), String)
        ' A session that has ended holds no stored tree to update; the reply still carries the
        ' children.
        If treeViewState Is Nothing Then Return
        storedTree = New Telerik.WebControls.RadTreeView
        storedTree.LoadXmlString(treeViewState)
        storedNode = storedTree.FindNodeByValue(e.NodeClicked.Value)
        AddChildNodes(storedNode)
        ' With ClientSide mode and Expanded set on the stored copy, a rebuild from the XML shows
        ' these children already open, and no further callback happens for this node.
        storedNode.ExpandMode = Telerik.WebControls.ExpandMode.ClientSide
        storedNode.Expanded = True
        Session("treeViewState") = storedTree.GetXml()
    End Sub

    Protected Sub LoadingMessagePositionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim treeViewState As String = Session("treeViewState")
        ' The tree is reloaded from the session copy, where the session still holds one, before the
        ' message settings change, so the postback renders the nodes loaded so far.
        If Not treeViewState Is Nothing Then RadTree1.LoadXmlString(treeViewState)
        Select Case LoadingMessagePos.SelectedItem.Value
            Case "Before"
                RadTree1.LoadingMessagePosition = Telerik.WebControls.LoadingMessagePosition.Before
                RadTree1.LoadingMessageCssClass = "LoadingMessageBlue"
                RadTree1.LoadingMessage = "(loading ..)"
            Case "After"
                RadTree1.LoadingMessagePosition = Telerik.WebControls.LoadingMessagePosition.After
                RadTree1.LoadingMessageCssClass = "LoadingMessageBlue"
                RadTree1.LoadingMessage = "(loading ...)"
            Case "Below"
                RadTree1.LoadingMessagePosition = Telerik.WebControls.LoadingMessagePosition.Below
                RadTree1.LoadingMessageCssClass = "LoadingMessage"
                RadTree1.LoadingMessage = "(loading ...)"
            Case "None"
                RadTree1.LoadingMessagePosition = Telerik.WebControls.LoadingMessagePosition.None
        End Select
    End Sub

End Class
End Namespace
