''' <summary>The main window, one test for each of its tasks, then the rules they rest on.</summary>
Public Class MainWindowTests
    Inherits MemoTest

    <Fact>
    Sub RegisterAddsTheMemoOnTop()
        Store("old")
        Start()
        Memo().Text = "new memo"
        ' Registering puts the memo first with Pad, raises the count, empties the box and updates
        ' the status bar.
        Click(F.ButtonKousin)
        Assert.Equal({"new memo" & Pad, "old"}, Stored())
        Assert.Equal("2,", Count())
        Assert.Equal("", Memo().Text)
        Assert.Equal("登録件数 2 件", F.StatusBarKensuu.Text)
    End Sub

    <Fact>
    Sub SearchListsMatchesAndKeepsTheListWithoutHit()
        Store("apple pie", "banana", "apple juice")
        Start()
        F.TextBox1.Focus()
        ' A double-click on the empty search box lists every memo in stored order.
        Raise(F.TextBox1, "DoubleClick", EventArgs.Empty)
        Assert.Equal({"apple pie", "banana", "apple juice"}, Listed())
        F.TextBox1.Text = "apple"
        Click(F.ButtonKensaku)
        Assert.Equal({"apple pie", "apple juice"}, Listed())
        Assert.Equal("検索結果 2 件", F.StatusBarKensuu.Text)
        F.TextBox1.Text = "cherry"
        ' A search without a hit shows a prompt and keeps the list from the previous search.
        Click(F.ButtonKensaku, "OK")
        Assert.Equal({"ATta! 検索結果なし"}, Prompts)
        Assert.Equal({"apple pie", "apple juice"}, Listed())
    End Sub

    <Fact>
    Sub NarrowFiltersTheCurrentList()
        Store("apple pie", "banana pie", "apple juice")
        Start()
        F.TextBox1.Focus()
        F.TextBox1.Text = "pie"
        Click(F.ButtonKensaku)
        F.TextBox1.Text = "apple"
        ' Narrowing applies "apple" to the list found by "pie", so "banana pie" drops out and
        ' "apple juice" was never listed.
        Click(F.ButtonSiborikomi)
        Assert.Equal({"apple pie"}, Listed())
        Assert.Equal("検索結果 1 件", F.StatusBarKensuu.Text)
        F.TextBox1.Text = ""
        ' An empty search box makes narrowing refuse, and the list stays as it was.
        Click(F.ButtonSiborikomi, "OK")
        Assert.Equal({"ATta! 絞込み不可能"}, Prompts)
        Assert.Equal({"apple pie"}, Listed())
    End Sub

    <Fact>
    Sub SelectedEntriesOpenAsTabs()
        Store(Todo & vbCrLf & "buy milk", "first memo of two", "second")
        Start()
        ListAndSelect()
        ' Select all, then open. Tab 0 stays empty. The To Do memo gets its own title, and other
        ' tabs take at most the first 10 characters: "first memo of two" becomes "first memo".
        F.MenuItemSelectAll.PerformClick()
        F.MenuItemSentaku.PerformClick()
        Pump()
        Assert.Equal({"", "あった！ To Do Memo", "first memo", "second"}, Tabs())
        ' The To Do tab shows only the text after its header line.
        Assert.Equal("buy milk", F.TabControl1.TabPages(1).Controls(0).Text)
        Assert.Equal("first memo of two", F.TabControl1.TabPages(2).Controls(0).Text)
    End Sub

    <Fact>
    Sub SavingAnOpenedMemoOverwritesOrAdds()
        Store("alpha", "beta")
        Start()
        ListAndSelect(1)
        Click(F.ButtonSentaku)
        Memo().AppendText(" two")
        Click(F.ButtonKousin, "Yes")
        Assert.Equal({"beta two" & Pad, "alpha"}, Stored())
        Memo().AppendText(" three")
        Click(F.ButtonKousin, "No")
        Assert.Equal({"beta two three" & Pad, "beta two" & Pad, "alpha"}, Stored())
        Assert.Equal({"ATta! 上書き確認", "ATta! 上書き確認"}, Prompts)
        Assert.Equal("3,", Count())
    End Sub

    <Fact>
    Sub PageSearchSelectsTheNextHitAndWraps()
        Store("abc abc")
        Start()
        ListAndSelect(0)
        Click(F.ButtonSentaku)
        F.TextBox1.Text = "bc"
        Dim hits As New List(Of Integer)
        ' Each click searches from just after the last hit. In "abc abc" the hits are at 1 and 5,
        ' and the third click wraps back to 1.
        For i = 1 To 3
            Click(F.ButtonKensaku2)
            Assert.Equal("bc", Memo().SelectedText)
            hits.Add(Memo().SelectionStart)
        Next
        Assert.Equal({1, 5, 1}, hits)
        ' After a page search without a hit, the next one starts from the top.
        F.TextBox1.Text = "zzz"
        Click(F.ButtonKensaku2)
        F.TextBox1.Text = "bc"
        Click(F.ButtonKensaku2)
        Assert.Equal(1, Memo().SelectionStart)
    End Sub

    <Fact>
    Sub ClearAsksToSaveThenClosesTheEmptyTab()
        Store("alpha")
        Start()
        ListAndSelect(0)
        Click(F.ButtonSentaku)
        Memo().AppendText(" changed")
        ' Clear asks only because the text changed. No discards the edit, and the tab stays with
        ' no title and an empty box.
        Click(F.ButtonClear, "No")
        Assert.Equal({"ATta! クリア 更新確認"}, Prompts)
        Assert.Equal({"", ""}, Tabs())
        Assert.Equal("", Memo().Text)
        ' The emptied tab has no stored original: text typed there is added, and alpha stays.
        Memo().AppendText("new")
        Click(F.ButtonClear, "Yes")
        Assert.Equal({"ATta! クリア 更新確認", "ATta! クリア 更新確認"}, Prompts)
        Assert.Equal({"new" & Pad, "alpha"}, Stored())
        ' Clear on the empty tab shows no prompt and closes it, leaving tab 0 alone.
        Click(F.ButtonClear)
        Assert.Equal({""}, Tabs())
    End Sub

    <Fact>
    Sub DeleteRemovesTheOpenedMemoOrOffersTheList()
        Store("alpha", "beta")
        Start()
        ListAndSelect(0, 1)
        Click(F.ButtonSentaku)
        F.TabControl1.SelectedIndex = 1
        Click(F.ButtonDelete, "No")
        Assert.True(F.ListBox2.Visible)
        Click(F.ButtonCancel)
        ' Yes deletes alpha, closes its tab, and updates the count and the status bar.
        Click(F.ButtonDelete, "Yes")
        Assert.Equal({"ATta! メモデータ削除", "ATta! メモデータ削除"}, Prompts)
        Assert.Equal({"beta"}, Stored())
        Assert.Equal("1,", Count())
        Assert.Equal({"", "beta"}, Tabs())
        Assert.True(Memo().Visible)
        Assert.Equal("登録件数 1 件", F.StatusBarKensuu.Text)
    End Sub

    <Fact>
    Sub DeleteListPreviewsDeletesAndCancels()
        Store("alpha", "beta", "gamma")
        Start()
        ' With no opened memo to delete, Delete lists every stored memo in ListBox2.
        Click(F.ButtonDelete)
        Assert.Equal({"alpha", "beta", "gamma"}, F.ListBox2.Items.Cast(Of String))
        F.ListBox2.SelectedIndex = 1
        ' In the delete list, ButtonSentaku shows the chosen entry in a read-only preview.
        Click(F.ButtonSentaku)
        Assert.True(F.RichTextBox1.Visible And F.RichTextBox1.ReadOnly)
        Assert.Equal("beta", F.RichTextBox1.Text)
        ' ButtonDelItiran returns from the preview to the list. Button1 then deletes beta and
        ' shows the tabs again.
        Click(F.ButtonDelItiran)
        Assert.True(F.ListBox2.Visible)
        Click(F.Button1)
        Assert.Equal({"alpha", "gamma"}, Stored())
        Assert.Equal("2,", Count())
        Assert.True(F.TabControl1.Visible)
        Click(F.ButtonDelete)
        ' Cancel leaves the delete list without deleting anything.
        Click(F.ButtonCancel)
        Assert.True(F.TabControl1.Visible And Not F.ListBox2.Visible)
        Assert.Equal({"alpha", "gamma"}, Stored())
    End Sub

    <Fact>
    Sub ToDoMemoOpensAndIsStoredWithItsHeader()
        Store("alpha")
        Start()
        ' With no To Do memo stored, the tab opens empty. Saving it adds the header line and CrLf
        ' in front of the text.
        Raise(F.LabelDalnolin, "DoubleClick", EventArgs.Empty)
        Pump()
        Assert.Equal("あった！ To Do Memo", F.TabControl1.SelectedTab.Text)
        Assert.Equal("", Memo().Text)
        Memo().Text = "buy milk"
        Click(F.ButtonKousin)
        Assert.Equal({Todo & vbCrLf & "buy milk" & Pad, "alpha"}, Stored())
    End Sub

    <Fact>
    Sub ClearAllOffersSavesAndLeavesOneEmptyTab()
        Store("alpha", "beta")
        Start()
        ListAndSelect(0, 1)
        Click(F.ButtonSentaku)
        Memo().Focus()
        Memo().AppendText(" changed")
        ' The first answer accepts the offer to save changes, and the second confirms the
        ' overwrite. All tabs then close, leaving one empty tab.
        Answer("Yes", "Yes")
        F.MenuItemAllClear.PerformClick()
        Assert.Equal({"ATta! データ更新の確認", "ATta! 上書き確認"}, Prompts)
        Assert.Equal({""}, Tabs())
        Assert.Equal("", Memo().Text)
        Assert.Equal({"beta changed" & Pad, "alpha"}, Stored())
    End Sub

    ' The rules the tasks rest on.

    <Fact>
    Sub SearchWithoutHitListsThePreviousResultAsStoredNow()
        Store("apple pie", "banana", "apple juice")
        Start()
        F.TextBox1.Focus()
        F.TextBox1.Text = "apple"
        Click(F.ButtonKensaku)
        Click(F.ButtonSentaku)
        Memo().AppendText(" with cream")
        Click(F.ButtonKousin, "Yes")
        F.TextBox1.Focus()
        F.TextBox1.Text = "zzz"
        ' After the overwrite, the failed search relists the previous result with the stored text
        ' as it is now, Pad included.
        Click(F.ButtonKensaku, "OK")
        Assert.Equal({"apple pie with cream" & Pad, "apple juice"}, Listed())
        ListAndSelect()
        F.TextBox1.Text = "zzz"
        ' After listing everything, a failed search relists all three memos, with the edited one
        ' in its new first place.
        Click(F.ButtonKensaku, "OK")
        Assert.Equal({"apple pie with cream" & Pad, "banana", "apple juice"}, Listed())
    End Sub

    <Fact>
    Sub OverwriteWithAnAmbiguousSourceAddsANewEntry()
        Store("note", "note b")
        Start()
        ListAndSelect(0)
        Click(F.ButtonSentaku)
        Memo().AppendText(" c")
        ' With both "note" and "note b" stored, Yes is followed by a second prompt refusing the
        ' overwrite. The edit is added as a new entry and both originals stay.
        Click(F.ButtonKousin, "Yes", "OK")
        Assert.Equal({"ATta! 上書き確認", "ATta! 上書き更新不可能"}, Prompts)
        Assert.Equal({"note c" & Pad, "note", "note b"}, Stored())
    End Sub

    <Fact>
    Sub SavingTheToDoMemoReplacesTheOldOneAndClearAsks()
        Store("alpha", Todo & vbCrLf & "milk")
        Start()
        Raise(F.LabelDalnolin, "DoubleClick", EventArgs.Empty)
        Pump()
        ' A stored To Do memo opens with only its body shown.
        Assert.Equal("milk", Memo().Text)
        Memo().AppendText(" eggs")
        ' Saving it asks nothing and replaces the old To Do entry on top.
        Click(F.ButtonKousin)
        Assert.Equal({Todo & vbCrLf & "milk eggs" & Pad, "alpha"}, Stored())
        Memo().AppendText(" tea")
        ' Clear after a further edit asks. No discards the edit, so the stored count stays at 2.
        Click(F.ButtonClear, "No")
        Assert.Equal({"ATta! クリア 更新確認"}, Prompts)
        Assert.Equal(2, Stored().Length)
    End Sub

    <Fact>
    Sub DeleteRefusesTheLastEntryAndUnsavedText()
        Store("alpha")
        Start()
        ListAndSelect(0)
        Click(F.ButtonSentaku)
        Click(F.ButtonDelete, "OK")
        F.TabControl1.SelectedIndex = 0
        Memo().Text = "beta"
        Click(F.ButtonKousin)
        Memo().Text = "unsaved"
        Click(F.ButtonDelete, "OK")
        Assert.Equal({"ATta! メモデータ削除 不可能", "ATta! 未更新のメモ削除"}, Prompts)
        Assert.Equal({"beta" & Pad, "alpha"}, Stored())
    End Sub

    <Fact>
    Sub ClosingATabShowsTheSelectedOneAndKeepsTheOtherTabsSources()
        Store("alpha", "beta", "gamma")
        Start()
        ListAndSelect(0, 1, 2)
        Click(F.ButtonSentaku)
        F.TabControl1.SelectedIndex = 2
        Memo().Text = ""
        ' The emptied tab closes. The shown tab keeps alpha, and the typed text goes in before
        ' alpha, giving "newalpha".
        Click(F.ButtonClear)
        Assert.Equal({"", "alpha", "gamma"}, Tabs())
        Memo().Focus()
        Type("new")
        Click(F.ButtonKousin, "Yes")
        ' Tab 2 is now gamma. It still knows its stored entry, so the overwrite replaces gamma and
        ' leaves beta stored.
        F.TabControl1.SelectedIndex = 2
        Memo().AppendText(" two")
        Click(F.ButtonKousin, "Yes")
        Assert.Equal({"ATta! 上書き確認", "ATta! 上書き確認"}, Prompts)
        Assert.Equal({"gamma two" & Pad, "newalpha" & Pad, "beta"}, Stored())
    End Sub

    <Fact>
    Sub DoubleClickOnTheTabsClosesTheLastTab()
        Store("alpha", "beta")
        Start()
        ListAndSelect(0, 1)
        Click(F.ButtonSentaku)
        ' Each click on the tabs puts the focus into the memo before the double-click clears.
        For i = 1 To 2
            Raise(F.TabControl1, "Click", EventArgs.Empty)
            Raise(F.TabControl1, "DoubleClick", EventArgs.Empty)
        Next
        ' After the two rounds, tab 0 and alpha's tab remain, with alpha's memo shown.
        Assert.Equal({"", "alpha"}, Tabs())
        Assert.True(Memo().Visible)
        Assert.Equal("alpha", Memo().Text)
    End Sub

    <Fact>
    Sub ClearComparesLineBreaksLoosely()
        Store("line one" & vbLf & "line two")
        Start()
        ListAndSelect(0)
        Click(F.ButtonSentaku)
        ' The stored text has LF and the box has CRLF. Clear treats them as equal, asks nothing
        ' and empties the box.
        Memo().Text = "line one" & vbCrLf & "line two"
        Click(F.ButtonClear)
        Assert.Empty(Prompts)
        Assert.Equal("", Memo().Text)
    End Sub

    <Fact>
    Sub ClearEmptiesTheSearchBoxOrLeavesTheList()
        Store("alpha")
        Start()
        F.TextBox1.Focus()
        F.TextBox1.Text = "alp"
        ' With the focus in the search box, Clear empties that box. Once the list is shown, Clear
        ' returns to the tabs.
        Click(F.ButtonClear)
        Assert.Equal("", F.TextBox1.Text)
        ListAndSelect(0)
        Click(F.ButtonClear)
        Assert.True(F.TabControl1.Visible And Not F.ListBox1.Visible)
        Assert.Empty(Prompts)
    End Sub
End Class
