Imports Telerik.QuickStart

Namespace NodeEditing
    Public Class DefaultVB : Inherits XhtmlPage

        Protected RadTree1 As Telerik.WebControls.RadTreeView
        Protected Sub HandleNodeEdit(ByVal sender As Object, ByVal NodeEvents As Telerik.WebControls.RadTreeNodeEventArgs)
            NodeEvents.NodeEdited.Text = NodeEvents.NewText

        End Sub

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here
            If Not Page.IsPostBack Then
                RadTree1.LoadContentFile("tree.xml")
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

    End Class
End Namespace
