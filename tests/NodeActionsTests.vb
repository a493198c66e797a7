''' <summary>Clicks and ticks acting on nodes (AddRemoveDisable, CheckBoxes), and a form posted back (ModalDialog).</summary>
Public Class NodeActionsTests

    <Fact>
    Public Sub ClickingChildrenAddsRemovesAndDisablesForGood()
        Dim page As New Browser("/AddRemoveDisable/DefaultVB.aspx")
        ' Each child clicked here acts differently: 0_0 adds a clone, 1_0 removes Plum, 2_0
        ' disables Lemon.
        page.Raise("RadTree1", "Click:0_0")
        Assert.Contains(">Apple (Clone)</a>", page.Html)
        page.Raise("RadTree1", "Click:1_0")
        Assert.DoesNotContain(">Plum<", page.Html)
        page.Raise("RadTree1", "Click:2_0")
        ' A disabled node is drawn as a span with no postback link.
        Assert.Contains("<span class=""disabled"">Lemon</span>", page.Html)
        page.Raise("RadTree1", "Click:2_1")
        ' After the click on 2_1 the earlier clone, removal and disabled node all remain.
        Assert.Contains(">Apple (Clone)</a>", page.Html)
        Assert.DoesNotContain(">Plum<", page.Html)
        Assert.Contains("<span class=""disabled"">Lemon</span>", page.Html)
        Assert.Contains("<span class=""disabled"">Orange</span>", page.Html)
    End Sub

    <Fact>
    Public Sub ClickingTopNodesChangesNothing()
        Dim page As New Browser("/AddRemoveDisable/DefaultVB.aspx")
        For Each top As String In {"0", "1", "2"}
            ' Clicking a top node clones, removes and disables nothing.
            page.Raise("RadTree1", "Click:" & top)
        Next
        Assert.DoesNotContain("(Clone)", page.Html)
        Assert.DoesNotContain("class=""disabled""", page.Html)
        Assert.Contains(">Plum</a>", page.Html)
    End Sub

    <Fact>
    Public Sub ButtonListsTheTickedNodesOfTree1()
        Dim page As New Browser("/CheckBoxes/Default.aspx")
        page.PostBack("Button1", "Show")
        ' Before any box is ticked the list is empty.
        Assert.Equal("", page.Inner("nodesClientside"))
        page.Raise("RadTree1", "Check:0")
        ' Asia is expanded first so its child 1_0 is shown to be ticked.
        page.Raise("RadTree1", "Toggle:1")
        page.Raise("RadTree1", "Check:1_0")
        page.PostBack("Button1", "Show")
        ' Ticked nodes are listed by their path, with a slash between levels and <br/> after each.
        Assert.Equal("Europe<br/>Asia/Japan<br/>", page.Inner("nodesClientside"))
    End Sub

    <Fact>
    Public Sub TickingAParentInTree2TicksAndClearsItsDescendants()
        Dim page As New Browser("/CheckBoxes/Default.aspx")
        page.Raise("RadTree2", "Check:1")
        ' Ticking a box reports the node and its new state at once.
        Assert.Equal("You have just clicked the checkbox for node <b>Asia</b> - current status: <b>True</b>", page.Inner("nodesServerside"))
        page.PostBack("Button2", "Show")
        ' Ticking Asia also ticked Japan and Tokyo below it.
        Assert.Equal("Asia<br/>Asia/Japan<br/>Asia/Japan/Tokyo<br/>", page.Inner("nodesServerside"))
        page.Raise("RadTree2", "Check:1")
        Assert.Contains("current status: <b>False</b>", page.Inner("nodesServerside"))
        page.PostBack("Button2", "Show")
        ' Unticking Asia cleared its descendants too, so nothing is listed.
        Assert.Equal("", page.Inner("nodesServerside"))
    End Sub

    <Fact>
    Public Sub TypedTextStaysAfterThePostBack()
        Dim page As New Browser("/ModalDialog/Default.aspx")
        ' The typed value comes back as the text box's value after the submit.
        page.PostBack("TextBox1", "hello world", "Button1", "Submit")
        Assert.Contains("value=""hello world""", page.Html)
    End Sub

End Class
