''' <summary>Job 13: the reference window (Form2).</summary>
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
        Assert.Equal("beta memo that is lon", window.Text)
        Assert.Equal("beta memo that is longer than the title", window.RichTextBox1.Text)
        Assert.False(window.ButtonKousin.Enabled)

        window.RichTextBox1.AppendText(" now")
        Assert.True(window.ButtonKousin.Enabled)
        Click(window.ButtonKousin, "Yes")
        Pump()
        Assert.Equal({"ATta! 上書き確認"}, Prompts)
        Assert.Equal({"beta memo that is longer than the title now" & Pad, "alpha memo"}, Stored())
        Assert.Equal(0, F.sanshouint)

        window.RichTextBox1.AppendText("!")
        Assert.Equal(1, F.sanshouint)
        Answer("No")
        window.Close()
        Pump()
        Assert.Equal({"ATta! 上書き確認", "ATta! 参照画面 更新確認"}, Prompts)
        Assert.Equal(2, Stored().Length)
    End Sub
End Class
