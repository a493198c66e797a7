Imports Telerik.WebControls

Namespace CustomNodeStyle

    Public Class DefaultVB
        Inherits QuickStart.XhtmlPage

#Region "User declarations"


#End Region

        ''' <summary>
        ''' No code in this class reads or changes RadTree1, and Page_Load and InitializeComponent
        ''' have no body, so the page runs only its inherited logic.
        ''' </summary>
        Protected RadTree1 As RadTreeView


        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        End Sub
        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub
        Private Sub InitializeComponent()

        End Sub
    End Class

End Namespace
