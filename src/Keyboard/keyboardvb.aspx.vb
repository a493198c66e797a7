' Holds references to a data grid and a tree view, and adds no server-side handling of its own.
Imports Telerik.QuickStart

Namespace Keyboard
    Public Class DefaultVB : Inherits XhtmlPage
        Protected datagrid1 As System.Web.UI.WebControls.DataGrid
        Protected RadTree1 As Telerik.WebControls.RadTreeView

        Private Sub InitializeComponent()

        End Sub

    End Class
End Namespace
