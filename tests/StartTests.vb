''' <summary>First start and load.</summary>
Public Class StartTests
    Inherits MemoTest

    ''' <summary>What both rebuilds leave: their one message, the intro memo alone, its count shown.</summary>
    Private Sub AssertRebuilt(message As String)
        ' Exactly one prompt is expected, and it must be the message the caller passed in.
        Assert.Equal({message}, Prompts)
        ' Single() fails unless exactly one memo was stored.
        Assert.StartsWith("「あった！」　簡単な説明", Stored().Single())
        Assert.Equal("1,", Count())
        Assert.Equal("登録件数 1 件", F.StatusBarKensuu.Text)
    End Sub

    <Fact>
    Sub FirstStartWritesTheIntroMemo()
        Start("OK")
        AssertRebuilt("ATta! 初回起動")
    End Sub

    <Fact>
    Sub EmptyDataFileIsRebuilt()
        ' An existing but empty data file takes the same rebuild path as first start, with a
        ' different message.
        File.WriteAllText("memodata.had", "")
        Start("OK")
        AssertRebuilt("ATta! 登録メモ０件")
    End Sub

    <Fact>
    Sub StoredMemosLoadWithTheirQuotes()
        Store("say ""hi""" & vbCrLf & "twice", "second")
        Start()
        ' Loading existing memos raises no prompt.
        Assert.Empty(Prompts)
        ' Embedded quotes and line breaks must survive storing and loading unchanged and in order.
        Assert.Equal({"say ""hi""" & vbCrLf & "twice", "second"}, F.dat)
        Assert.Equal("登録件数 2 件", F.StatusBarKensuu.Text)
    End Sub
End Class
