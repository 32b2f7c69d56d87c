<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: each test gets a fresh working folder, starts the program's Form1 in it, and
''' answers the prompts the program shows (message boxes and file dialogs) from a timer.
''' </summary>
Public MustInherit Class MemoTest
    Implements IDisposable

    ''' <summary>The padding kousin appends to every stored memo.</summary>
    Protected Const Pad As String = " 　   　 "
    ''' <summary>The header line of the To Do memo.</summary>
    Protected Const Todo As String = " あった！  <<To Do Memo>>　 　　    　 　"
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>Titles of the prompts shown so far, in order.</summary>
    Protected ReadOnly Prompts As New List(Of String)
    Private ReadOnly answers As New Queue(Of String)
    Private WithEvents Answerer As New Timer With {.Interval = 50}
    Protected F As Form1
    Private failure As Exception, ended As Boolean

    Shared Sub New()
        ' Mono's file dialogs fall back to the desktop folder when the last folder used is gone, and
        ' stop with a notice when that is missing too.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
    End Sub

    Sub New()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        AddHandler Application.ThreadException, AddressOf Failed
        Answerer.Start()
    End Sub

    ''' <summary>An exception in an event handler, kept to fail the test at its end.</summary>
    Private Sub Failed(sender As Object, e As Threading.ThreadExceptionEventArgs)
        failure = If(failure, e.Exception)
    End Sub

    ''' <summary>Writes memodata.had and intdata.had the way the program stores them.</summary>
    Protected Sub Store(ParamArray memos() As String)
        File.WriteAllText("memodata.had", String.Concat(memos.Select(Function(m) """" & m.Replace("""", "好　H a　 o") & """,")))
        File.WriteAllText("intdata.had", memos.Length & ",")
    End Sub

    ''' <summary>The entries of memodata.had as written (quotes still swapped out), newest first.</summary>
    Protected Function Stored() As String()
        Dim parts = File.ReadAllText("memodata.had").Split(""""c)
        Return Enumerable.Range(0, parts.Length \ 2).Select(Function(i) parts(2 * i + 1)).ToArray()
    End Function

    Protected Function Count() As String
        Return File.ReadAllText("intdata.had")
    End Function

    ''' <summary>Creates and shows Form1 as the program does, answering the prompts given.</summary>
    Protected Sub Start(ParamArray buttons() As String)
        Answer(buttons)
        F = New Form1
        F.Show()
        Pump()
    End Sub

    ''' <summary>
    ''' Queues answers for the next prompts: a button caption (Yes, No, Cancel, OK) for a message
    ''' box, or a path for a file dialog.
    ''' </summary>
    Protected Sub Answer(ParamArray buttons() As String)
        For Each b In buttons
            answers.Enqueue(b)
        Next
    End Sub

    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        Dim dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
        If dialog Is Nothing Or ended Then Return
        Dim buttons = dialog.Controls.OfType(Of Button)(), reply = If(answers.Count > 0, answers.Dequeue(), "")
        Dim press As IButtonControl = buttons.FirstOrDefault(Function(b) b.Text = reply)
        Dim name = dialog.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
        If name IsNot Nothing AndAlso reply.Contains("/") Then
            name.Text = reply
            press = dialog.AcceptButton
        End If
        Prompts.Add(dialog.Text & If(press Is Nothing, " (unexpected)", ""))
        press = If(press, If(dialog.CancelButton, buttons.Last()))
        ' Pressed after this tick, so that a prompt the press opens is answered too.
        Answerer.Stop()
        dialog.BeginInvoke(New Action(Sub()
                                          Answerer.Start()
                                          press.PerformClick()
                                      End Sub))
    End Sub

    ''' <summary>Lets the program's timers and messages run for a while.</summary>
    Protected Sub Pump(Optional ms As Integer = 600)
        Dim until = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>Clicks a button as the user does (it takes the focus first), answering the prompts given.</summary>
    Protected Sub Click(target As Button, ParamArray buttons() As String)
        Answer(buttons)
        target.Focus()
        target.PerformClick()
    End Sub

    ''' <summary>Lists every memo as a user does (検索 with an empty search box) and selects rows.</summary>
    Protected Sub ListAndSelect(ParamArray rows() As Integer)
        F.TextBox1.Focus()
        F.TextBox1.Text = ""
        Click(F.ButtonKensaku)
        F.ListBox1.ClearSelected()
        For Each r In rows
            F.ListBox1.SetSelected(r, True)
        Next
    End Sub

    ''' <summary>Raises a control's event as the user's action does (DoubleClick, MouseDown, DragDrop, ...).</summary>
    Protected Sub Raise(target As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod("On" & name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>Dropped data, with the drop point at character position at of box when one is given.</summary>
    Protected Shared Function Drop(format As String, data As Object, Optional box As RichTextBox = Nothing, Optional at As Integer = 0) As DragEventArgs
        Dim p = If(box Is Nothing, Drawing.Point.Empty, box.PointToScreen(box.GetPositionFromCharIndex(at)))
        Return New DragEventArgs(New DataObject(format, data), 0, p.X, p.Y, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    ''' <summary>
    ''' Moves the pointer over character position at of box and presses there, with the selection
    ''' collapsed first as Mono's press does (the right button, so that no drag loop waits for a release).
    ''' </summary>
    Protected Sub PressOver(box As RichTextBox, at As Integer)
        Dim p = box.GetPositionFromCharIndex(at)
        Raise(box, "MouseMove", New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
        box.Select(at, 0)
        Raise(box, "MouseDown", New MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0))
    End Sub

    ''' <summary>The texts of the list shown by 検索 or 絞込み.</summary>
    Protected Function Listed() As String()
        Return F.ListBox1.Items.Cast(Of String).ToArray()
    End Function

    ''' <summary>The titles of the tabs.</summary>
    Protected Function Tabs() As String()
        Return F.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).ToArray()
    End Function

    ''' <summary>Types keys into the program's window through the X server, as the user types.</summary>
    Protected Sub Type(text As String)
        Dim xdotool = Process.Start("xdotool", "search --onlyvisible --pid " & Process.GetCurrentProcess().Id & " --name ^ATta!$ windowfocus type " & text)
        Do
            Pump(100)
        Loop Until xdotool.HasExited
        Pump(300)
    End Sub

    ''' <summary>Waits for the next print of the cups-pdf printer and returns its text, pages split by form feeds.</summary>
    Protected Function Printed() As String
        Dim since = Now, pdf As FileInfo = Nothing
        Do While pdf Is Nothing AndAlso Now < since.AddSeconds(30)
            Pump(200)
            Dim folder As New DirectoryInfo(Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"))
            If folder.Exists Then pdf = folder.GetFiles("*.pdf").FirstOrDefault(Function(p) p.LastWriteTime >= since.AddSeconds(-2))
        Loop
        Assert.NotNull(pdf)
        Threading.Thread.Sleep(500)
        Dim text = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        pdf.Delete()
        Return text
    End Function

    ''' <summary>The memo box of the selected tab.</summary>
    Protected Function Memo() As RichTextBox
        Return CType(F.TabControl1.SelectedTab.Controls(0), RichTextBox)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ended = True
        Answerer.Stop()
        RemoveHandler Application.ThreadException, AddressOf Failed
        For Each form In Application.OpenForms.Cast(Of Form).ToArray()
            form.Dispose()
        Next
        Pump(100)
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Folder, True)
        If failure IsNot Nothing Then Throw New Exception("A handler failed", failure)
    End Sub
End Class
