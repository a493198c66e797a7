' Lets the user pick a tree view skin from a radio list built from the skin folders on disk. On
' first load, Page_Load scans the directory behind the tree's SkinsPath, binds the names to the
' list and selects the tree's current skin. A change in the selection copies the chosen value back
' to the tree's Skin. Before each render, every list item's text becomes a thumbnail image
' followed by its name, while the item values stay the plain skin names.
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart

Namespace Skinning
    Public Class DefaultVB : Inherits XhtmlPage

        Protected RadTreeView1 As Telerik.WebControls.RadTreeView
        Protected WithEvents RadioButtonList1 As System.Web.UI.WebControls.RadioButtonList

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If Not Page.IsPostBack Then
                ' SkinsPath is a virtual path, so MapPath turns it into the physical folder that
                ' GetDirectories can read.
                Dim strPath As String = Server.MapPath(RadTreeView1.SkinsPath)
                Dim dirInfo As New System.IO.DirectoryInfo(strPath)
                Dim skins As New ArrayList
                ' A skin folder with subfolders yields one entry per subfolder as
                ' "folder/subfolder"; a folder without subfolders yields one entry, its name.
                For Each skinDir As System.IO.DirectoryInfo In dirInfo.GetDirectories()
                    If skinDir.GetDirectories.Length > 0 Then
                        For Each subDir As System.IO.DirectoryInfo In skinDir.GetDirectories
                            skins.Add(skinDir.Name & "/" & subDir.Name)
                        Next
                    Else
                        skins.Add(skinDir.Name)
                    End If
                Next
                RadioButtonList1.DataSource = skins
                RadioButtonList1.DataBind()
                ' FindByValue matches the value exactly, so a nested skin must be set on the tree
                ' as "folder/subfolder" to be found.
                Dim currentSkin As ListItem = RadioButtonList1.Items.FindByValue(RadTreeView1.Skin)
                currentSkin.Selected = True
            End If
        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            '
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            '
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        '
        'Required method for Designer support - do not modify
        '  the following method
        '
        Private Sub InitializeComponent()
        End Sub

        Private Sub DefaultVB_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
            For Each skinItem As ListItem In RadioButtonList1.Items
                ' The value fills both placeholders, so the skin "Vista" gives the image
                ' thumbnails/Vista.gif followed by the text Vista. The onclick passes a click on
                ' the image to its parent element.
                skinItem.Text = String.Format("<img src='thumbnails/{0}.gif' alt='' onclick='this.parentNode.click();'/> {0}", skinItem.Value)
            Next
        End Sub
        Private Sub RadioButtonList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonList1.SelectedIndexChanged
            RadTreeView1.Skin = RadioButtonList1.Items(RadioButtonList1.SelectedIndex).Value
        End Sub

    End Class
End Namespace
