''' <summary>
''' Shows one memo in an editable rich text box, with printing, clipboard, font-size and keep-on-top
''' controls, plus a drag-and-drop scheme that lets selected text be dragged within the box.
''' MouseMove records the selection range (ss, sl) while the pointer is over it, MouseDown restores
''' that range and starts the drag, and DragDrop ignores drops that land inside it. TextChanged
''' compares the text with deldat and, on the first real change, sets kousin and raises
''' F1.sanshouint. f2kousin or the prompt in Form2_Closing then passes the text to F1, lowers
''' F1.sanshouint and clears kousin. A title of " あった！  &lt;&lt;To Do Memo&gt;&gt;" switches saving,
''' printing and the edit warnings to a separate path.
''' </summary>
Public Class Form2

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Dim PrintPageSettings As New Drawing.Printing.PageSettings
    Dim StringToPrint As String
    Dim PrintFont As New Font("ＭＳ ゴシック", 12)
    Public deldat As String 'To Do Memo で使用する参照更新用メソッドとの橋渡し変数
    Dim tm As Boolean = False
    Public kousin As Boolean = False
    Public todoint As Integer = 0 'To Do Meo 確認メッセージ用変数
    Dim ss As Integer '選択の開始位置を入力
    Dim sl As Integer '選択の長さを入力
    Dim ddsw As Boolean '重複を代入
    Dim cfsw As Boolean 'ドラッグの可否代入
    Dim ddst As String '選択した文字列
    Dim dcsw As Boolean
    ''' <summary>
    ''' Presses counted since Timer2 last fired; a second press while Timer2 is still running is
    ''' treated as a double-click.
    ''' </summary>
    Dim cn As Integer
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RichTextBox1.AllowDrop = True
        ' Load lowers F1.sanshouint by one. TextChanged raises it on the first unsaved edit, and
        ' f2kousin or Closing lowers it again while kousin is True.
        F1.sanshouint -= 1

        ' Timer1 fires once, activates this window by its title and then switches itself off.
        Timer1.Enabled = True
    End Sub

    Private Sub LabelHao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelHao.Click

        TopMost = Not (Me.TopMost())
        ' tm tracks whether the indicator is showing, so it changes together with TopMost.
        If tm = False Then
            PictureBoxIndicator.Visible = True
            tm = True
        Else
            PictureBoxIndicator.Visible = False
            tm = False
        End If
    End Sub
    Private Sub LabelHao_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelHao.DoubleClick
        Dim targetfont As New Font("ＭＳ ゴシック", 9)
        Dim savefont As New Font("ＭＳ ゴシック", 12)
        ' A Static local keeps its value between calls and is separate from the switch in
        ' ButtonMojidaishou_Click: the first double-click sets 12 point, the next sets 9 point.
        Static ffsw As Boolean = False
        If ffsw = False Then
            RichTextBox1.Font = savefont
            ffsw = True
        Else
            RichTextBox1.Font = targetfont
            ffsw = False
        End If
        RichTextBox1.Focus()

        TopMost = Not (Me.TopMost())
        If tm = False Then
            PictureBoxIndicator.Visible = True
            tm = True
        Else
            PictureBoxIndicator.Visible = False
            tm = False
        End If
    End Sub
    Private Sub RichTextBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragEnter

        ' Only text can be dropped, and it is always offered as a copy.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub RichTextBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragDrop

        If e.Data.GetDataPresent(DataFormats.Text) Then
            ' The drop point becomes the insertion point. (Mono's RichTextBox does not move its caret
            ' during a drag.)
            RichTextBox1.Select(RichTextBox1.GetCharIndexFromPosition(RichTextBox1.PointToClient(New Point(e.X, e.Y))), 0)
            ' cfsw is True when this form was active as the pointer entered. The drop is then
            ' refused only inside the recorded range: with ss = 4 and sl = 3, drops at 5, 6 and 7
            ' do nothing, while drops at 4 or 8 insert.
            If cfsw = True Then
                If RichTextBox1.SelectionStart <= ss Or RichTextBox1.SelectionStart > ss + sl Then
                    Me.RichTextBox1.SelectedText = e.Data.GetData(DataFormats.Text)
                    AppActivate(Me.Text)
                    RichTextBox1.Focus()
                End If
            Else
                ' When the form was not active on entry, text equal to the last pressed selection
                ' (ddst) is also refused, wherever it lands.
                If ddst <> e.Data.GetData(DataFormats.Text) Then
                    If RichTextBox1.SelectionStart <= ss Or RichTextBox1.SelectionStart > ss + sl Then
                        Me.RichTextBox1.SelectedText = e.Data.GetData(DataFormats.Text)
                        AppActivate(Me.Text)
                        RichTextBox1.Focus()
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub RichTextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown

        ' Each press starts out as a single click. It becomes a double-click below only if an
        ' earlier press is still counted.
        dcsw = False
        'ダブルクリックでの選択だとタイマーが入り、一瞬カーソルが変わってしまう
        'ならば、タイマーが設定されてたらダブルクリックとし、クリックで処理させない
        If Timer2.Enabled = False Then
            Timer2.Enabled = True
        End If
        If cn > 0 Then
            dcsw = True
        End If
        cn += 1

        ' Mono's RichTextBox collapses the selection on a press before this runs. The range recorded
        ' in MouseMove is put back before the drag starts.
        If ddsw = True Then
            RichTextBox1.SelectionStart = ss
            RichTextBox1.SelectionLength = sl
        End If

        ' The range and text are taken after the restore, so they describe what is about to be
        ' dragged.
        ss = RichTextBox1.SelectionStart
        sl = RichTextBox1.SelectionLength

        If RichTextBox1.SelectionLength > 0 Then
            ddst = RichTextBox1.SelectedText
        Else
            ddst = ""
        End If

        If dcsw = False Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If Me.RichTextBox1.SelectionLength > 0 Then
                    ' DoDragDrop does not return until the drag ends, so the cursor update below
                    ' runs after the drop.
                    Me.RichTextBox1.DoDragDrop(Me.RichTextBox1.SelectedText, DragDropEffects.All)


                End If
            End If
        End If

        If RichTextBox1.SelectionLength > 0 Then
            RichTextBox1.Cursor = System.Windows.Forms.Cursors.Arrow
        Else
            RichTextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        End If
        RichTextBox1.Refresh()
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Closing the double-click window: the next press counts as a fresh single click.
        cn = 0
        Timer2.Enabled = False
    End Sub
    ''' <summary>
    ''' Over the selected text, ss and sl remember its range for MouseDown. Only there, where a drop
    ''' does nothing, does a press start a drag, so a plain click elsewhere copies nothing.
    ''' </summary>
    Private Sub RichTextBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseMove
        ' GetCharIndexFromPosition gives the character nearest the pointer. With the selection at
        ' start 4 and length 3, indices 5 to 7 count as over it.
        Dim i As Integer = RichTextBox1.GetCharIndexFromPosition(e.Location)
        If RichTextBox1.SelectionLength > 0 And i > RichTextBox1.SelectionStart And i <= RichTextBox1.SelectionStart + RichTextBox1.SelectionLength Then
            RichTextBox1.Cursor = System.Windows.Forms.Cursors.Arrow
            ddsw = True
            ss = RichTextBox1.SelectionStart
            sl = RichTextBox1.SelectionLength
        Else
            RichTextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
            ddsw = False
        End If
    End Sub
    Private Sub RichTextBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseUp
        If RichTextBox1.SelectionLength > 0 Then
            RichTextBox1.Cursor = System.Windows.Forms.Cursors.Arrow
        Else
            RichTextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        End If

    End Sub
    Private Sub RichTextBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.MouseEnter
        Dim snm As String
        Dim fg As Form
        ' ActiveForm is Nothing when no window of this application is in the foreground, and that
        ' case counts as inactive.
        fg = Form.ActiveForm
        If fg Is Nothing Then
            cfsw = False
            Exit Sub
        End If
        snm = Form.ActiveForm.Name
        ' Only the form Name is checked, so any active instance of this form class sets cfsw.
        If snm = "Form2" Then
            cfsw = True
            Exit Sub
        Else
            cfsw = False
            Exit Sub
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Under Mono, text measured in Display units comes out shorter than it is drawn, and lines
        ' are lost between pages. Points scaled to 1/100 inch give the same page in both.
        e.Graphics.PageUnit = GraphicsUnit.Point
        ' A 6.5 inch margin width of 650 becomes 650 × 0.72 = 468 points, which is still 6.5
        ' inches.
        e.Graphics.ScaleTransform(0.72F, 0.72F)
        Dim chars, lines As Integer
        Dim drawingrect As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' One line height is held back from the page height so that the last measured line is not
        ' clipped.
        Dim availablesize As New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - PrintFont.GetHeight(e.Graphics))
        Dim drawingstring As StringFormat = New StringFormat
        drawingstring.Trimming = StringTrimming.Word
        ' MeasureString returns in chars how many characters fit the reduced area. That count
        ' decides where this page ends.
        e.Graphics.MeasureString(StringToPrint, PrintFont, availablesize, drawingstring, chars, lines)
        Dim ToPrint As String = StringToPrint.Substring(0, chars)
        e.Graphics.DrawString(ToPrint, PrintFont, Brushes.Black, drawingrect, drawingstring)
        If chars < StringToPrint.Length Then
            ' The rest is kept for the next PrintPage call, which the printing system makes
            ' because HasMorePages is True.
            StringToPrint = StringToPrint.Substring(chars)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' After the last page the buffer is reset to the whole memo. ButtonPrint_Click sets it
            ' again before every print anyway.
            StringToPrint = RichTextBox1.Text
        End If
    End Sub

    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click

        If RichTextBox1.Text = "" Then
            MsgBox("印刷するメモデータがありません！" & vbCrLf & "印刷を中止します。", MsgBoxStyle.OkOnly, "ATta! 印刷 メモデータなし")
            RichTextBox1.Focus()
        Else
            Try
                PrintDocument1.DefaultPageSettings = Me.PrintPageSettings

                ' A To Do Memo always prints whole, under a header line. Other memos print the
                ' selection if there is one, else the full text.
                If Me.Text = " あった！  <<To Do Memo>>" Then
                    StringToPrint = " ---あった！---<<To Do Memo>>----------" & vbCrLf & RichTextBox1.Text
                ElseIf RichTextBox1.SelectedText = "" Then
                    StringToPrint = RichTextBox1.Text
                Else
                    StringToPrint = RichTextBox1.SelectedText
                End If

                PrintDocument1.Print()

            Catch ex As Exception
                ' Any failure while setting pages or printing is shown as a message, and the form
                ' stays open.
                MessageBox.Show(ex.Message)
            End Try
        End If
        RichTextBox1.Focus()
    End Sub
    Private Sub ButtonKousin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKousin.Click

        f2kousin()
        ' The button is left enabled only while an edit is still unsaved.
        ButtonKousin.Enabled = kousin
    End Sub
    Public Sub f2kousin()
        ' InStr returns the position of the first double quote, or 0 when there is none. Any
        ' nonzero position counts as True.
        If InStr(RichTextBox1.Text, """") Then
            MsgBox("このメモデータには半角の "" が含まれているためこのままでは保存できません！" & vbCrLf & _
                "右クリックメニューから処理を選択して下さい。", MsgBoxStyle.OkOnly, "ATta! 更新エラー")
            ' Nothing was saved: the edit stays pending, so 更新 and the prompt on closing still offer it.
            RichTextBox1.Focus()
            Exit Sub
        Else
            If Me.Text = " あった！  <<To Do Memo>>" Then
                ' The To Do Memo is sent with its title line in front, and its text is first
                ' passed through F1.mojiokikae. deldat, the previous text, goes along with the
                ' same title line.
                F1.kousintxt = " あった！  <<To Do Memo>>　 　　    　 　" & vbCrLf & F1.mojiokikae(RichTextBox1.Text)
                F1.deldat = " あった！  <<To Do Memo>>　 　　    　 　" & vbCrLf & deldat
                F1.sanshoutodokousin()
            Else
                F1.kousintxt = RichTextBox1.Text
                F1.deldat = deldat
                F1.uwagaki()
            End If
            ' The saved text becomes the new baseline, so TextChanged compares later edits against
            ' it.
            deldat = RichTextBox1.Text
        End If
        RichTextBox1.Focus()
        ' The counter is lowered only when an edit was pending, matching the single raise in
        ' TextChanged.
        If kousin = True Then
            F1.sanshouint -= 1
        End If
        kousin = False
    End Sub

    Private Sub ButtonCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopy.Click
        ' With True, the copied text stays on the clipboard after the application exits.
        Clipboard.SetDataObject(RichTextBox1.SelectedText, True)
        RichTextBox1.Focus()
    End Sub

    Private Sub ButtonPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPaste.Click

        ' GetText returns an empty string when the clipboard holds no text, so the selection is
        ' then just deleted.
        RichTextBox1.SelectedText = Clipboard.GetText()
        RichTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Toggles between 12 and 9 point, with its own switch separate from LabelHao's. The new font
    ''' is set on all text so it reaches every run (not through copy and paste, whose RTF Mono
    ''' writes with each non-ASCII character turned into hex digits), and the caret is put back to
    ''' its old position afterwards.
    ''' </summary>
    Private Sub ButtonMojidaishou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMojidaishou.Click
        Dim targetfont As New Font("ＭＳ ゴシック", 9)
        Dim savefont As New Font("ＭＳ ゴシック", 12)
        Static ffsw As Boolean = False
        Dim savepoint As Integer = RichTextBox1.SelectionStart

        If ffsw = False Then
            RichTextBox1.Font = savefont
            ffsw = True
        Else
            RichTextBox1.Font = targetfont
            ffsw = False
        End If
        RichTextBox1.SelectAll()
        ' SelectionFont applies the new size to the whole text selected by SelectAll.
        RichTextBox1.SelectionFont = RichTextBox1.Font
        RichTextBox1.SelectionStart = savepoint
        RichTextBox1.Focus()
    End Sub
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub Form2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim mmg As MsgBoxResult

        ' This step and the prompt below share the same test, so the counter is lowered whether or
        ' not the user then saves.
        If Me.Text() <> " あった！  <<To Do Memo>>" And kousin = True Then
            F1.sanshouint -= 1
        End If

        If kousin = True AndAlso Me.Text() <> " あった！  <<To Do Memo>>" Then
            mmg = MsgBox("メモデータを更新しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ATta! 参照画面 更新確認")
            ' Yes saves with deldat as the old text. No closes the form and discards the edit;
            ' closing is never cancelled here.
            If mmg = MsgBoxResult.Yes Then
                F1.kousintxt = RichTextBox1.Text
                F1.deldat = deldat
                F1.uwagaki()
            End If
        End If
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        Dim cmp As String
        Dim cmp2 As String

        ' Both texts are brought to CRLF line ends before comparing: "a" CR LF "b" and "a" LF "b"
        ' both become "a" CR LF "b", so a change in line ends alone counts as no edit.
        cmp = Replace(Replace(deldat, Chr(13), ""), Chr(10), Chr(13) & Chr(10))
        cmp2 = Replace(Replace(RichTextBox1.Text, Chr(13), ""), Chr(10), Chr(13) & Chr(10))
        If Me.Text = " あった！  <<To Do Memo>>" And todoint = 0 And cmp <> cmp2 Then
            MsgBox("あった！  <<To Do Memo>> は、参照画面で編集しても更新は出来ません！", MsgBoxStyle.OkOnly, "ATta! To Do Memo 編集確認")
            RichTextBox1.Focus()
            todoint += 1
        End If

        ' Only the first differing edit raises the counter. Later edits, even ones that restore
        ' the saved text, leave kousin True until a save or close.
        If Me.Text <> " あった！  <<To Do Memo>>" And kousin = False And cmp <> cmp2 Then
            F1.sanshouint += 1
            ButtonKousin.Enabled = True
            kousin = True
        End If
    End Sub

    Private Sub MenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCopy.Click
        Clipboard.SetDataObject(RichTextBox1.SelectedText, True)
        RichTextBox1.Focus()
    End Sub

    Private Sub MenuItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemPaste.Click
        RichTextBox1.SelectedText = Clipboard.GetText()
        RichTextBox1.Focus()
    End Sub

    Private Sub MenuItemSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSelectAll.Click
        RichTextBox1.SelectAll()
    End Sub

    Private Sub MenuItemJikan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemJikan.Click
        ' Now is turned into a string through VB's implicit Date conversion, which follows the
        ' current culture.
        RichTextBox1.SelectedText = Now
    End Sub

    Private Sub RichTextBox1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        ' Process.Start hands the link text to the shell, which opens it with the default handler.
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        AppActivate(Me.Text)
        Timer1.Enabled = False
    End Sub

End Class
