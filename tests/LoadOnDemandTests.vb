''' <summary>The load on demand examples: the site's folders, and the tree of the Nodes database.</summary>
Public Class LoadOnDemandTests
    ''' <summary>
    ''' Shows the site's folders and files.
    ''' </summary>
    Private Const Directory As String = "/ClientLoadOnDemandDirectory/DefaultVB.aspx"
    ''' <summary>
    ''' Shows the tree of the Nodes database.
    ''' </summary>
    Private Const Database As String = "/ClientLoadOnDemandSql/DefaultVB.aspx"

    ''' <summary>Each shown node's image and text, in page order.</summary>
    Private Shared Function Shown(ByVal page As Browser) As List(Of String)
        ' Captures the image file and the link text of each node drawn as an image followed by a
        ' link, joined by one space; nodes drawn another way, such as a disabled span, are left
        ' out.
        Return Regex.Matches(page.Html, "<img src=""(\w+\.gif)"" alt="""" /><a class=""\w+"" [^>]*>([^<]*)</a>").Cast(Of Match)().
            Select(Function(m) m.Groups(1).Value & " " & m.Groups(2).Value).ToList()
    End Function

    <Fact>
    Public Sub RootShowsItsFoldersThenItsFilesByName()
        Dim page As New Browser(Directory)
        ' Skips the first node, the root, whose text is the directory path rather than a name.
        Dim nodes As List(Of String) = Shown(page).Skip(1).ToList()
        Assert.Contains("Folder.gif ModalDialog", nodes)
        Assert.Contains("File.gif Web.config", nodes)
        ' Folders come first: the last Folder.gif entry precedes the first entry with another
        ' image.
        Assert.True(nodes.FindLastIndex(Function(n) n.StartsWith("Folder.gif")) < nodes.FindIndex(Function(n) Not n.StartsWith("Folder.gif")))
        ' Children are shown by name alone, never by a path containing a slash.
        Assert.DoesNotContain(nodes, Function(n) n.Contains("/"))
    End Sub

    <Fact>
    Public Sub ExpandingFoldersListsThemAndKeepsThemOverAMessageChange()
        Dim page As New Browser(Directory)
        ' The root's text, with its Folder.gif prefix cut off, is used directly as a path prefix
        ' on disk.
        Dim root As String = Shown(page)(0).Substring("Folder.gif ".Length)
        ' An empty folder exists on disk only while the toggles run; Finally deletes it even if a
        ' Raise throws, and the page already holds the rendered result.
        IO.Directory.CreateDirectory(root & "Templates/EmptyFolder")
        Try
            ' Paths are looked up by text, since the order of folders on disk decides them.
            page.Raise("RadTree1", "Toggle:" & page.NodePath("Templates"))
            page.Raise("RadTree1", "Toggle:" & page.NodePath("EmptyFolder"))
        Finally
            IO.Directory.Delete(root & "Templates/EmptyFolder")
        End Try
        Assert.Contains("<span class=""disabled"">Folder is empty</span>", page.Html)
        Dim nodes As List(Of String) = Shown(page)
        Assert.True(nodes.IndexOf("Folder.gif Templates") < nodes.IndexOf("File.gif CustomTemplate.aspx"))
        Assert.Contains("vb.gif CustomTemplate.aspx.vb", nodes)
        ' The radio list posts its value with the chosen item's name, LoadingMessagePos$2, as the
        ' event target.
        page.PostBack("LoadingMessagePos", "Below", "__EVENTTARGET", "LoadingMessagePos$2")
        Assert.Contains("LoadingMessage=""(loading ...)"" LoadingMessageCssClass=""LoadingMessage"" LoadingMessagePosition=""Below""", page.Html)
        ' Branches loaded before the message change are still shown after it.
        Assert.Contains("Folder is empty", page.Html)
        Assert.Contains(">CustomTemplate.aspx.vb</a>", page.Html)
    End Sub

    <Fact>
    Public Sub TopRowsLoadTheirChildrenAndOnlyParentsExpand()
        Dim page As New Browser(Database)
        For Each top As String In {"0", "1", "2"}
            ' Each top row has a + expand link before any children are loaded.
            Assert.Contains("Toggle:" & top & "&#39;)"">+</a>", page.Html)
        Next
        page.Raise("RadTree1", "Toggle:" & page.NodePath("Products"))
        page.Raise("RadTree1", "Toggle:" & page.NodePath("Hardware"))
        Assert.Equal("0_0_1", page.NodePath("Servers"))
        Assert.Equal("0_1", page.NodePath("Software"))
        Assert.Contains("Toggle:0_1&#39;)"">+</a>", page.Html)
        ' No expand link under 0_0 means none of Hardware's children can expand.
        Assert.DoesNotContain("Toggle:0_0_", page.Html)
        page.Raise("RadTree1", "Toggle:0_1")
        ' Expanding Software loads its children, Editors first.
        Assert.Equal("0_1_0", page.NodePath("Editors"))
    End Sub

    <Fact>
    Public Sub MessageChangeRebuildsTheLoadedBranchesFromTheSession()
        Dim page As New Browser(Database)
        page.Raise("RadTree1", "Toggle:1")
        page.Raise("RadTree1", "Toggle:0")
        page.Raise("RadTree1", "Toggle:0_0")
        page.PostBack("LoadingMessagePos", "After", "__EVENTTARGET", "LoadingMessagePos$1")
        Assert.Contains("LoadingMessage=""(loading ...)"" LoadingMessageCssClass=""LoadingMessageBlue"" LoadingMessagePosition=""After""", page.Html)
        ' Branches loaded before the change, under both node 0 and node 1, come back with the same
        ' paths.
        Assert.Equal("0_0_1", page.NodePath("Servers"))
        Assert.Equal("1_1", page.NodePath("Training"))
    End Sub

    <Fact>
    Public Sub AnEndedSessionStillExpandsAndChangesTheMessage()
        Dim page As New Browser(Database)
        ' With the session ended, expanding still loads children and a message change still
        ' renders the tree.
        page.EndSession()
        page.Raise("RadTree1", "Toggle:0")
        Assert.Equal("0_0", page.NodePath("Hardware"))
        page.PostBack("LoadingMessagePos", "Below", "__EVENTTARGET", "LoadingMessagePos$2")
        Assert.Contains("LoadingMessagePosition=""Below""", page.Html)
        Assert.Equal("0", page.NodePath("Products"))
    End Sub

End Class
