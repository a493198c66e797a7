Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports Telerik.WebControls
Imports Telerik.QuickStart

Namespace AddRemoveDisable
Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected RadTree1 As Telerik.WebControls.RadTreeView
#Region " Web Form Designer Generated Code "
#End Region

    ''' <summary>
    ''' The action depends on the Value of the clicked node's parent: "Add", "Delete" or "Disable".
    ''' Nodes owned directly by the tree are ignored.
    ''' </summary>
    Protected Sub TreeViewAction(ByVal sender As Object, ByVal NodeEvent As RadTreeNodeEventArgs)
        Dim curNode As RadTreeNode = NodeEvent.NodeClicked
        If (Not (TypeOf (curNode.Owner) Is Telerik.WebControls.RadTreeView)) Then
            Select Case CType(curNode.Owner, RadTreeNode).Value
                Case "Add"
                    Dim newNode As New RadTreeNode
                    ' Only the text is copied. The clone sits under the same parent, so clicking
                    ' the clone repeats that parent's action.
                    newNode.Text = curNode.Text + " (Clone)"
                    curNode.Owner.Nodes.Add(newNode)
                Case "Delete"
                    curNode.Remove()
                Case "Disable"
                    curNode.Enabled = False
            End Select
        End If
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Put user code to initialize the page here
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        '
        'CODEGEN: This call is required by the ASP.NET Web Form Designer.
        '
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

    '''<summary>
    '''  Required method for Designer support - do not modify
    '''  the contents of this method with the code editor.
    '''</summary>
    Private Sub InitializeComponent()

    End Sub

End Class
End Namespace
