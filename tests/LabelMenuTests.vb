''' <summary>The 好Hao label's menu: text files, export, import and backup.</summary>
Public Class LabelMenuTests
    Inherits MemoTest

    <Fact>
    Sub TabTextIsSavedAsATextFile()
        Store("alpha")
        Start()
        ' The first save runs with an empty memo. It only shows a prompt, answered OK, and writes
        ' nothing.
        Answer("OK")
        F.MenuItemTextHozon.PerformClick()
        Memo().Text = "保存する text"
        ' A reply containing "/" is typed into the dialog's name box, and the dialog's accept
        ' button is pressed.
        Answer(Path.Combine(Folder, "out.txt"))
        F.MenuItemTextHozon.PerformClick()
        ' Prompts holds the dialog titles. "Save As" is the file dialog's own title.
        Assert.Equal({"ATta! テキストファイル保存 メモデータなし", "Save As"}, Prompts)
        Assert.Equal("保存する text", File.ReadAllText("out.txt"))
    End Sub

    <Fact>
    Sub TextFileLoadsIntoTabZeroAfterOfferingToRegister()
        Store("alpha")
        Start()
        File.WriteAllText("in.txt", "loaded text")
        Memo().Text = "pending"
        ' Answers are taken in queue order. Yes registers the pending text first, then the path
        ' goes to the open dialog.
        Answer("Yes", Path.Combine(Folder, "in.txt"))
        F.MenuItemTextYomikomi.PerformClick()
        Assert.Equal("ATta! テキストファイル読込み メモデータ更新", Prompts(0))
        ' The pending text is stored on top with Pad before the file's text replaces it in tab 0.
        Assert.Equal({"pending" & Pad, "alpha"}, Stored())
        Assert.Equal(0, F.TabControl1.SelectedIndex)
        Assert.Equal("loaded text", Memo().Text)
    End Sub

    <Fact>
    Sub OpenMemosAreExported()
        Store("alpha", "beta")
        Start()
        Answer("OK")
        ' No memo has been opened in a tab yet, so the export refuses.
        F.MenuItemHozon.PerformClick()
        Assert.Equal({"ATta! メモデータ保存 不可能"}, Prompts)
        ListAndSelect(0, 1)
        Click(F.ButtonSentaku)
        ' A name given without an extension produces out.ahd for the memos and out.ahi for their
        ' count.
        Answer(Path.Combine(Folder, "out"))
        F.MenuItemHozon.PerformClick()
        Assert.Equal("""alpha"",""beta"",", File.ReadAllText("out.ahd"))
        Assert.Equal("2,", File.ReadAllText("out.ahi"))
        F.TabControl1.TabPages(1).Controls(0).Text = "changed"
        ' Cancel on the dialog leaves both files as they were, although tab 1 was edited.
        Answer("Cancel")
        F.MenuItemHozon.PerformClick()
        Assert.Equal("""alpha"",""beta"",", File.ReadAllText("out.ahd"))
    End Sub

    <Fact>
    Sub ExportCountsTabZeroOnlyWhenAskedAndSkipsTheToDoMemo()
        Store("alpha", Todo & vbCrLf & "milk")
        Start()
        ListAndSelect(0, 1)
        Click(F.ButtonSentaku)
        Pump()
        F.TabControl1.TabPages(0).Controls(0).Text = "draft"
        ' One export shows three prompts in this order: the file dialog, the question whether to
        ' include tab 0, and a closing message.
        Answer(Path.Combine(Folder, "no"), "No", "OK")
        F.MenuItemHozon.PerformClick()
        ' The To Do memo in tab 1 is always left out. After No, tab 0's "draft" is left out too,
        ' so the count is 1.
        Assert.Equal("""alpha"",", File.ReadAllText("no.ahd"))
        Assert.Equal("1,", File.ReadAllText("no.ahi"))
        Answer(Path.Combine(Folder, "yes"), "Yes", "OK")
        F.MenuItemHozon.PerformClick()
        ' After Yes, tab 0's text comes first and the count becomes 2.
        Assert.Equal("""draft"",""alpha"",", File.ReadAllText("yes.ahd"))
        Assert.Equal("2,", File.ReadAllText("yes.ahi"))
        Dim oneExport = {"あった！ テキストファイル保存", "ATta! メモデータ保存", "ATta! メモデータ保存"}
        Assert.Equal(oneExport.Concat(oneExport), Prompts)
    End Sub

    <Fact>
    Sub ImportAddsEntriesInFileOrderWithoutToDo()
        Store("own")
        Start()
        ' The file holds four entries. The second carries the sequence Store writes in place of a
        ' quote, and the third is a To Do memo.
        File.WriteAllText("in.ahd", """first"",""say 好　H a　 ohi好　H a　 o"",""" & Todo & vbCrLf & "milk"",""last"",")
        File.WriteAllText("in.ahi", "4,")
        Answer(Path.Combine(Folder, "in.ahd"), "OK")
        F.MenuItemTougou.PerformClick()
        Assert.Equal("ATta! メインデータ読み込み", Prompts(1))
        ' F.dat shows the sequence turned back into quotes, with the To Do entry dropped and Pad
        ' added to each entry.
        Assert.Equal({"first" & Pad, "say ""hi""" & Pad, "last" & Pad}, F.dat.Take(3))
        ' In memodata.had the imported entries sit above "own" and keep the sequence.
        Assert.Equal({"first" & Pad, "say 好　H a　 ohi好　H a　 o" & Pad, "last" & Pad, "own"}, Stored())
        Assert.Equal("4,", Count())
        ' A cancelled import changes nothing, so the count stays at 4.
        Answer("Cancel")
        F.MenuItemTougou.PerformClick()
        Assert.Equal("4,", Count())
        ' Without the .ahi file beside the .ahd, the import is refused. Prompts(4) is the fifth
        ' prompt of the test.
        File.Delete("in.ahi")
        Answer(Path.Combine(Folder, "in.ahd"), "OK")
        F.MenuItemTougou.PerformClick()
        Assert.Equal("ATta! メモデータ統合 不可能", Prompts(4))
        Assert.Equal(4, Stored().Length)
    End Sub

    <Fact>
    Sub ImportTakesAnotherFoldersMemodata()
        Directory.CreateDirectory("other")
        ' Store writes into the current folder, so switching folders builds a second memodata.had
        ' in "other".
        Environment.CurrentDirectory = Path.Combine(Folder, "other")
        Store("x", "y", "z")
        Environment.CurrentDirectory = Folder
        Store("own")
        Start()
        ' Choosing another folder's memodata.had imports its entries above the memos already
        ' stored.
        Answer(Path.Combine(Folder, "other", "memodata.had"))
        F.MenuItemTougou.PerformClick()
        Assert.Equal({"x" & Pad, "y" & Pad, "z" & Pad, "own"}, Stored())
        Assert.Equal("4,", Count())
    End Sub

    <Fact>
    Sub BackupIsMadeThenUpdated()
        Store("alpha")
        Start()
        ' The first backup creates the bak folder and the second updates it, each answered OK.
        Answer("OK", "OK")
        F.MenuItemBak.PerformClick()
        F.MenuItemBak.PerformClick()
        Assert.Equal({"ATta! メモデータ バックアップ作成", "ATta! メモデータ バックアップ更新"}, Prompts)
        ' The backup must equal memodata.had, and the count file must be copied as well.
        Assert.Equal(File.ReadAllText("memodata.had"), File.ReadAllText(Path.Combine("bak", "memodata.had")))
        Assert.Equal("1,", File.ReadAllText(Path.Combine("bak", "intdata.had")))
    End Sub
End Class
