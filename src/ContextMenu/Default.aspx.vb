Imports Telerik.WebControls
Imports System.Web.UI.WebControls

Namespace ContextMenu

    Public Class DefaultVB
        Inherits QuickStart.XhtmlPage


#Region "User declarations"


#End Region

        Protected RadTree1 As RadTreeView
        Protected RadTree2 As RadTreeView
        Protected message As Label

        Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        End Sub
        ''' <summary>
        ''' Puts the chosen context item's text and the target node's text into the message label as
        ''' HTML.
        ''' </summary>
        Protected Sub ContextClicked(ByVal sender As Object, ByVal e As RadTreeNodeEventArgs)

            message.Text = String.Format("You clicked the <b>'{0}'</b> context item for node <b>'{1}'</b>", e.ContextMenuItemText, e.NodeClicked.Text)

        End Sub
        ''' <summary>
        ''' Writes the context item's ID straight into the response output instead of into a label.
        ''' </summary>
        Protected Sub NodeClicked(ByVal sender As Object, ByVal e As RadTreeNodeEventArgs)

            Page.Response.Write(e.ContextMenuItemID)

        End Sub

        ''' <summary>
        ''' InitializeComponent runs before the base OnInit.
        ''' </summary>
        Protected Overrides Sub OnInit(ByVal e As EventArgs)

            InitializeComponent()
            MyBase.OnInit(e)

        End Sub
        Private Sub InitializeComponent()
        End Sub

    End Class

End Namespace
