''' <summary>The drag and drop examples, DragAndDropNodes and WhatsNew; a drop is the tree's Drop postback.</summary>
Public Class DragAndDropTests
    ''' <summary>
    ''' Path of the DragAndDropNodes example; each test here except the WhatsNew ones opens a fresh
    ''' Browser on it, so each starts from the page's initial trees.
    ''' </summary>
    Private Const DragAndDropNodes As String = "/TreeView/Examples/Functionality/DragAndDropNodes/Default.aspx"

    ''' <summary>Where the text first stands in the page, to compare the order of nodes.</summary>
    Private Shared Function At(ByVal page As Browser, ByVal text As String) As Integer
        ' Matches the text only as the whole content of a link, so ">Italy</a>" is found but a
        ' longer text that contains Italy is not; IndexOf gives the first hit, so a text shown
        ' twice is placed by its first occurrence.
        Dim index As Integer = page.Html.IndexOf(">" & text & "</a>")
        ' Failing here, rather than returning -1, keeps the order comparisons below from passing
        ' or failing for the wrong reason.
        Assert.True(index >= 0, text & " is not shown")
        Return index
    End Function

    <Fact>
    Public Sub DroppingOnANodeOfTheOtherTreeMovesTheNodeUnderIt()
        Dim page As New Browser(DragAndDropNodes)
        ' The event argument reads as source node path, position, target tree and target node
        ' path: node 0_1 of RadTree1 dropped over node 1 of RadTree2.
        page.Raise("RadTree1", "Drop:0_1:Over:RadTree2:1")
        Assert.Equal("You dragged node(s)<b>Italy</b>; onto node <b>Trips</b>", page.Inner("DragMessage"))
        ' Markup order stands for tree order: Italy rendered after Trips, and Trips after
        ' Favourites, shows the node now sits under Trips.
        Assert.True(At(page, "Trips") < At(page, "Italy"))
        Assert.True(At(page, "Favourites") < At(page, "Trips"))
        ' Node ids join the tree name and the index path, so RadTree2:1_0_0 is the first child of
        ' the first child of RadTree2's node 1.
        Assert.Contains("id=""RadTree2:1_0_0""", page.Html)
    End Sub

    <Fact>
    Public Sub DroppingANodeOnItsOwnDescendantLeavesItWhereItIs()
        Dim page As New Browser(DragAndDropNodes)
        ' Node 0 dropped over its own child 0_0 in the same tree: the message names no dragged
        ' node, and the order checks show Europe still above France and Rome still before Asia.
        page.Raise("RadTree1", "Drop:0:Over:RadTree1:0_0")
        Assert.Equal("You dragged node(s) onto node <b>France</b>", page.Inner("DragMessage"))
        Assert.True(At(page, "Europe") < At(page, "France"))
        Assert.True(At(page, "Rome") < At(page, "Asia"))
    End Sub

    <Fact>
    Public Sub BetweenNodesADropGoesAboveOrBelowTheNode()
        Dim page As New Browser(DragAndDropNodes)
        ' Ticks the between-nodes box by posting it with itself as __EVENTTARGET; the arguments
        ' come in pairs of field name and value.
        page.PostBack("ChbBetweenNodes", "on", "__EVENTTARGET", "ChbBetweenNodes")
        ' An Above drop puts node 1 just before RadTree2's 0_0 as its sibling, so Asia lands
        ' between Favourites and Links.
        page.Raise("RadTree1", "Drop:1:Above:RadTree2:0_0")
        Assert.True(At(page, "Favourites") < At(page, "Asia"))
        Assert.True(At(page, "Asia") < At(page, "Links"))
        ' After a Below drop Italy follows Trips as a sibling, not a child, so no RadTree2:1_0 id
        ' is rendered.
        page.Raise("RadTree1", "Drop:0_1:Below:RadTree2:1")
        Assert.True(At(page, "Trips") < At(page, "Italy"))
        Assert.DoesNotContain("id=""RadTree2:1_0""", page.Html)
    End Sub

    <Fact>
    Public Sub SelectedNodesMoveTogether()
        Dim page As New Browser(DragAndDropNodes)
        ' With multiple select on, each Click below adds its node to the selection, and the one
        ' Drop then moves both, named in selection order and kept in that order under Trips.
        page.PostBack("ChbMultipleSelect", "on", "__EVENTTARGET", "ChbMultipleSelect")
        page.Raise("RadTree1", "Click:0_0")
        page.Raise("RadTree1", "Click:1")
        page.Raise("RadTree1", "Drop:1:Over:RadTree2:1")
        Assert.Equal("You dragged node(s)<b>France</b>;<b>Asia</b>; onto node <b>Trips</b>", page.Inner("DragMessage"))
        Assert.True(At(page, "Trips") < At(page, "France"))
        Assert.True(At(page, "France") < At(page, "Asia"))
    End Sub

    <Fact>
    Public Sub DroppingOnTheGridAddsARow()
        Dim page As New Browser(DragAndDropNodes)
        ' The grid starts with exactly three placeholder rows; a drop on the grid names no target
        ' node path.
        Assert.Equal(3, Regex.Matches(page.Html, "<td>One</td><td>Two</td><td>Three</td>").Count)
        page.Raise("RadTree1", "Drop:0_0:Over:Grid")
        ' The new row holds the node's text, FR and Country, and France is still found after
        ' Europe, so the node stays shown in the tree.
        Assert.Contains("<td>France</td><td>FR</td><td>Country</td>", page.Html)
        Assert.True(At(page, "Europe") < At(page, "France"))
    End Sub

    <Fact>
    Public Sub SubmitShowsTheEncodedNodeText()
        Dim page As New Browser(DragAndDropNodes)
        ' The text field is posted with the submit button; the message shows the value
        ' HTML-encoded, so a<b becomes a&lt;b.
        page.PostBack("NodeText", "a<b", "SubmitButton", "Submit")
        Assert.Equal("The text-field contains the value: <b>a&lt;b</b>", page.Inner("DragMessage"))
        ' An empty value leaves the message empty instead of the sentence with nothing in it.
        page.PostBack("NodeText", "", "SubmitButton", "Submit")
        Assert.Equal("", page.Inner("DragMessage"))
    End Sub

    <Fact>
    Public Sub WhatsNewOpensWithItsSettingsOnAndThreeFillerRows()
        Dim page As New Browser("/WhatsNew/Default.aspx")
        For Each box As String In {"CheckBoxes", "AutoCheckChildNodes", "MultipleNodes", "SingleExpandPath", "DragAndDrop"}
            ' Assert.Matches reads the string as a regular expression; these box names hold no
            ' metacharacters, so they match literally.
            Assert.Matches("id=""" & box & """ type=""checkbox"" name=""" & box & """ checked=""checked""", page.Html)
        Next
        Assert.Equal(3, Regex.Matches(page.Html, "<td>Drop</td><td>A Tree Node</td><td>Here</td>").Count)
    End Sub

    <Fact>
    Public Sub EachBoxSwitchesItsSettingOnBothTrees()
        Dim page As New Browser("/WhatsNew/Default.aspx")
        For Each box As String In {"CheckBoxes", "AutoCheckChildNodes", "MultipleNodes", "SingleExpandPath", "DragAndDrop"}
            ' Posting a box with Nothing as its value sends it unticked, switching its setting
            ' off.
            page.PostBack(box, Nothing, "__EVENTTARGET", box)
        Next
        ' With every box off, no check postback, no draggable attribute and no client check
        ' handler may be rendered.
        Assert.DoesNotContain("Check:0", page.Html)
        Assert.DoesNotContain("draggable", page.Html)
        Assert.DoesNotContain("AfterClientCheck", page.Html)
        For Each tree As String In {"RadTree1", "RadTree2"}
            page.Raise(tree, "Click:0")
            page.Raise(tree, "Click:1")
            ' With multiple selection off the second click replaces the first, so exactly one
            ' selected link posts back to this tree; the parenthesis is escaped for the regex and
            ' &#39; is the encoded quote.
            Assert.Equal(1, Regex.Matches(page.Html, "class=""selected"" href=""javascript:__doPostBack\(&#39;" & tree).Count)
            page.Raise(tree, "Toggle:0")
            page.Raise(tree, "Toggle:0_0")
            ' Node 0_0 is rendered after the two toggles.
            Assert.Contains("""" & tree & ":0_0""", page.Html)
        Next
        For Each box As String In {"CheckBoxes", "AutoCheckChildNodes", "MultipleNodes", "SingleExpandPath", "DragAndDrop"}
            page.PostBack(box, "on", "__EVENTTARGET", box)
        Next
        For Each tree As String In {"RadTree1", "RadTree2"}
            ' Once every box is back on, each tree renders check postbacks, the AfterClientCheck
            ' handler and draggable nodes.
            Assert.Contains("&#39;" & tree & "&#39;,&#39;Check:0&#39;", page.Html)
            Assert.Matches("id=""" & tree & """[^>]* AfterClientCheck=""CheckChildNodes""", page.Html)
            Assert.Contains("id=""" & tree & ":0"" data-node=""0"" draggable=""true""", page.Html)
            page.Raise(tree, "Click:0")
            ' Node 1 is still selected from the earlier loop, so clicking node 0 with multiple
            ' selection on gives two selected links.
            Assert.Equal(2, Regex.Matches(page.Html, "class=""selected"" href=""javascript:__doPostBack\(&#39;" & tree).Count)
            page.Raise(tree, "Toggle:1")
            ' With SingleExpandPath on, expanding node 1 collapses its expanded sibling 0, so 0_0
            ' is no longer rendered.
            Assert.DoesNotContain("""" & tree & ":0_0""", page.Html)
        Next
    End Sub

    <Fact>
    Public Sub ContextItemsDeleteCopyAndAddFolders()
        Dim page As New Browser("/WhatsNew/Default.aspx")
        ' Context arguments carry node path and item name; delete removes node 1, Sent Items.
        page.Raise("RadTree1", "Context:1:delete")
        Assert.DoesNotContain("Sent Items", page.Html)
        page.Raise("RadTree1", "Context:0:copy")
        ' The copy is inserted as node 1 with its own Click:1 postback, and it carries the folder
        ' context item.
        Assert.Contains("<img src=""folder.gif"" alt="""" /><a class=""text"" href=""javascript:__doPostBack(&#39;RadTree1&#39;,&#39;Click:1&#39;)"">Inbox (clone)</a>", page.Html)
        Assert.Contains("Context:1:folder", page.Html)
        page.Raise("RadTree2", "Context:0:folder")
        ' The new folder is added under RadTree2's node 0 after its child 2025 and before Drafts,
        ' taking path 0_1.
        Assert.True(At(page, "2025") < At(page, "New Folder"))
        Assert.True(At(page, "New Folder") < At(page, "Drafts"))
        Assert.Contains("Context:0_1:folder", page.Html)
    End Sub

    <Fact>
    Public Sub EditingANodeChangesItsText()
        Dim page As New Browser("/WhatsNew/Default.aspx")
        ' An Edit argument carries the new text after the node path; Outbox replaces Drafts.
        page.Raise("RadTree2", "Edit:1:Outbox")
        Assert.Contains(">Outbox</a>", page.Html)
        Assert.DoesNotContain(">Drafts</a>", page.Html)
    End Sub

    <Fact>
    Public Sub WhatsNewDropsMoveNodesAndFillTheGrid()
        Dim page As New Browser("/WhatsNew/Default.aspx")
        page.Raise("RadTree1", "Drop:1:Above:RadTree2:1")
        Assert.True(At(page, "Archive") < At(page, "Sent Items"))
        ' Dropped Above RadTree2's node 1, Sent Items sits between Archive and Drafts.
        Assert.True(At(page, "Sent Items") < At(page, "Drafts"))
        page.Raise("RadTree2", "Drop:0:Over:RadTree1:0")
        ' Dropped over RadTree1's node 0, Archive is placed after Family.
        Assert.True(At(page, "Family") < At(page, "Archive"))
        page.Raise("RadTree1", "Click:0")
        page.Raise("RadTree1", "Click:0_2")
        ' Both clicked nodes go to the grid, each as a row with its text and two &nbsp; cells.
        page.Raise("RadTree1", "Drop:0:Over:Grid")
        Assert.Contains("<td>Inbox</td><td>&nbsp;</td><td>&nbsp;</td>", page.Html)
        Assert.Contains("<td>Archive</td><td>&nbsp;</td><td>&nbsp;</td>", page.Html)
    End Sub

    <Fact>
    Public Sub ChoosingASkinDrawsBothTreesInIt()
        Dim page As New Browser("/WhatsNew/Default.aspx")
        page.PostBack("Skins", "C/E", "__EVENTTARGET", "Skins")
        ' The chosen value is used verbatim in the class name, slash included, and both trees get
        ' it, hence a count of two.
        Assert.Equal(2, Regex.Matches(page.Html, "class=""RadTreeView_C/E""").Count)
    End Sub

End Class
