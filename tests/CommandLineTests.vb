''' <summary>A .txt file given on the command line opens in tab 0.</summary>
Public Class CommandLineTests
    Inherits MemoTest

    ''' <summary>
    ''' Starts the program itself with a quoted path, as Explorer passes it, and quits it with Escape
    ''' (おわり), pressing Enter (Yes) when it offers to register what tab 0 holds.
    ''' </summary>
    Private Sub RunProgram(name As String)
        Dim start As New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "attamdi.exe") & " \""" & Path.Combine(Folder, name) & "\""") With {.UseShellExecute = False}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using program = Process.Start(start)
            Process.Start("timeout", "30 xdotool search --sync --onlyvisible --pid " & program.Id & " --name ^ATta!$ sleep 1 windowfocus sleep 1 key Escape sleep 2 key Return").WaitForExit()
            If Not program.WaitForExit(20000) Then program.Kill()
        End Using
    End Sub

    <Fact>
    Sub TxtFileOpensInTabZero()
        Store("old memo")
        File.WriteAllText("a.txt", "from a file" & vbCrLf & "second line")
        File.WriteAllText("b.Txt", "other ending")
        RunProgram("a.txt")
        Assert.Equal({"from a file" & vbCrLf & "second line" & Pad, "old memo"}, Stored())
        RunProgram("b.Txt")
        Assert.Equal(2, Stored().Length)
    End Sub
End Class
