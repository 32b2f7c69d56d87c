''' <summary>
''' Lets the user drag selected text out of RichTextBox1 and drop text or a .txt file into it, and
''' runs menu commands that act on Form1's current tab box or text box through F1. MouseEnter notes
''' whether Form1 was active. MouseMove records the selection under the pointer. MouseDown restores
''' and captures that selection and starts the drag, and DragDrop uses those records to reject drops
''' back inside the dragged range. Timer1 and the click counter tell a second press from a first, so
''' a double click never starts a drag.
''' </summary>
Public Class Form3

    Dim ss As Integer  '選択開始位置
    Dim sl As Integer '選択長さ
    Dim ddsw As Boolean 'ドラッグスイッチ
    Dim cfsw As Boolean '内部でのドロップなら「True」
    Dim ddst As String 'ドラッグデータ
    Dim dcsw As Boolean 'ダブルクリックスイッチ
    Dim cn As Integer  'クリックイベントカウンター

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RichTextBox1.AllowDrop = True
    End Sub

    Private Sub RichTextBox1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragEnter
        ' Or evaluates both tests; text and file lists are accepted as copies, and anything else
        ' shows the no-drop cursor.
        If e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub RichTextBox1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragDrop
        If e.Data.GetDataPresent(DataFormats.Text) Then
            ' The drop point becomes the insertion point. (Mono's RichTextBox does not move its caret
            ' during a drag.)
            RichTextBox1.Select(RichTextBox1.GetCharIndexFromPosition(RichTextBox1.PointToClient(New Point(e.X, e.Y))), 0)
            ' cfsw comes from MouseEnter: True means Form1 was active when the pointer came in, so
            ' the dragged-text check in the other branch is skipped.
            If cfsw = True Then
                ' The drop point must lie outside (ss, ss+sl]: with ss 10 and sl 4, points 11 to
                ' 14 are ignored, while 10 and 15 insert.
                If RichTextBox1.SelectionStart <= ss Or RichTextBox1.SelectionStart > ss + sl Then '空白部の判定
                    RichTextBox1.SelectedText = e.Data.GetData(DataFormats.Text)
                    ' After inserting, the window titled ATta! is activated and focus goes to the
                    ' first control of Form1's selected tab.
                    AppActivate("ATta!")
                    F1.TabControl1.SelectedTab.Controls(0).Focus()
                End If
            Else
                ' A drop whose text equals ddst, the selection captured at the last MouseDown, is
                ' ignored, so text dragged from this box is not pasted back into it.
                If ddst = e.Data.GetData(DataFormats.Text) Then Exit Sub
                If RichTextBox1.SelectionStart <= ss Or RichTextBox1.SelectionStart > ss + sl Then '空白部の判定
                    RichTextBox1.SelectedText = e.Data.GetData(DataFormats.Text)
                    AppActivate("ATta!")
                    F1.TabControl1.SelectedTab.Controls(0).Focus()
                End If
            End If
        ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim rch As RichTextBox
            ' Files always load into the first tab page's box, whose first control must be a
            ' RichTextBox; its text is saved to F1.kousintxt before any check.
            rch = F1.TabControl1.TabPages(0).Controls(0)
            F1.kousintxt = rch.Text
            Dim str() As String
            str = e.Data.GetData(DataFormats.FileDrop)
            Dim s As String
            ' Only the first of several dropped files is used.
            s = str(0)

            ' Only an exact .txt or .TXT ending passes; a name ending in .Txt is cleared and
            ' ignored.
            If Microsoft.VisualBasic.Right(s, 4) <> ".txt" And Microsoft.VisualBasic.Right(s, 4) <> ".TXT" Then
                s = ""
            End If

            If s <> "" Then
                If rch.Text <> "" Then

                    ' A non-empty box prompts first, and Yes calls F1.kousin before the file
                    ' overwrites the text.
                    If vbYes = MsgBox("【更新専用メモ】ページにメモがあります！" & vbCrLf & "読込む前に保存しますか？", _
                     MsgBoxStyle.YesNo, "ATta! テキストファイル読込み メモデータ更新") Then
                        F1.kousin()
                    End If
                End If
                ' A PlainText load replaces the whole content, and then the first tab is shown.
                rch.LoadFile(s, RichTextBoxStreamType.PlainText)
                F1.TabControl1.SelectedTab = F1.TabControl1.TabPages(0)

            End If
        End If
    End Sub

    Private Sub RichTextBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown
        ' cn counts presses until Timer1 ticks; any press after the first in that window sets dcsw
        ' and so counts as a double click.
        dcsw = False
        If Timer1.Enabled = False Then
            Timer1.Enabled = True
        End If
        If cn > 0 Then
            dcsw = True
        End If
        cn = cn + 1
        ' Mono's RichTextBox collapses the selection on a press before this runs. The range recorded
        ' in MouseMove is put back before the drag starts.
        If ddsw = True Then
            RichTextBox1.SelectionStart = ss
            RichTextBox1.SelectionLength = sl
        End If
        ' The ss, sl and ddst taken here are what DragDrop later compares the drop against.
        ss = RichTextBox1.SelectionStart
        sl = RichTextBox1.SelectionLength
        If RichTextBox1.SelectionLength > 0 Then
            ddst = RichTextBox1.SelectedText
        Else
            ddst = ""
        End If

        ' Only a single left press on a non-empty selection starts a drag; DoDragDrop returns when
        ' the drag ends.
        If dcsw = False Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If RichTextBox1.SelectionLength > 0 Then
                    RichTextBox1.DoDragDrop(RichTextBox1.SelectedText, DragDropEffects.All)
                End If
            End If
        End If
        If RichTextBox1.SelectionLength > 0 Then
            RichTextBox1.Cursor = Cursors.Arrow
        Else
            RichTextBox1.Cursor = Cursors.IBeam
        End If
        RichTextBox1.Refresh()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' One tick ends the double-click window: the counter resets and the timer stays off until
        ' the next press.
        cn = 0
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Over the selected text, ss and sl remember its range for MouseDown. Only there, where a drop
    ''' does nothing, does a press start a drag, so a plain click elsewhere copies nothing.
    ''' </summary>
    Private Sub RichTextBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseMove
        Dim i As Integer = RichTextBox1.GetCharIndexFromPosition(e.Location)
        ' The range test excludes the selection start and includes its end: a selection at 5 of
        ' length 3 shows the arrow for indices 6 to 8.
        If RichTextBox1.SelectionLength > 0 And i > RichTextBox1.SelectionStart And i <= RichTextBox1.SelectionStart + RichTextBox1.SelectionLength Then
            RichTextBox1.Cursor = Cursors.Arrow
            ddsw = True
            ss = RichTextBox1.SelectionStart
            sl = RichTextBox1.SelectionLength
        Else
            RichTextBox1.Cursor = Cursors.IBeam
            ddsw = False
        End If
    End Sub

    Private Sub RichTextBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseUp
        If RichTextBox1.SelectionLength > 0 Then
            RichTextBox1.Cursor = Cursors.Arrow
        Else
            RichTextBox1.Cursor = Cursors.IBeam
        End If
    End Sub

    Private Sub RichTextBox1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.MouseEnter
        Dim af As Form
        Dim snm As String
        ' cfsw is True only when the active form's Name is exactly Form1; no active form, as when
        ' another application has focus, gives False.
        af = ActiveForm
        If af Is Nothing Then
            cfsw = False
        Else
            snm = ActiveForm.Name
            If snm = "Form1" Then
                cfsw = True
            Else
                cfsw = False
            End If
        End If
    End Sub

    Private Sub RichTextBox1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        ' The link text is passed to the shell, which opens it with its default handler.
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub


    Private Sub MenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCopy.Click
        Dim rch As RichTextBox
        rch = F1.TabControl1.SelectedTab.Controls(0)
        ' A basho of 1 targets the selected tab's box; any other value targets F1.TextBox1.
        If F1.basho = 1 Then
            ' The True flag keeps the copied text on the clipboard after the application exits.
            Clipboard.SetDataObject(rch.SelectedText, True)
            rch.Focus()
        Else
            Clipboard.SetDataObject(F1.TextBox1.SelectedText, True)
            F1.TextBox1.Focus()
        End If
    End Sub

    Private Sub MenuItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemPaste.Click
        Dim rch As RichTextBox
        rch = F1.TabControl1.SelectedTab.Controls(0)
        If F1.basho = 1 Then
            rch.SelectedText = Clipboard.GetText()
            rch.Focus()
        Else
            F1.TextBox1.SelectedText = Clipboard.GetText()
            F1.TextBox1.Focus()
        End If
    End Sub

    Private Sub MenuItemSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSelectAll.Click
        Dim rch As RichTextBox
        rch = F1.TabControl1.SelectedTab.Controls(0)
        rch.SelectAll()
    End Sub

    Private Sub MenuItemJikan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemJikan.Click
        Dim rch As RichTextBox
        rch = F1.TabControl1.SelectedTab.Controls(0)
        ' Now is converted to text in the current culture's date and time format and replaces the
        ' selection at the caret of the selected tab's box.
        rch.SelectedText = Now()
    End Sub

    Private Sub MenuItemToDoMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemToDoMemo.Click
        F1.todo()
    End Sub

    Private Sub MenuItemHankaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemHankaku.Click
        Dim str As String
        str = RichTextBox1.Text
        Dim ret As String
        ' Unlike the other menu items, this rewrites RichTextBox1 on this form, replacing every
        ' occurrence of the given character code with a straight double quote across the whole
        ' text.
        ret = Replace(str, Chr(-32408), """")
        RichTextBox1.Text = ret
    End Sub
End Class
