''' <summary>Quitting, the memo pane's menu (Form3) and drag and drop.</summary>
Public Class PaneTests
    Inherits MemoTest

    <Fact>
    Sub QuitWithAnEditedReferenceWindowAsksFirst()
        Store("alpha", "beta")
        Start()
        ListAndSelect(0)
        ' ButtonSanshou opens the selected memo in a Form2 window, and Pump lets it appear.
        Click(F.ButtonSanshou)
        Pump()
        Dim window = Application.OpenForms.OfType(Of Form2).Single()
        window.RichTextBox1.AppendText(" edited")
        ' Quitting with an edit in the reference window asks first. No keeps both windows open and
        ' stores nothing.
        Click(F.ButtonEnd, "No")
        Assert.Equal({"ATta! 参照画面の更新確認"}, Prompts)
        Assert.True(F.Visible And window.Visible)
        Assert.Equal({"alpha", "beta"}, Stored())
    End Sub

    <Fact>
    Sub MemoPaneMenuActsOnTheTab()
        Store("alpha")
        Start()
        ' The memo pane is a Form3 shown as an MDI child of the main form.
        Dim pane = F.MdiChildren.OfType(Of Form3).Single()
        Memo().Focus()
        Memo().Text = "言う " & ChrW(&H201D) & "hi" & ChrW(&H201D)
        ' Hankaku turns the curly closing quotes, U+201D, into plain quotes.
        pane.MenuItemHankaku.PerformClick()
        Assert.Equal("言う ""hi""", Memo().Text)
        pane.MenuItemSelectAll.PerformClick()
        pane.MenuItemCopy.PerformClick()
        Assert.Equal("言う ""hi""", Clipboard.GetText())
        Memo().Select(0, 0)
        ' Pasting with the caret at 0 puts the copied text before the existing text.
        pane.MenuItemPaste.PerformClick()
        Assert.Equal("言う ""hi""言う ""hi""", Memo().Text)
        ' Nothing copied: the paste changes nothing.
        Clipboard.Clear()
        pane.MenuItemPaste.PerformClick()
        Assert.Equal("言う ""hi""言う ""hi""", Memo().Text)
        Memo().Text = ""
        ' Jikan inserts text that begins with today's date as CStr formats it.
        pane.MenuItemJikan.PerformClick()
        Assert.StartsWith(CStr(Today), Memo().Text)
        pane.MenuItemToDoMemo.PerformClick()
        Pump()
        Assert.Equal("あった！ To Do Memo", F.TabControl1.SelectedTab.Text)
    End Sub

    <Fact>
    Sub DroppedTextAndTextFilesLand()
        Store("alpha")
        Start()
        Memo().Text = "ab"
        Memo().Select(2, 0)
        ' The drop point, at character 1, decides where XY goes, not the caret at 2.
        Raise(Memo(), "DragDrop", Drop(DataFormats.Text, "XY", Memo(), 1))
        Assert.Equal("aXYb", Memo().Text)
        ' Text dropped on the search box replaces what it held.
        Raise(F.TextBox1, "DragDrop", Drop(DataFormats.Text, "find"))
        Assert.Equal("find", F.TextBox1.Text)
        File.WriteAllText("drop.txt", "dropped file")
        Answer("Yes")
        ' A dropped file first offers to register the current memo, and Yes stores "aXYb". The
        ' file's text then replaces the memo.
        Raise(Memo(), "DragDrop", Drop(DataFormats.FileDrop, {Path.Combine(Folder, "drop.txt")}))
        Assert.Equal({"ATta! テキストファイル読込み メモデータ更新"}, Prompts)
        Assert.Equal({"aXYb" & Pad, "alpha"}, Stored())
        Assert.Equal("dropped file", Memo().Text)
    End Sub

    <Fact>
    Sub APressOverTheSelectionKeepsItForTheDragAndADropInsideItDoesNothing()
        Store("alpha")
        Start()
        Memo().Text = "one two"
        Memo().Select(4, 3)
        ' A press inside the selection keeps it for dragging. Dropping at 6, inside the selection,
        ' changes nothing.
        PressOver(Memo(), 6)
        Assert.Equal("two", Memo().SelectedText)
        Raise(Memo(), "DragDrop", Drop(DataFormats.Text, "XY", Memo(), 6))
        Assert.Equal("one two", Memo().Text)
        ' Away from the selection, a press keeps nothing for a drag.
        Memo().Select(4, 3)
        PressOver(Memo(), 1)
        Assert.Equal("", Memo().SelectedText)
    End Sub
End Class
