' Lets check boxes switch RadTreeView1's client-side event hooks on and off. Each CheckedChanged
' handler sets the matching tree property to a client function name when its box is checked, or to
' an empty string when it is cleared. These handlers run on a postback after the box changes
' state.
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

Namespace TreeView.Examples.Programming.ServerEvents
Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected RadTreeView1 As Telerik.WebControls.RadTreeView
#Region " Web Form Designer Generated Code "
#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Put user code to initialize the page here
    End Sub

    ''' <summary>
    ''' WithEvents is needed so the Handles clauses below can bind each box's CheckedChanged event.
    ''' </summary>
    Protected WithEvents BeforeClientDrop As System.Web.UI.WebControls.CheckBox
    Protected WithEvents BeforeClientClick As System.Web.UI.WebControls.CheckBox
    Protected WithEvents BeforeClientCheck As System.Web.UI.WebControls.CheckBox

    Protected WithEvents BeforeClientToggle As System.Web.UI.WebControls.CheckBox
    Protected WithEvents BeforeClientDrag As System.Web.UI.WebControls.CheckBox
    Protected WithEvents BeforeClientHighlight As System.Web.UI.WebControls.CheckBox
    Protected WithEvents AfterClientEdit As System.Web.UI.WebControls.CheckBox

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

    ''' <summary>
    ''' CheckedChanged fires on a postback only when the box's state differs from the one last
    ''' rendered, so the property is set in that request alone.
    ''' </summary>
    Private Sub BeforeClientClick_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeClientClick.CheckedChanged
        If (BeforeClientClick.Checked) Then
            ' The property holds the name of a script function as a string; the same pattern
            ' repeats for each hook below, and the empty string in the other branch clears it.
            RadTreeView1.BeforeClientClick = "BeforeClickHandler"
        Else
            RadTreeView1.BeforeClientClick = ""
        End If
    End Sub

    Private Sub BeforeClientCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeClientCheck.CheckedChanged
        If (BeforeClientCheck.Checked) Then
            RadTreeView1.BeforeClientCheck = "BeforeCheckHandler"
        Else
            RadTreeView1.BeforeClientCheck = ""
        End If
    End Sub

    Private Sub BeforeClientToggle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeClientToggle.CheckedChanged
        If (BeforeClientToggle.Checked) Then
            RadTreeView1.BeforeClientToggle = "BeforeToggleHandler"
        Else
            RadTreeView1.BeforeClientToggle = ""
        End If
    End Sub

    Private Sub BeforeClientHighlight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeClientHighlight.CheckedChanged
        If (BeforeClientHighlight.Checked) Then
            RadTreeView1.BeforeClientHighlight = "BeforeHighlightHandler"
        Else
            RadTreeView1.BeforeClientHighlight = ""
        End If
    End Sub

    Private Sub AfterClientEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AfterClientEdit.CheckedChanged
        If (AfterClientEdit.Checked) Then
            RadTreeView1.AfterClientEdit = "AfterEditHandler"
        Else
            RadTreeView1.AfterClientEdit = ""
        End If
    End Sub

    Private Sub BeforeClientDrag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeClientDrag.CheckedChanged
        If (BeforeClientDrag.Checked) Then
            RadTreeView1.BeforeClientDrag = "BeforeDragHandler"
        Else
            RadTreeView1.BeforeClientDrag = ""
        End If
    End Sub

    ''' <summary>
    ''' Like the other handlers, this one touches only its own hook, so the seven boxes switch
    ''' independently of one another.
    ''' </summary>
    Private Sub BeforeClientDrop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeClientDrop.CheckedChanged
        If (BeforeClientDrop.Checked) Then
            RadTreeView1.BeforeClientDrop = "BeforeDropHandler"
        Else
            RadTreeView1.BeforeClientDrop = ""
        End If
    End Sub
End Class
End Namespace
