' Adds no members; its server behavior is whatever XhtmlPage provides.
Imports Telerik.QuickStart

Namespace RightToLeft
    Public Class DefaultVB : Inherits XhtmlPage

    End Class
End Namespace
