Imports System
Imports System.Web.UI
Imports Telerik.QuickStart

Namespace TreeView.Examples.Programming.ClientSideApi
Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadTreeView3 As Telerik.WebControls.RadTreeView
    Protected RadTreeView1 As Telerik.WebControls.RadTreeView
    Protected Label2 As System.Web.UI.WebControls.Label
    Protected RadTreeView2 As Telerik.WebControls.RadTreeView
    Protected Button2 As System.Web.UI.WebControls.Button
    Protected Button1 As System.Web.UI.HtmlControls.HtmlButton

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Put user code to initialize the page here
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        '
        'CODEGEN: This call is required by the ASP.NET Web Form Designer.
        '
        InitializeComponent()
        ' InitializeComponent runs first so that any designer wiring exists before the base OnInit
        ' raises the Init event.
        MyBase.OnInit(e)
    End Sub

    '''<summary>
    '''  Required method for Designer support - do not modify
    '''  the contents of this method with the code editor.
    '''</summary>
    Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Applies the edited text to the node on the server. NewText holds the value the user typed
    ''' and NodeEdited is the node that was edited.
    ''' </summary>
    Private Sub HandleNodeEdit(ByVal o As Object, ByVal e As Telerik.WebControls.RadTreeNodeEventArgs) Handles RadTreeView3.NodeEdit
        e.NodeEdited.Text = e.NewText
    End Sub

End Class
End Namespace
