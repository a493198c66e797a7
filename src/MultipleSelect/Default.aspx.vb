' Writes the full path of each node selected in the tree into a label, one per line, when
' ShowSelected runs.
Imports Telerik.QuickStart

Namespace MultipleSelect
    Public Class DefaultVB : Inherits XhtmlPage

        Protected RadTree1 As Telerik.WebControls.RadTreeView
        Protected Button1 As System.Web.UI.WebControls.Button
        Protected info As System.Web.UI.WebControls.Label

        Protected Sub ShowSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' Clearing first stops paths from an earlier postback from piling up, and with no node
            ' selected the label ends up empty.
            info.Text = ""
            For Each node As Telerik.WebControls.RadTreeNode In RadTree1.SelectedNodes
                ' Each path is prefixed with a line break, so two selected nodes give two lines,
                ' each led by <br/>.
                info.Text &= "<br/>" & node.FullPath
            Next
        End Sub

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Put user code to initialize the page here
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
