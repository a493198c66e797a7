Imports Telerik.QuickStart

Namespace MultiLanguage
    Public Class DefaultVB : Inherits XhtmlPage

        Protected RadTree1 As Telerik.WebControls.RadTreeView
        Protected Language As System.Web.UI.WebControls.RadioButtonList

        Protected Sub SwitchLang(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The selected language item's value is passed as the content file, so every item
            ' value must name a file the tree can load.
            Me.RadTree1.LoadContentFile(Language.SelectedItem.Value)
        End Sub

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here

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
