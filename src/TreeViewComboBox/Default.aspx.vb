' On a button click, shows the HTML-encoded city text in a label. On every load, it stores the
' city text box's client ID as the value of the tree's first root node.
Imports Telerik.QuickStart

Namespace TreeViewComboBox
    Public Class DefaultVB : Inherits XhtmlPage

        Protected RadTree1 As Telerik.WebControls.RadTreeView
        Protected city As System.Web.UI.WebControls.TextBox
        Protected Requiredfieldvalidator1 As System.Web.UI.WebControls.RequiredFieldValidator
        Protected Button1 As System.Web.UI.WebControls.Button
        Protected SelectedCity As System.Web.UI.WebControls.Label

        Protected Sub ProcessButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' HtmlEncode keeps markup typed into the box from rendering as HTML in the label.
            SelectedCity.Text = Server.HtmlEncode(city.Text)
        End Sub

        ''' <summary>
        ''' Runs on postbacks too, and needs at least one root node in the tree.
        ''' </summary>
        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here
            RadTree1.Nodes(0).Value = city.ClientID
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
