' Only exposes the tree view field and adds no server-side handling.
Imports Telerik.QuickStart

Namespace SingleExpandPath
    Public Class DefaultVB : Inherits XhtmlPage

        Protected RadTree1 As Telerik.WebControls.RadTreeView

        Private Sub InitializeComponent()

        End Sub

    End Class

End Namespace
