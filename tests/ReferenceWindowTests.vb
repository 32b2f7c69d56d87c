''' <summary>The reference window (Form2).</summary>
Public Class ReferenceWindowTests
    Inherits MemoTest

    <Fact>
    Sub ReferenceWindowShowsSavesAndAsksOnClose()
        Store("alpha memo", "beta memo that is longer than the title")
        Start()
        ListAndSelect(1)
        Click(F.ButtonSanshou)
        Pump()
        Dim window = Application.OpenForms.OfType(Of Form2).Single()
        ' The window title holds the first 21 characters of the memo.
        Assert.Equal("beta memo that is lon", window.Text)
        Assert.Equal("beta memo that is longer than the title", window.RichTextBox1.Text)
        ' 更新 stays disabled until the text changes.
        Assert.False(window.ButtonKousin.Enabled)

        window.RichTextBox1.AppendText(" now 1111")
        Assert.True(window.ButtonKousin.Enabled)
        ' Yes overwrites the entry and moves it to the top. Afterwards sanshouint is 0.
        Click(window.ButtonKousin, "Yes")
        Pump()
        Assert.Equal({"ATta! 上書き確認"}, Prompts)
        Assert.Equal({"beta memo that is longer than the title now 1111" & Pad, "alpha memo"}, Stored())
        Assert.Equal(0, F.sanshouint)

        ' A half-width quote is refused, and the edit stays pending for 更新 and for closing.
        window.RichTextBox1.AppendText("""")
        ' The plain quote makes the save fail with an error prompt. sanshouint becomes 1 and 更新
        ' stays enabled.
        Click(window.ButtonKousin, "OK")
        Pump()
        Assert.Equal(1, F.sanshouint)
        Assert.True(window.ButtonKousin.Enabled)
        Answer("No")
        ' Closing with the edit still pending asks. No discards it, so two entries stay stored.
        window.Close()
        Pump()
        Assert.Equal({"ATta! 上書き確認", "ATta! 更新エラー", "ATta! 参照画面 更新確認"}, Prompts)
        Assert.Equal(2, Stored().Length)
    End Sub

    <Fact>
    Sub TextTypedAfterSavingAnEmptyMemoIsAddedAsANewEntry()
        Store("alpha memo", "beta")
        Start()
        ListAndSelect(0)
        Click(F.ButtonSanshou)
        Pump()
        Dim window = Application.OpenForms.OfType(Of Form2).Single()
        window.RichTextBox1.Text = ""
        ' Saving the emptied memo replaces alpha memo with an entry holding only Pad.
        Click(window.ButtonKousin, "Yes")
        Pump()
        Assert.Equal({Pad, "beta"}, Stored())
        window.RichTextBox1.AppendText("new")
        ' After that, the save asks nothing and adds "new" as a further entry.
        Click(window.ButtonKousin)
        Pump()
        Assert.Equal({"ATta! 上書き確認"}, Prompts)
        Assert.Equal({"new" & Pad, Pad, "beta"}, Stored())
    End Sub

    <Fact>
    Sub ReferenceWindowButtonsAndMenuWork()
        Store("alpha memo 参照")
        Start()
        ListAndSelect(0)
        Click(F.ButtonSanshou)
        Pump()
        Dim window = Application.OpenForms.OfType(Of Form2).Single()
        ' Select(11, 2) covers 参照. The paste at 10 lands before the space, and Jikan then writes
        ' the date after the pasted text.
        window.RichTextBox1.Select(11, 2)
        Click(window.ButtonCopy)
        Assert.Equal("参照", Clipboard.GetText())
        window.RichTextBox1.Select(10, 0)
        window.MenuItemPaste.PerformClick()
        window.MenuItemJikan.PerformClick()
        Assert.StartsWith("alpha memo参照" & CStr(Today), window.RichTextBox1.Text)
        Assert.True(window.ButtonKousin.Enabled)
        window.MenuItemSelectAll.PerformClick()
        Assert.Equal(window.RichTextBox1.TextLength, window.RichTextBox1.SelectionLength)
        window.RichTextBox1.Select(0, 10)
        ' Only the selection, "alpha memo", is printed.
        Click(window.ButtonPrint)
        Assert.Equal("alpha memo", Printed().Trim())
        ' A click on LabelHao makes the window stay on top and shows the indicator.
        Raise(window.LabelHao, "Click", EventArgs.Empty)
        Assert.True(window.TopMost And window.PictureBoxIndicator.Visible)
        Dim before = window.RichTextBox1.Text
        Click(window.ButtonMojidaishou)
        Assert.Equal(12, window.RichTextBox1.Font.SizeInPoints)
        Assert.Equal(before, window.RichTextBox1.Text)
    End Sub

    <Fact>
    Sub ReferenceWindowDragsItsSelectionAndTakesDropsWhereDropped()
        Store("one two")
        Start()
        ListAndSelect(0)
        Click(F.ButtonSanshou)
        Pump()
        Dim box = Application.OpenForms.OfType(Of Form2).Single().RichTextBox1
        box.Select(4, 3)
        ' A press inside the selection keeps it. A drop at 6 changes nothing, while a drop at 3,
        ' outside the selection, inserts XY there.
        PressOver(box, 6)
        Assert.Equal("two", box.SelectedText)
        Raise(box, "DragDrop", Drop(DataFormats.Text, "XY", box, 6))
        Assert.Equal("one two", box.Text)
        Raise(box, "DragDrop", Drop(DataFormats.Text, "XY", box, 3))
        Assert.Equal("oneXY two", box.Text)
    End Sub
End Class
