' Page code-behind with no members of its own beyond the XhtmlPage base class.
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports Telerik.WebControls
Imports Telerik.QuickStart

Namespace Overview
Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage
End Class
End Namespace
