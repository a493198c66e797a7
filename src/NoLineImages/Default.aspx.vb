Imports Telerik.WebControls

Namespace NoLineImages

	Public Class DefaultVB
		Inherits QuickStart.XhtmlPage

		#Region "User declarations"


		#End Region


		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		End Sub
		''' <summary>
		''' Both Page_Load and InitializeComponent are empty, so this page adds nothing to the
		''' inherited base page behaviour.
		''' </summary>
		Protected Overrides Sub OnInit(ByVal e As EventArgs)
			InitializeComponent()
			MyBase.OnInit(e)
		End Sub
		Private Sub InitializeComponent()
		End Sub
	End Class

End Namespace
