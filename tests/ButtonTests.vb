''' <summary>Copy / paste, undo, print, font size and always on top.</summary>
Public Class ButtonTests
    Inherits MemoTest

    <Fact>
    Sub CopyAndPasteUseTheBoxEnteredLast()
        ' Each test stores its own memodata.had before Start, because the form reads the stored
        ' memos when it opens.
        Store("alpha")
        Start()
        Memo().Text = "こんにちは world"
        Memo().Focus()
        ' Select(0, 5) covers exactly the five kana. The copied text therefore shows that the
        ' selection is counted in characters.
        Memo().Select(0, 5)
        Click(F.ButtonCopy)
        Assert.Equal("こんにちは", Clipboard.GetText())
        ' The focus moves to the search box before the paste. The paste must land in the box
        ' focused last and leave the memo as it was, which the last assert checks.
        F.TextBox1.Focus()
        Click(F.ButtonPaste)
        Assert.Equal("こんにちは", F.TextBox1.Text)
        Assert.Equal("こんにちは world", Memo().Text)
    End Sub

    <Fact>
    Sub UndoRevertsTheLastEdit()
        Store("alpha")
        Start()
        Memo().Focus()
        ' Type sends real keystrokes through the X server, so the box records them as an edit that
        ' undo can revert.
        Type("abc")
        Assert.Equal("abc", Memo().Text)
        Click(F.ButtonUndo)
        Assert.Equal("", Memo().Text)
    End Sub

    <Fact>
    Sub PrintSendsTheMemoOrItsSelection()
        Store("alpha")
        Start()
        ' With an empty memo the print button shows a prompt instead of printing, answered with
        ' OK.
        Click(F.ButtonPrint, "OK")
        Assert.Equal({"ATta! 印刷 メモデータなし"}, Prompts)
        Memo().Text = "first part second part"
        Click(F.ButtonPrint)
        Assert.Contains("first part second part", Printed())
        ' In "first part second part", index 11 is where "second" starts, and 11 characters run to
        ' the end. Only "second part" should reach the printer.
        Memo().Select(11, 11)
        Click(F.ButtonPrint)
        Dim selection = Printed()
        Assert.Contains("second part", selection)
        Assert.DoesNotContain("first", selection)
    End Sub

    <Fact>
    Sub PrintPutsAHeaderOnTheToDoMemoAndSplitsPages()
        Store("alpha")
        Start()
        ' The double-click opens the To Do tab, and Pump lets it appear before its memo is filled.
        Raise(F.LabelDalnolin, "DoubleClick", EventArgs.Empty)
        Pump()
        Memo().Text = String.Join(vbCrLf, Enumerable.Range(1, 80).Select(Function(i) "line " & i))
        Click(F.ButtonPrint)
        ' pdftotext separates pages with a form feed, ChrW(12). Pieces with only blanks are
        ' dropped before pages are counted.
        Dim pages = Printed().Split(ChrW(12)).Where(Function(p) p.Trim() <> "").ToArray()
        Assert.True(pages.Length > 1)
        Assert.Contains("---<<To Do Memo>>----------", pages(0))
        ' Every one of the 80 lines must appear once and in order across the pages, so no line is
        ' lost or repeated at a page break.
        Assert.Equal(Enumerable.Range(1, 80).Select(Function(i) "line " & i), String.Join(vbLf, pages).Split(vbLf).Where(Function(l) l.StartsWith("line ")))
    End Sub

    <Fact>
    Sub FontSizeTogglesBetween12And9()
        Store("alpha")
        Start()
        Memo().Text = "大きな　文字"
        ' The first click sets 12 points and the second returns to 9. Neither click may alter the
        ' text.
        Click(F.ButtonMojidaishou)
        Assert.Equal(12, Memo().Font.SizeInPoints)
        Click(F.ButtonMojidaishou)
        Assert.Equal(9, Memo().Font.SizeInPoints)
        Assert.Equal("大きな　文字", Memo().Text)
    End Sub

    <Fact>
    Sub LeftClickOnTheLabelTogglesAlwaysOnTop()
        Store("alpha")
        Start()
        ' A left-button MouseDown on the label toggles TopMost, and the status bar text follows
        ' each change.
        Raise(F.LabelDalnolin, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.True(F.TopMost)
        Assert.Equal("最前面表示 on", F.StatusBarTopMost.Text)
        Raise(F.LabelDalnolin, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.False(F.TopMost)
        Assert.Equal("最前面表示 off", F.StatusBarTopMost.Text)
    End Sub
End Class
