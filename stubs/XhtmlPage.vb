' Stand-in for the examples' base page (Telerik.QuickStart.XhtmlPage), which is not part of this
' project: a plain Page with nothing added, so that the example classes build and run.
Namespace Global.Telerik.QuickStart
    Public Class XhtmlPage
        Inherits System.Web.UI.Page
    End Class
End Namespace
