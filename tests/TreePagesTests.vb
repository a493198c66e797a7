''' <summary>The other tree examples: pages that show a tree, and pages with jobs of their own.</summary>
Public Class TreePagesTests

    ''' <summary>
    ''' Each of these pages shows the same tree, with Europe on top and France as its child.
    ''' </summary>
    <Theory>
    <InlineData("/Overview/DefaultVB.aspx")>
    <InlineData("/CustomAttributes/Default.aspx")>
    <InlineData("/CustomNodeStyle/Default.aspx")>
    <InlineData("/NoLineImages/Default.aspx")>
    <InlineData("/Templates/CustomTemplate.aspx")>
    <InlineData("/RightToLeft/Default.aspx")>
    <InlineData("/Keyboard/keyboardvb.aspx")>
    Public Sub PageShowsATreeThatExpandsAndCollapses(ByVal path As String)
        Dim page As New Browser(path)
        Assert.Contains(">Europe</a>", page.Html)
        ' Children are not rendered until their parent is expanded.
        Assert.DoesNotContain(">France</a>", page.Html)
        page.Raise("RadTree1", "Toggle:0")
        Assert.Contains(">France</a>", page.Html)
        page.Raise("RadTree1", "Toggle:0")
        Assert.DoesNotContain(">France</a>", page.Html)
    End Sub

    <Fact>
    Public Sub ExpandingANodeCollapsesItsExpandedSiblings()
        Dim page As New Browser("/SingleExpandPath/singleExpandPathvb.aspx")
        page.Raise("RadTree1", "Toggle:0")
        page.Raise("RadTree1", "Toggle:0_0")
        ' Expanding 0_1 collapsed its expanded sibling 0_0, so Paris is hidden while Rome is
        ' shown.
        page.Raise("RadTree1", "Toggle:0_1")
        Assert.DoesNotContain(">Paris</a>", page.Html)
        Assert.Contains(">Rome</a>", page.Html)
        page.Raise("RadTree1", "Toggle:1")
        ' Expanding top node 1 collapsed node 0 too.
        Assert.DoesNotContain(">France</a>", page.Html)
        Assert.Contains(">Japan</a>", page.Html)
    End Sub

    <Fact>
    Public Sub ChoosingAContextItemNamesItAndTheNode()
        Dim page As New Browser("/ContextMenu/Default.aspx")
        ' Context arguments carry the node path and the item name.
        page.Raise("RadTree2", "Context:0_1:rename")
        Assert.Equal("You clicked the <b>'Rename'</b> context item for node <b>'Invoice'</b>", page.Inner("message"))
    End Sub

    <Fact>
    Public Sub ChoosingALanguageShowsTheTreeInIt()
        Dim page As New Browser("/MultiLanguage/Default.aspx")
        Assert.Contains(">Apple</a>", page.Html)
        ' The list posts the file name of the language as its value; the tree is then drawn from
        ' it.
        page.PostBack("Language", "de.xml", "__EVENTTARGET", "Language$1")
        Assert.Contains(">Apfel</a>", page.Html)
        Assert.DoesNotContain(">Apple</a>", page.Html)
    End Sub

    <Fact>
    Public Sub ButtonListsTheSelectedNodes()
        Dim page As New Browser("/MultipleSelect/Default.aspx")
        page.PostBack("Button1", "Show")
        Assert.Equal("", page.Inner("info"))
        page.Raise("RadTree1", "Click:0")
        page.Raise("RadTree1", "Toggle:1")
        page.Raise("RadTree1", "Click:1_0")
        page.PostBack("Button1", "Show")
        ' Each selected node is listed as its path after a <br/>, so the list starts with <br/>.
        Assert.Equal("<br/>Europe<br/>Asia/Japan", page.Inner("info"))
    End Sub

    <Fact>
    Public Sub EditingANodeShowsItsNewText()
        Dim page As New Browser("/NodeEditing/Default.aspx")
        page.Raise("RadTree1", "Edit:0_1:Archive")
        Assert.Contains(">Archive</a>", page.Html)
        Assert.DoesNotContain(">Sent</a>", page.Html)
        page.Raise("RadTree1", "Edit:0_0:Notes")
        Assert.Contains(">Notes</a>", page.Html)
        ' The second edit keeps the text of the first.
        Assert.Contains(">Archive</a>", page.Html)
    End Sub

    <Fact>
    Public Sub EditedTextOfTree3LastsOverTheNextPostBack()
        Dim page As New Browser("/TreeView/Examples/Programming/ClientSideApi/DefaultVB.aspx")
        page.Raise("RadTreeView3", "Edit:1:Orient")
        page.PostBack("Button2", "Button2")
        ' The edited text of RadTreeView3 is still shown after a postback by another button.
        Assert.Contains(">Orient</a>", page.Html)
    End Sub

    <Fact>
    Public Sub EachBoxSetsAndClearsItsClientHandler()
        Dim page As New Browser("/TreeView/Examples/Programming/ServerEvents/DefaultVB.aspx")
        ' Each string is a handler attribute as rendered; the name before its equals sign is also
        ' the name of the box that turns it on.
        Dim handlers As String() = {"BeforeClientClick=""BeforeClickHandler""", "BeforeClientCheck=""BeforeCheckHandler""",
            "BeforeClientToggle=""BeforeToggleHandler""", "BeforeClientHighlight=""BeforeHighlightHandler""",
            "BeforeClientDrag=""BeforeDragHandler""", "BeforeClientDrop=""BeforeDropHandler""", "AfterClientEdit=""AfterEditHandler"""}
        For Each handler As String In handlers
            Dim box As String = handler.Substring(0, handler.IndexOf("="c))
            page.PostBack(box, "on", "__EVENTTARGET", box)
            Assert.Contains(handler, page.Html)
            ' Posting the box with Nothing unticks it and removes the handler.
            page.PostBack(box, Nothing, "__EVENTTARGET", box)
            Assert.DoesNotContain(handler, page.Html)
        Next
    End Sub

    <Fact>
    Public Sub SkinsAreListedAndTheChosenOneDrawsTheTree()
        Dim page As New Browser("/Skinning/Default.aspx")
        For Each skin As String In {"A", "B", "C/D", "C/E"}
            ' A thumbnail is listed for each skin, and the first, A, starts ticked.
            Assert.Contains("<img src='thumbnails/" & skin & ".gif'", page.Html)
        Next
        Assert.Contains("value=""A"" checked=""checked""", page.Html)
        page.PostBack("RadioButtonList1", "C/D", "__EVENTTARGET", "RadioButtonList1")
        Assert.Contains("class=""RadTreeView_C/D""", page.Html)
        ' The chosen skin sets the tree's class and links that skin's styles.css.
        Assert.Contains("href=""/TreeView/Skins/C/D/styles.css""", page.Html)
    End Sub

    <Fact>
    Public Sub TypedCityIsShownEncodedAndAnEmptyOneIsRefused()
        Dim page As New Browser("/TreeViewComboBox/Default.aspx")
        ' The validator's message starts hidden.
        Assert.Contains("visibility:hidden", page.Html)
        page.PostBack("city", "Sofia <b>", "Button1", "Submit")
        ' The typed city is shown HTML-encoded.
        Assert.Equal("Sofia &lt;b&gt;", page.Inner("SelectedCity"))
        page.PostBack("city", "", "Button1", "Submit")
        Assert.Equal("", page.Inner("SelectedCity"))
        ' An empty city leaves no city shown and makes the validator message visible.
        Assert.Contains("<span id=""Requiredfieldvalidator1"" style=""color:Red;"">Please choose a city</span>", page.Html)
    End Sub

End Class
