' Shows the site's folder tree in RadTree1 and loads each folder's contents only when the user
' expands it. On the first request, Page_Load adds a root node for the site root and fills in its
' first level with BindDirectory. BindDirectory gives every folder node its full path as Value and
' sets it to call back to the server on expand. RadTree1_NodeExpand reads that path back, checks
' it with IsUnderRootDirectory, and binds the folder's children under the clicked node. The
' loading-message settings are set on the first request and changed later by
' LoadingMessagePositionChanged.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports Telerik.WebControls
Imports Telerik.QuickStart

Namespace ClientLoadOnDemandDirectory
Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadTree1 As Telerik.WebControls.RadTreeView
    Protected message As System.Web.UI.WebControls.Label
    Protected LoadingMessagePos As System.Web.UI.WebControls.RadioButtonList

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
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
    ''' Adds one node per subfolder and then one per file of dirPath to collection, so folders
    ''' always come before files; only folder nodes get a path Value and a callback expand mode.
    ''' </summary>
    Private Sub BindDirectory(ByVal dirPath As String, ByVal collection As RadTreeNodeCollection)
        Dim dirs As String() = Directory.GetDirectories(dirPath)

        Dim dir As String
        For Each dir In dirs
            ' Backslash and slash are split on. The last segment is the display name; for example,
            ' "C:\site\TreeView" or "/site/TreeView" gives "TreeView".
            Dim segments As String() = dir.Split(New [Char]() {"\"c, "/"c})
            Dim dirName As String = segments(segments.Length - 1)
            Dim nodeDir As RadTreeNode = New RadTreeNode(dirName)
            nodeDir.ImageUrl = "Folder.gif"
            ' The full path stored here is what RadTree1_NodeExpand later reads back and passes to
            ' BindDirectory and IsUnderRootDirectory.
            nodeDir.Value = dir
            nodeDir.Category = "Folder"
            ' Expanding this node calls back to the server, and the folder's children are bound
            ' only then; without this the folder would show no contents.
            nodeDir.ExpandMode = ExpandMode.ServerSideCallBack
            collection.Add(nodeDir)

        Next

        Dim files As String() = Directory.GetFiles(dirPath)

        Dim file As String
        For Each file In files
            Dim segments As String() = file.Split(New [Char]() {"\"c, "/"c})
            Dim fileName As String = segments(segments.Length - 1)
            Dim nodeFile As RadTreeNode = New RadTreeNode(fileName)

            Dim fi As FileInfo = New FileInfo(file)
            ' Select Case compares strings case-sensitively under the default Option Compare
            ' Binary, so "Page.VB" falls through to File.gif.
            Select Case fi.Extension
                Case ".cs"
                    nodeFile.ImageUrl = "cs.gif"
                Case ".css"
                    nodeFile.ImageUrl = "css.gif"
                Case ".html"
                    nodeFile.ImageUrl = "html.gif"
                Case ".resx"
                    nodeFile.ImageUrl = "resx.gif"
                Case ".vb"
                    nodeFile.ImageUrl = "vb.gif"
                Case ".xml"
                    nodeFile.ImageUrl = "xml.gif"
                Case ".ascx"
                    nodeFile.ImageUrl = "ascx.gif"
                Case ".gif", ".jpg"
                    nodeFile.ImageUrl = "gif.gif"
                Case Else
                    nodeFile.ImageUrl = "File.gif"
            End Select
            ' Packs name, size in bytes and last write time, separated by "@", e.g. a 512-byte
            ' Web.config gives "Web.config@512@" followed by the time text.
            nodeFile.Value = String.Format("{0}@{1}@{2}", fi.Name, fi.Length, fi.LastWriteTime.ToString())
            nodeFile.Category = "File"
            collection.Add(nodeFile)
        Next

        ' Checked after both loops, so the disabled placeholder is added only when the folder gave
        ' neither subfolders nor files and the collection was empty to begin with.
        If (collection.Count = 0) Then
            Dim nodeEmptyFolder As New RadTreeNode("Folder is empty")
            nodeEmptyFolder.Enabled = False
            collection.Add(nodeEmptyFolder)
        End If
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not (Page.IsPostBack) Then
            ' The root is the site's root. IsUnderRootDirectory maps the same path, so the two must
            ' stay in step.
            Dim rootDir As String = Server.MapPath("~/")
            ' The root shows the full physical path as its text and has no Value; it is bound and
            ' expanded right away, so it needs no callback expand mode.
            Dim rootNode As RadTreeNode = New RadTreeNode(rootDir)
            rootNode.ImageUrl = "Folder.gif"
            rootNode.Expanded = True
            rootNode.Category = "Folder"
            RadTree1.Nodes.Add(rootNode)

            ' Only the first level is read here; deeper levels wait for NodeExpand.
            BindDirectory(rootDir, rootNode.Nodes)

            ' Use default settings for Loading Message, i.e. show text (loading ..) above the node
            RadTree1.LoadingMessagePosition = LoadingMessagePosition.Before
            RadTree1.LoadingMessageCssClass = "LoadingMessageBlue"
            RadTree1.LoadingMessage = "(loading ..)"
        End If
    End Sub

    Private Sub RadTree1_NodeExpand(ByVal o As Object, ByVal e As Telerik.WebControls.RadTreeNodeEventArgs) Handles RadTree1.NodeExpand

        Dim node As RadTreeNode = e.NodeClicked
        Dim path As String = node.Value
        ' The path comes from the posted node value; anything outside the site root is ignored,
        ' and the node gets no children.
        If Not IsUnderRootDirectory(path) Then
            Return
        End If
        BindDirectory(path, node.Nodes)
    End Sub

    ''' <summary>
    ''' Makes both paths absolute with GetFullPath, which resolves ".." segments, and gives each a
    ''' trailing separator, then does a case-insensitive prefix test. With root "C:\site\",
    ''' "C:\site\TreeView" becomes "C:\site\TreeView\" and passes, and the root itself passes.
    ''' Nothing or an empty path gives False.
    ''' </summary>
    Private Function IsUnderRootDirectory(ByVal dirPath As String) As Boolean
        If dirPath Is Nothing OrElse dirPath.Length = 0 Then
            Return False
        End If
        Dim separator As String = System.IO.Path.DirectorySeparatorChar.ToString()
        Dim rootFull As String = System.IO.Path.GetFullPath(Server.MapPath("~/"))
        ' The trailing separator keeps a sibling folder from matching: "C:\site2\" does not start
        ' with "C:\site\", though "C:\site2" starts with "C:\site".
        If Not rootFull.EndsWith(separator) Then
            rootFull &= separator
        End If
        Dim dirFull As String = System.IO.Path.GetFullPath(dirPath)
        If Not dirFull.EndsWith(separator) Then
            dirFull &= separator
        End If
        Return dirFull.Length >= rootFull.Length AndAlso _
            String.Compare(dirFull, 0, rootFull, 0, rootFull.Length, True) = 0
    End Function

    ''' <summary>
    ''' Maps the selected radio value to a position, CSS class and message text; "None" sets only
    ''' the position and keeps the earlier class and text, and any other value changes nothing.
    ''' </summary>
    Protected Sub LoadingMessagePositionChanged(ByVal sender As Object, ByVal e As EventArgs)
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
