Imports Telerik.QuickStart

Namespace Templates
    ''' <summary>
    ''' No server-side behavior; only RadTree1 and designer hooks are declared.
    ''' </summary>
    Public Class DefaultVB : Inherits XhtmlPage

        Protected RadTree1 As Telerik.WebControls.RadTreeView

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here
        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            '
            'CODEGEN:  This call is required by the ASP.NET Web Form Designer.
            '
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        '
        'Required for Designer support - do not modify
        '  the following method
        '
        Private Sub InitializeComponent()

        End Sub

    End Class
End Namespace
