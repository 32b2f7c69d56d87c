' Keeps a list of text memos in memory, newest first, saved to memodata.had with its count in
' intdata.had, and lets the user search, open, edit, overwrite, delete, print, export and merge
' them. Search results fill ListBox1. Each opened memo gets a tab whose editor is the RichTextBox
' taken from a new Form3, and f1memo keeps, at the tab's index, the text the memo had when opened.
' Storing either puts the edited text at the top as a new entry (kousin) or first removes the one
' entry containing the opened text (uwagaki, delmemo). Each change rewrites both files. Tab 0 is a
' write-only page whose f1memo slot stays empty, entries with a fixed To Do header open in a tab
' of their own, and closing walks the tabs and offers to store changed text before the program
' ends.
Option Explicit On

Public Class Form1
    ''' <summary>
    ''' Page settings handed to PrintDocument1 before each print and kept for the life of the form.
    ''' </summary>
    Dim PrintPageSettings As New System.Drawing.Printing.PageSettings
    ''' <summary>
    ''' Text still to print; PrintPage cuts off what fits on each page and keeps the rest here for
    ''' the next page.
    ''' </summary>
    Dim StringToPrint As String
    ''' <summary>
    ''' The same font is used for measuring and drawing printed text, so the amount measured to fit
    ''' on a page matches what is drawn.
    ''' </summary>
    Dim PrintFont As New System.Drawing.Font("ＭＳ ゴシック", 12)
    ''' <summary>
    ''' dat holds every stored memo, index 0 newest, kept in step with memodata.had. dat2 is shared
    ''' scratch space: depending on the caller it holds the current search result, a filter result
    ''' or a rebuilt array. The file paths are fixed from the directory current when the form is
    ''' built.
    ''' </summary>
    Public dat() As String, dat2() As String, cd As String = CurDir(), filename As String = cd + "\memodata.had"
    Public fileint As String = cd + "\intdata.had"
    ''' <summary>
    ''' n is the number of entries in dat and the count written to intdata.had; tm is the on/off
    ''' word shown for the topmost state.
    ''' </summary>
    Public n As Integer = 0, tm As String = "off"
    ''' <summary>
    ''' cn is the number of tabs and so the index the next tab gets; it moves with every tab added
    ''' or removed, so f1memo(i) stays paired with tab i.
    ''' </summary>
    Dim cn As Integer = 0
    ''' <summary>
    ''' kakunin records whether a tab's text differs from what it was opened with. f1memo(i) holds,
    ''' for tab i, the stored text it was opened from, or an empty string for tab 0, a cleared tab
    ''' or a new page.
    ''' </summary>
    Dim kakunin As Boolean = False, f1memo() As String
    ''' <summary>
    ''' kousinint picks overwrite (True) or add as new (False) in ButtonKousin_Click. kousintxt is
    ''' the text about to be stored, and deldat is the stored text that an overwrite or delete
    ''' removes by matching.
    ''' </summary>
    Public kousinint As Boolean = False, kousintxt As String, deldat As String
    Dim todoselect As Integer
    ''' <summary>
    ''' kensakutxt is the last search text that had hits, or "" after listing all. A search with no
    ''' hits lists again what it finds in the entries stored now.
    ''' </summary>
    Dim kensakutxt As String = ""
    ''' <summary>
    ''' basho tells Copy, Paste and tabclear where the user works: 1 for the tabs, 2 for the search
    ''' box. Start is where the next in-page search begins. When sanshouint is above zero, closing
    ''' asks before ending.
    ''' </summary>
    Public basho As Integer, Start As Integer = 0, sanshouint As Integer = 0
    ''' <summary>
    ''' Export and merge state: the .ahd and .ahi paths, the text and entry count being written, and
    ''' h with dat3 for the count and entries of a file being merged.
    ''' </summary>
    Dim dhfn As String, ihfn As String, dhdat As String, dhidat As Integer, h As Integer, dat3() As String
    ''' <summary>
    ''' okikaemoji stands in for double quotes inside stored text (see mojiokikae). ss, sl and ddsw
    ''' keep the search box selection seen during MouseMove, so MouseDown can restore it before
    ''' dragging.
    ''' </summary>
    Dim okikaemoji As String = "好　H a　 o", ddt As String, ss As Integer, sl As Integer, ddsw As Boolean

    Public Sub New()
        MyBase.New()
        '    この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Creates or repairs the data files, loads the stored entries into dat, builds tab 0 and may
    ''' open a .txt file named on the command line.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        F1 = Me
        cd = CurDir()
        Dim sw As Integer, i As Integer
        Dim fno As Integer = FreeFile()
        'memodata.hadがなければ生成し初期化ファイルを添付　二回目以降起動の為の措置
        If Dir("memodata.had") <> "memodata.had" Then
            MsgBox("画面の左上にある「検索ボックス」を「ダブルクリック」して下さい。メモ一覧が表示されます。" + vbCrLf + _
       "１件目に「簡単な説明」があるので【表示】ボタンを押して読んで下さい。", MsgBoxStyle.OKOnly, "ATta! 初回起動")
            ' n is still 0 here, so this gives dat one element for the help entry.
            ReDim Preserve dat(n)
            dat(n) = "「あった！」　簡単な説明" + vbCrLf + _
       "メモ用紙（この窓）にどんどん書いて【更新】ボタンを押して下さい。メモが登録されます。" + _
       "ドラッグドロップも受け付けます" + _
       "左上の検索ボックスにメモの一部をなんでも書いて、【検索】ボタンを押して下さい。" + _
       "絞込み検索やページ内検索もできます。" + _
       "空の状態で【検索】ボタンを押すと全件一覧表示します。" + _
       "閲覧中のメモを閉じるには【クリア】ボタン、続けてもういちど【クリア】を押すとそのタブを閉じます。" + _
       "要らなくなったメモデータは【削除】ボタンで削除して下さい。" + _
       "【戻る】ボタンはメモ編集のアンドゥです。" + vbCrLf + _
       "<<好Haoソフト！ＨＰ>>http://software.example/"
            n = n + 1
            ' Fixed file numbers 8 and 10 are used here instead of FreeFile; each file is closed
            ' before the next is opened.
            FileOpen(8, filename, OpenMode.Output)
            For i = 0 To UBound(dat)
                Write(8, dat(i))
            Next i
            FileClose(8)
            FileOpen(10, fileint, OpenMode.Output)
            Write(10, n)
            FileClose(10)
        End If
        If Dir(".\memodata.had") <> "" Then
            ' An existing but empty memodata.had is rebuilt the same way, so the load below has
            ' one entry to read.
            If FileLen(".\memodata.had") = 0 Then
                '初期化メモ作成ルーティン
                MsgBox("メモデータがありません！ 「あった！」を初期化します。", MsgBoxStyle.Exclamation, "ATta! 登録メモ０件")
                ReDim Preserve dat(n)
                dat(n) = "「あった！」　簡単な説明" + vbCrLf + _
       "メモ用紙（この窓）にどんどん書いて【更新】ボタンを押して下さい。メモが登録されます。" + _
       "ドラッグドロップも受け付けます" + _
       "左上の検索ボックスにメモの一部をなんでも書いて、【検索】ボタンを押して下さい。" + _
       "絞込み検索やページ内検索もできます。" + _
       "空の状態で【検索】ボタンを押すと全件一覧表示します。" + _
       "閲覧中のメモを閉じるには【クリア】ボタン、続けてもういちど【クリア】を押すとそのタブを閉じます。" + _
       "要らなくなったメモデータは【削除】ボタンで削除して下さい。" + _
       "【戻る】ボタンはメモ編集のアンドゥです。" + vbCrLf + _
       "<<好Haoソフト！ＨＰ>>http://software.example/"
                n = n + 1
                FileOpen(8, filename, OpenMode.Output)
                For i = 0 To UBound(dat)
                    Write(8, dat(i))
                Next i
                FileClose(8)
                FileOpen(10, fileint, OpenMode.Output)
                Write(10, n)
                FileClose(10)
            End If
        End If
        ' The count is read first because Input must be told how many quoted fields to read from
        ' memodata.had.
        FileOpen(fno + 1, fileint, OpenMode.Input)
        Input(fno + 1, n)
        FileClose(fno + 1)
        ' Decrement, ReDim, increment sizes dat to exactly n elements: a stored count of 3 gives
        ' dat(0) to dat(2) and leaves n at 3.
        n = n - 1
        ReDim Preserve dat(n)
        n = n + 1
        FileOpen(fno, filename, OpenMode.Input)
        For sw = 0 To n - 1
            Input(fno, dat(sw))
        Next sw
        FileClose(fno)
        ' Quotes turned into okikaemoji when writing are put back, so dat holds the text as typed.
        For sw = 0 To n - 1
            dat(sw) = mojimodosi(dat(sw))
        Next sw
        ButtonKensaku2.Visible = True
        ButtonMojidaishou.Visible = True
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
        StatusBarTopMost.Text = "最前面表示 " + tm
        TabControl1.Visible = True
        ' Tab 0 is the write-only page: its editor is the RichTextBox of a new Form3 child moved
        ' into the tab. Its f1memo slot is set empty, so updates from it add new entries.
        Dim fm As New Form3
        fm.MdiParent = Me
        fm.Show()
        Dim midT As New TabPage
        midT.Text = ""
        Me.TabControl1.TabPages.Add(midT)
        TabControl1.TabPages(cn).Controls.Add(fm.RichTextBox1)
        TabControl1.SelectedTab = TabControl1.TabPages(cn)
        cn = cn + 1
        ReDim Preserve f1memo(cn - 1)
        f1memo(cn - 1) = ""
        ' Timer2 fires once after loading has finished, to focus the editor and show the page
        ' count.
        Timer2.Enabled = True
        Dim commandline As String = Command()
        Dim rt As RichTextBox = CType(TabControl1.TabPages(0).Controls(0), RichTextBox)
        Dim ir As Integer = 0
        ' InStr from position 2 finds the closing quote of a quoted path, Left keeps up to it and
        ' Replace removes both quotes: "a.txt" in quotes gives a.txt. With no quote at all, ir is
        ' 0 and txt ends up empty.
        ir = InStr(2, commandline, Chr(34), CompareMethod.Binary)  '以降をカットする
        commandline = Strings.Left(commandline, ir)
        Dim txt As String = Replace(commandline, Chr(34), "") '"をカット
        ' Names ending in .txt or .TXT are loaded into tab 0; any other argument is dropped.
        If Strings.Right(txt, 4) = ".txt" Or Strings.Right(txt, 4) = ".TXT" Then

        Else
            txt = ""
        End If
        If txt <> "" Then
            rt.LoadFile(txt, RichTextBoxStreamType.PlainText)
            TabControl1.SelectedTab = TabControl1.TabPages(0)
        End If
    End Sub

    ''' <summary>
    ''' Shows the current date and time in the status bar on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        StatusBarJikan.Text = CStr(Now)
    End Sub

    ''' <summary>
    ''' Runs once: focuses the editor of the selected tab and shows the page count, which is the
    ''' length of f1memo.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        rt.Focus()
        StatusBarPages.Text = CStr(UBound(f1memo) + 1) + " ページ"
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' Stores the editor text of the selected tab. Tab 0 adds it as new and empties the page, the
    ''' To Do tab replaces the To Do entry, a tab with an original text may overwrite it, and any
    ''' other tab adds a new entry.
    ''' </summary>
    Private Sub ButtonKousin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKousin.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox), str As String
        kousintxt = rt.Text
        str = rt.Text
        If TabControl1.SelectedIndex = 0 Then
            Call kousin()
            rt.Text = ""
        Else
            ' An empty original or an empty tab title means there is nothing to overwrite, so the
            ' text is added as new.
            If f1memo(TabControl1.SelectedIndex) = "" Then
                kousinint = False
            Else
                kousinint = True
            End If
            If TabControl1.SelectedTab.Text = "" Then
                kousinint = False
            End If
            If TabControl1.SelectedIndex = 0 Then
                kousinint = False
            End If
            If TabControl1.SelectedTab.Text = "あった！ To Do Memo" Then
                Call todokousin()
                rt.Focus()
            ElseIf kousinint = False Then
                Call kousin()
                rt.Focus()
            Else
                ' The text the tab was opened with identifies the stored entry that uwagaki
                ' removes.
                deldat = f1memo(TabControl1.SelectedIndex)
                Call uwagaki()
                rt.Focus()
            End If
        End If
        ' The tab now treats the text just stored as its original, so the next update overwrites
        ' that version. It is kept without the padding kousin adds; Filter matches by containment,
        ' so it still finds the padded entry.
        f1memo(TabControl1.SelectedIndex) = kousintxt
        ' Tab 0 keeps an empty original, so updates from it go on adding new entries.
        f1memo(0) = ""
        ' Tab titles are refreshed from the new text.
        Call tabkousin()
        Me.AcceptButton = Nothing
    End Sub

    ''' <summary>
    ''' Puts kousintxt at dat(0), shifts older entries down one and rewrites both files. With n = 2
    ''' and dat = A, B, the result is the new text, A, B with n = 3.
    ''' </summary>
    Sub kousin()
        'メモを実際に更新するルーティン
        Dim l As Integer
        ' dat2 keeps the old array, because ReDim without Preserve gives dat a new array of n + 1
        ' elements.
        dat2 = dat
        ReDim dat(n)
        dat(0) = kousintxt + " 　   　 " 'デリミターの誤動作抑止の為スペースを足す
        For l = 1 To UBound(dat)
            dat(l) = dat2(l - 1)
        Next l
        n = n + 1
        Call kakikomi()
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
    End Sub

    ''' <summary>
    ''' Overwrites the stored entry matching deldat with kousintxt. It adds kousintxt as new instead
    ''' when the user answers No or when the match is not exactly one entry.
    ''' </summary>
    Sub uwagaki()
        Dim res As MsgBoxResult
        ' A text with no stored original (a cleared tab, or a saved empty memo) is added as a new entry.
        If deldat = "" Then
            kousin()
            Exit Sub
        End If
        res = MsgBox("既存のメモデータに上書きしますか" + vbCrLf + "【いいえ】で新規に別名保存します", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ATta! 上書き確認")
        If res = MsgBoxResult.Yes Then
            ' Filter with False keeps the entries that do not contain deldat. Exactly one removed
            ' entry means the original was found: with 5 entries, 4 must be left. If deldat also
            ' sits inside a longer entry, two go, and the text is added as new instead.
            dat2 = Filter(dat, deldat, False)
            If UBound(dat2) <> (UBound(dat) - 1) Then
                MsgBox("読み出し元のメモデータを特定できませんでした！" + vbCrLf + "「新規で更新」します。必要ならば元のデータは手動で削除して下さい。", MsgBoxStyle.Exclamation, "ATta! 上書き更新不可能")
                kousin()
                '新規で更新
            Else
                ' The reduced list is written first, then kousin adds the edited text at the top
                ' and writes again, so the overwritten memo moves to position 0.
                dat = dat2
                n = UBound(dat) + 1
                Call kakikomi()
                kousin()
            End If

        ElseIf res = MsgBoxResult.No Then
            kousin()
        End If
    End Sub

    ''' <summary>
    ''' Removes every entry containing the tab's original, puts the To Do header before the edited
    ''' text and stores it as the newest entry. Unlike uwagaki, it neither asks nor checks how many
    ''' entries were removed.
    ''' </summary>
    Sub todokousin() '<<To do Memo  >>をつけてmemo更新
        deldat = f1memo(TabControl1.SelectedIndex)
        kousintxt = " あった！  <<To Do Memo>>　 　　    　 　" + vbCrLf + kousintxt
        dat2 = Filter(dat, deldat, False)
        dat = dat2
        n = UBound(dat) + 1
        Call kakikomi()
        Call kousin()
    End Sub

    Sub sanshoutodokousin()
        dat2 = Filter(dat, deldat, False)
        dat = dat2
        n = UBound(dat) + 1
        Call kakikomi()
        Call kousin()
    End Sub

    ''' <summary>
    ''' Rewrites memodata.had from dat, with double quotes replaced, and intdata.had with n. The
    ''' callers here set n to the length of dat before calling.
    ''' </summary>
    Sub kakikomi()
        Dim sw As Integer
        ' The count file uses FreeFile + 1; the data file is closed before the count file is
        ' opened.
        Dim k As Integer = FreeFile()
        FileOpen(k, filename, OpenMode.Output)
        For sw = 0 To UBound(dat)
            Write(k, mojiokikae(dat(sw)))
        Next sw
        FileClose(k)
        FileOpen(k + 1, fileint, OpenMode.Output)
        Write(k + 1, n)
        FileClose(k + 1)
    End Sub

    ''' <summary>
    ''' Entering the tabs sets basho to 1 so Copy and Paste act on the editor; Timer4 updates the
    ''' in-page search button a moment later.
    ''' </summary>
    Private Sub TabControl1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Enter
        ButtonKensaku.Visible = False
        Me.AcceptButton = Nothing
        basho = 1
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' One-shot: enables in-page search only while the search box has text.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        If TextBox1.Text <> "" Then
            ButtonKensaku2.Enabled = True
        Else
            ButtonKensaku2.Enabled = False
        End If
        Timer4.Enabled = False
    End Sub

    Private Sub ListBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        Me.AcceptButton = ButtonSentaku
    End Sub

    ''' <summary>
    ''' Fills ListBox1 with the entries of dat that contain the search text, or with every entry
    ''' when the box is empty, then switches the window to list mode.
    ''' </summary>
    Private Sub ButtonKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKensaku.Click
        If TextBox1.Text = "" Then
            kensakutxt = ""
            dat2 = dat
            ListBox1.Items.Clear()
            ListBox1.Items.AddRange(dat)
            ListBox1.Visible = True
            ListBox1.SelectedIndex = 0
        Else
            dat2 = dat
            ' Filter with True keeps entries containing the text, compared as binary, so case and
            ' character width must match.
            dat2 = Filter(dat2, TextBox1.Text, True)
            If dat2.Length = 0 Then
                MsgBox("検索結果はありません！ひとつ前の検索結果に戻ります。", MsgBoxStyle.OKOnly, "ATta! 検索結果なし")
                If kensakutxt <> "" Then dat2 = Filter(dat, kensakutxt, True)
                ' After listing all, or when that text finds nothing now, every entry is listed.
                If dat2.Length = 0 Then dat2 = dat
            Else
                ' A search with hits becomes the fallback for the next search that finds nothing.
                kensakutxt = TextBox1.Text
            End If
            ListBox1.Items.Clear()
            ListBox1.Items.AddRange(dat2)
            ListBox1.Visible = True
            ListBox1.SelectedIndex = 0
        End If
        ListBox1.Focus()
        ' The count shown is the number of listed entries, UBound + 1.
        StatusBarKensuu.Text = "検索結果" + " " + CStr(UBound(dat2) + 1) + " " + "件"
        ButtonSiborikomi.Enabled = True
        ButtonSentaku.Enabled = True
        Me.AcceptButton = ButtonSentaku
        ' List mode: the tabs and editing buttons are hidden, and the select, narrow and
        ' open-in-window buttons are shown.
        TabControl1.Visible = False
        ButtonKousin.Visible = False
        ButtonKensaku.Visible = True
        ButtonKensaku.Enabled = True
        ButtonKensaku2.Visible = False
        ButtonSiborikomi.Visible = True
        ButtonSiborikomi.Enabled = True
        ButtonSentaku.Visible = True
        ButtonSentaku.Enabled = True
        ButtonSanshou.Visible = True
        ButtonDelete.Visible = False
        ButtonUndo.Visible = False
        ButtonPrint.Enabled = False
        ButtonMojidaishou.Visible = False
    End Sub

    ''' <summary>
    ''' Lists every entry and switches to list mode, as an empty search does; it is reached by
    ''' double-clicking the empty search box.
    ''' </summary>
    Sub itiran()
        kensakutxt = ""
        dat2 = dat
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(dat)
        ListBox1.Visible = True
        ListBox1.SelectedIndex = 0
        ListBox1.Focus()
        StatusBarKensuu.Text = "検索結果" + " " + CStr(UBound(dat2) + 1) + " " + "件"
        ButtonSiborikomi.Enabled = True
        ButtonSentaku.Enabled = True
        Me.AcceptButton = ButtonSentaku
        TabControl1.Visible = False
        ButtonKousin.Visible = False
        ButtonKensaku.Visible = True
        ButtonKensaku.Enabled = True
        ButtonKensaku2.Visible = False
        ButtonSiborikomi.Visible = True
        ButtonSiborikomi.Enabled = True
        ButtonSentaku.Visible = True
        ButtonSentaku.Enabled = True
        ButtonSanshou.Visible = True
        ButtonDelete.Visible = False
        ButtonUndo.Visible = False
        ButtonPrint.Enabled = False
        ButtonMojidaishou.Visible = False
    End Sub

    ''' <summary>
    ''' Narrows the current list dat2 by the search text. arr is Static and holds the list from
    ''' before this press, so a narrowing with no hits restores it.
    ''' </summary>
    Private Sub ButtonSiborikomi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSiborikomi.Click
        Static arr() As String
        If TextBox1.Text = "" Then
            TextBox1.Focus()
            MsgBox("検索文字を入力してから【絞込み】ボタンを押して下さい！", MsgBoxStyle.OKOnly, "ATta! 絞込み不可能")
        Else
            arr = dat2
            dat2 = Filter(dat2, TextBox1.Text, True)
            If dat2.Length = 0 Then
                MsgBox("検索結果はありません！ひとつ前の検索結果に戻ります。", MsgBoxStyle.OKOnly, "ATta! 検索結果なし")
                dat2 = arr
            Else
                arr = dat2
            End If
            ListBox1.Items.Clear()
            ListBox1.Items.AddRange(dat2)
            ListBox1.Visible = True
            ListBox1.Focus()
            ButtonKensaku.Visible = True
            ButtonKensaku2.Visible = False
            ListBox1.SelectedIndex = 0
            StatusBarKensuu.Text = "検索結果" + " " + CStr(UBound(dat2) + 1) + " " + "件"
        End If
    End Sub

    ''' <summary>
    ''' With the delete list shown, the selected entry is previewed; otherwise the selection opens
    ''' in tabs.
    ''' </summary>
    Private Sub ButtonSentaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSentaku.Click
        If ListBox2.Visible = True Then
            delhyouji()
        Else
            memohyouji()
        End If


    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        memohyouji()
    End Sub

    Sub memohyouji()
        For i As Integer = 0 To ListBox1.SelectedItems.Count - 1
            ' The header is looked for anywhere in the text, here without its leading space.
            If InStr(CStr(ListBox1.SelectedItems(i)), "あった！  <<To Do Memo>>　 　　    　 　") <> 0 Then
                todo()
                Continue For
            End If
            TabControl1.Visible = True
            Dim memo As String = CStr(ListBox1.SelectedItems(i))
            Dim fm As New Form3
            fm.MdiParent = Me
            fm.Show()
            fm.RichTextBox1.Text = memo
            Dim tabh As String = Mid(ListBox1.SelectedItems(i), 1, 10)
            Dim midT As New TabPage
            midT.Text = tabh
            Me.TabControl1.TabPages.Add(midT)
            ' cn is the index the new tab receives, because Add appends at the end; f1memo grows
            ' to match and cn moves on.
            TabControl1.TabPages(cn).Controls.Add(fm.RichTextBox1)
            TabControl1.SelectedTab = TabControl1.TabPages(cn)
            ReDim Preserve f1memo(cn)
            f1memo(cn) = memo
            cn = cn + 1
        Next i
        ListBox1.Visible = False
        ButtonSentaku.Visible = False
        ButtonSiborikomi.Enabled = False
        ButtonKensaku.Visible = False
        ButtonKensaku2.Visible = True
        ButtonKensaku2.Enabled = False
        ButtonPrint.Enabled = True
        ButtonSanshou.Visible = False
        ButtonDelete.Visible = True
        ButtonUndo.Visible = True
        ButtonKousin.Visible = True
        ButtonKousin.Enabled = True
        If ButtonDelete.Visible = True Then
            ButtonKousin.Enabled = True
        End If
        ButtonDelete.Enabled = True
        TabControl1.SelectedTab.Controls(0).Focus()
        Me.AcceptButton = Nothing
        ' In-page search starts again at the top of the newly shown memo.
        Start = 0
        ButtonPrint.Enabled = True
        ButtonMojidaishou.Visible = True
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
        StatusBarPages.Text = CStr(UBound(f1memo) + 1) + " ページ"
    End Sub

    ''' <summary>
    ''' Finds the next occurrence of the search text in the selected editor and wraps to the top
    ''' when none is left. Start moves past each match: in "abcab", searching "ab" finds 0, then 3,
    ''' then wraps to 0.
    ''' </summary>
    Private Sub ButtonKensaku2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKensaku2.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        Dim strr As String = TextBox1.Text
        Start = rt.Find(strr, Start, RichTextBoxFinds.None)
        If Start = -1 Then
            Start = 0
            Start = rt.Find(strr, Start, RichTextBoxFinds.None)
        End If
        ' Mono's Find returns the position without selecting the text.
        If Start <> -1 Then rt.Select(Start, strr.Length)
        rt.Focus()
        ' With no match anywhere, Start goes back to 0.
        If Start = -1 Then Start = 0 Else Start = Start + strr.Length()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' A different tab starts its in-page search from the top.
        Start = 0
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text = "" Then
            ButtonKensaku2.Enabled = False
        Else
            ButtonKensaku2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the To Do memo. When a tab titled for it exists, that tab is selected. Otherwise the
    ''' newest entry containing the header, or the header alone, opens in a new tab with the header
    ''' removed from the editor text.
    ''' </summary>
    Sub todo()
        TabControl1.Visible = True
        ListBox1.Visible = False
        ButtonSentaku.Visible = False
        ButtonSiborikomi.Visible = False
        ButtonKensaku.Visible = False
        ButtonKensaku.Enabled = True
        ButtonKensaku2.Visible = True
        ButtonPrint.Enabled = True
        ButtonSanshou.Visible = False
        ButtonDelete.Visible = True
        ButtonKousin.Visible = True
        ListBox2.Visible = False
        Button1.Visible = False
        ButtonCancel.Visible = False
        ButtonKousin.Enabled = True
        ButtonClear.Enabled = True
        ButtonCopy.Enabled = True
        ButtonPaste.Enabled = True
        ButtonUndo.Visible = True
        ButtonEnd.Visible = True
        TextBox1.Enabled = True
        TabControl1.SelectedTab.Controls(0).Focus()
        Me.AcceptButton = Nothing
        Dim sw As Integer, memostr2 As String
        Dim blnstr As Boolean = False
        ' Scans the tabs for the To Do title; with several, the last one wins.
        For sw = 0 To TabControl1.TabCount - 1
            If TabControl1.TabPages(sw).Text = "あった！ To Do Memo" Then
                blnstr = True
                todoselect = sw
            End If
        Next sw
        If blnstr = False Then
            todoselect = cn
        End If
        If blnstr = False Then
            ' The header plus line break is the search key, and dat2(0) is the newest match
            ' because dat is newest first.
            dat2 = Filter(dat, " あった！  <<To Do Memo>>　 　　    　 　" + vbCrLf, True)
            If UBound(dat2) + 1 = 0 Then
                Dim str() As String = {" あった！  <<To Do Memo>>　 　　    　 　" + vbCrLf}
                dat2 = str
            End If
            memostr2 = dat2(0)
            Dim memostr As String = Replace(dat2(0), " あった！  <<To Do Memo>>　 　　    　 　" + vbCrLf, "")
            TabControl1.Visible = True
            Dim fm As New Form3
            fm.MdiParent = Me
            fm.Show()
            fm.RichTextBox1.Text = memostr
            Dim midT As New TabPage
            midT.Text = "あった！ To Do Memo"
            Me.TabControl1.TabPages.Add(midT)
            TabControl1.TabPages(cn).Controls.Add(fm.RichTextBox1)
            TabControl1.SelectedTab = TabControl1.TabPages(cn)
            ReDim Preserve f1memo(cn)
            f1memo(cn) = memostr2
            cn = cn + 1
            ListBox1.Visible = False
            ButtonPrint.Enabled = True
            ButtonSanshou.Visible = False
            ButtonDelete.Visible = True
            ButtonUndo.Visible = True
            ButtonMojidaishou.Visible = True
        End If
        Timer3.Enabled = True
        Start = 0
        StatusBarPages.Text = CStr(UBound(f1memo) + 1) + " ページ"
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        TabControl1.SelectedTab = TabControl1.TabPages(todoselect)
        Timer3.Enabled = False
    End Sub

    Private Sub LabelDalnolin_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelDalnolin.DoubleClick
        todo()
    End Sub

    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Call tabkousin()
    End Sub

    ''' <summary>
    ''' Retitles every tab except the To Do tab with the first 10 characters of its current text,
    ''' and tab 0 keeps an empty title. An emptied tab thus gets an empty title, which
    ''' ButtonKousin_Click reads as nothing to overwrite.
    ''' </summary>
    Sub tabkousin()
        ' This n is a local loop index that hides the field n, so the entry count is not changed
        ' here.
        Dim n As Integer, rtc As RichTextBox, str As String
        For n = 0 To TabControl1.TabCount - 1
            If TabControl1.TabPages(n).Text <> "あった！ To Do Memo" Then
                rtc = CType(TabControl1.TabPages(n).Controls(0), RichTextBox)
                str = Mid(rtc.Text, 1, 10)
                TabControl1.TabPages(n).Text = str
            End If
        Next n
        TabControl1.TabPages(0).Text = ""
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)

        rt.Focus()
    End Sub

    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        Call tabclear()
    End Sub

    ''' <summary>
    ''' Clear acts by context. In the search box it empties the box, and in list mode it returns to
    ''' the tabs. On a tab with text it may store changes and then empties the tab. On an empty tab
    ''' other than 0 it closes the tab.
    ''' </summary>
    Sub tabclear()
        Dim rt As RichTextBox
        Dim cd As Integer
        Dim cd2 As String
        If basho = 2 And ListBox1.Visible = False Then
            TextBox1.Text = ""
            TextBox1.Focus()
        Else
            If ListBox1.Visible = True Then
                TabControl1.Visible = True
                ListBox1.Visible = False
                ButtonSentaku.Visible = False
                ButtonSiborikomi.Enabled = False
                ButtonKensaku.Visible = False
                ButtonKensaku2.Visible = True
                ButtonPrint.Enabled = True
                ButtonSanshou.Visible = False
                ButtonDelete.Visible = True
                ButtonUndo.Visible = True
                ButtonKousin.Visible = True
                ButtonKousin.Enabled = True
                If ButtonDelete.Visible = True Then
                    ButtonKousin.Enabled = True
                End If
                ButtonDelete.Enabled = True
                TabControl1.SelectedTab.Controls(0).Focus()
                Me.AcceptButton = Nothing
            Else
                rt = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
                If rt.Text = "" And TabControl1.SelectedIndex > 0 Then
                    delpage()
                Else
                    cd = TabControl1.SelectedIndex()
                    Dim str As String = f1memo(cd), kousintxt2 As String
                    ' Line breaks on both sides become CRLF before comparing, because the editor
                    ' may hold bare LF: both a CR LF b and a LF b become a CRLF b.
                    cd2 = Replace(Replace(str, Chr(13), ""), Chr(10), vbCrLf)
                    kousintxt2 = Replace(Replace(rt.Text, Chr(13), ""), Chr(10), vbCrLf)
                    If kousintxt2 <> cd2 Then
                        kakunin = True
                    Else
                        kakunin = False
                    End If
                    ' Tab 0 has no original, so any text there is offered as a new entry, and the
                    ' page is emptied whatever the answer.
                    If TabControl1.SelectedIndex = 0 And rt.Text <> "" Then
                        Select Case MsgBox("メモデータを更新しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "ATta! クリア 更新確認")
                            Case MsgBoxResult.Yes
                                kousintxt = rt.Text
                                kousin()
                            Case MsgBoxResult.No
                        End Select
                        kakunin = False
                    ElseIf TabControl1.SelectedIndex = 0 And rt.Text = "" Then
                        kakunin = False
                    End If
                    If TabControl1.SelectedTab.Text = "あった！ To Do Memo" Then
                        kousintxt = rt.Text
                        todoclear()
                    Else
                        ' Yes overwrites the original through uwagaki. Both answers empty the tab,
                        ' its original and its title, leaving the tab open for the next Clear to
                        ' close.
                        If kakunin = True Then
                            Select Case MsgBox("メモデータを更新しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "ATta! クリア 更新確認")
                                Case MsgBoxResult.Yes
                                    kousintxt = rt.Text
                                    deldat = str
                                    uwagaki()
                                    rt.Text = ""
                                    f1memo(cd) = ""
                                    rt.Focus()
                                    TabControl1.SelectedTab.Text = ""
                                Case MsgBoxResult.No
                                    rt.Text = ""
                                    f1memo(cd) = ""
                                    rt.Focus()
                                    TabControl1.SelectedTab.Text = ""
                            End Select
                        Else
                            rt.Text = ""
                            f1memo(cd) = ""
                            rt.Focus()
                            TabControl1.SelectedTab.Text = ""
                        End If
                    End If
                End If
            End If
            TextBox1.Text = ""
        End If
        ButtonMojidaishou.Visible = True
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
        StatusBarPages.Text = CStr(UBound(f1memo) + 1) + " ページ"
    End Sub

    Sub todoclear()
        Dim cd As Integer, rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        Dim cd2 As String = f1memo(TabControl1.SelectedIndex)
        Dim kousintxt2 As String = Replace(Replace(rt.Text, Chr(13), ""), Chr(10), vbCrLf)
        Dim kousintxt3 As String = " あった！  <<To Do Memo>>　 　　    　 　" + vbCrLf + kousintxt2
        Dim cd3 As String = Replace(Replace(cd2, Chr(13), ""), Chr(10), vbCrLf)
        cd = TabControl1.SelectedIndex()
        If cd3 <> kousintxt3 Then
            kakunin = True
        Else
            kakunin = False
        End If
        If kakunin = True Then
            Select Case MsgBox("メモデータを更新しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "ATta! クリア 更新確認")
                Case MsgBoxResult.Yes
                    Call todokousin()
                    rt.Text = ""
                Case MsgBoxResult.No
                    rt.Text = ""
            End Select
        Else
            rt.Text = ""
        End If
        ' With the original and text both empty, the next Clear closes this tab through delpage.
        f1memo(cd) = ""
        rt.Focus()
        TabControl1.SelectedTab.Text = ""
    End Sub

    ''' <summary>
    ''' Closes the selected tab and drops its f1memo slot, keeping the rest in order: with f1memo of
    ''' A, B, C and tab 1 selected, it becomes A, C. Callers use it on tabs above 0, since tab 0 has
    ''' no tab before it to select.
    ''' </summary>
    Sub delpage()
        Dim st As Integer = TabControl1.SelectedIndex, i As Integer
        '削除したページ配列を方向も変えず詰めた新しい配列に移す
        ReDim dat2(UBound(f1memo) - 1)
        For i = 0 To st - 1
            dat2(i) = f1memo(i)
        Next i
        For i = st + 1 To UBound(f1memo)
            dat2(i - 1) = f1memo(i)
        Next i
        f1memo = dat2 'dat2の内容をf1memoに返す
        ' The tab before it is selected first. (Mono's TabControl fails to remove the selected last
        ' tab while the focus is inside it, and leaves the next tab unshown after a middle one.)
        TabControl1.SelectedIndex = st - 1
        TabControl1.TabPages.Remove(TabControl1.TabPages(st))
        cn = cn - 1
    End Sub

    ''' <summary>
    ''' Deletion is refused while one entry is left. Tab 0 opens the delete list when empty and
    ''' refuses while it holds unsaved text. A memo holding only the padding kousin adds is deleted
    ''' through the list, since entries stored by kousin end with that padding and Filter could not
    ''' single it out. Otherwise Yes deletes this memo and No opens the list.
    ''' </summary>
    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox), kousintxt2 As String
        Dim kousintxt3 As String = " 　   　 "
        kousintxt3 = Replace(Replace(kousintxt3, Chr(13), ""), Chr(10), vbCrLf)
        kousintxt2 = Replace(Replace(rt.Text, Chr(13), ""), Chr(10), vbCrLf)
        If n = 1 Then
            MsgBox("メモデータがさいごの一件です！「あった！」はメモデータ件数がゼロになると正常に動作できません。" + vbCrLf + "別のメモを登録してから削除して下さい。", MsgBoxStyle.Exclamation, "ATta! メモデータ削除 不可能")
            rt.Focus()
        ElseIf TabControl1.SelectedIndex = 0 Then
            If rt.Text = "" Then
                Call delitiran()
            Else
                MsgBox("このデータはまだ保存されていません！" + vbCrLf + "【クリア】ボタンを押して下さい！", MsgBoxStyle.Exclamation, "ATta! 未更新のメモ削除")
                rt.Focus()
            End If
        ElseIf kousintxt2 = kousintxt3 Then
            MsgBox("空白のメモを【削除】する場合は、メモの一覧から削除するメモデータを選択して【削除する】ボタンを押して下さい！", MsgBoxStyle.OKOnly, "ATta! 空白のメモの削除")
            Call delitiran()
            Call delpage()
        Else
            Dim res As MsgBoxResult
            res = MsgBox("【はい】メモデータを削除します！" + vbCrLf + "【いいえ】メモデータの一覧から削除するデータを選択します。", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "ATta! メモデータ削除")
            If res = MsgBoxResult.Yes Then
                Call delmemo()
            ElseIf res = MsgBoxResult.No Then
                Call delitiran()
            ElseIf res = MsgBoxResult.Cancel Then
                rt.Focus()
            End If
        End If
        StatusBarPages.Text = CStr(UBound(f1memo) + 1) + " ページ"
    End Sub

    ''' <summary>
    ''' Removes the one entry containing the tab's original text, rewrites both files and closes the
    ''' tab. If Filter would remove zero or more than one entry, dat is left as it was, the delete
    ''' list opens and the tab is closed.
    ''' </summary>
    Sub delmemo()
        Dim sw As Integer, q As Integer
        Dim j As Integer
        Dim k As Integer
        deldat = f1memo(TabControl1.SelectedIndex)
        dat2 = Filter(dat, deldat, False) 'メモ検索　ここでは配列をもってくる
        If UBound(dat2) <> (UBound(dat) - 1) Then
            MsgBox("この操作で１度に２件以上のメモデータが削除されるか又はすでに削除済みのデータです！" + vbCrLf + "安全の為メモデータの一覧から削除するデータを直接選択して下さい。", MsgBoxStyle.OKOnly, "ATta! メモデータ 削除")
            Call delitiran()
            Call delpage()
        Else
            dat = dat2
            n = UBound(dat) + 1
            k = FreeFile()
            FileOpen(k, filename, OpenMode.Output)
            For sw = 0 To UBound(dat)
                Write(k, mojiokikae(dat(sw)))
            Next sw
            FileClose(k)
            FileOpen(k + 1, fileint, OpenMode.Output)
            Write(k + 1, n)
            FileClose(k + 1)
            'delpage相当
            q = TabControl1.SelectedIndex
            ReDim dat2(UBound(f1memo) - 1)
            For j = 0 To q - 1
                dat2(j) = f1memo(j)
            Next j
            For j = q + 1 To UBound(f1memo)
                dat2(j - 1) = f1memo(j)
            Next j
            f1memo = dat2
            TabControl1.SelectedIndex = q - 1
            TabControl1.TabPages.Remove(TabControl1.TabPages(q))
            cn = cn - 1
        End If
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
    End Sub

    ''' <summary>
    ''' ListBox2 lists dat in stored order, so its indexes equal dat indexes, which Button1_Click
    ''' and delhyouji rely on. Most other controls stay disabled until the delete or a cancel.
    ''' </summary>
    Sub delitiran()
        '一覧表示ルーティン　datをdat2に移してListBox2に表示
        dat2 = dat
        ListBox2.Items.Clear()
        ListBox2.Items.AddRange(dat)
        TabControl1.Visible = False
        ListBox2.Visible = True
        ListBox2.SelectedIndex = 0
        ListBox2.Focus()
        ButtonDelete.Visible = False
        Button1.Visible = True
        ButtonCancel.Visible = True
        ButtonSentaku.Visible = True
        ButtonSentaku.Enabled = True
        ButtonSiborikomi.Visible = True
        ButtonKousin.Enabled = False
        ButtonKensaku.Enabled = False
        ButtonKensaku2.Visible = False
        ButtonSiborikomi.Enabled = False
        ButtonClear.Enabled = False
        ButtonCopy.Enabled = False
        ButtonPaste.Enabled = False
        ButtonUndo.Visible = False
        ButtonEnd.Visible = False
        ButtonPrint.Enabled = False
        ButtonMojidaishou.Visible = False
        TextBox1.Enabled = False
    End Sub

    ''' <summary>
    ''' Deletes the entry selected in ListBox2. Entries after it shift down one, the first n - 1 are
    ''' copied into hkn, and dat is trimmed to that length. With A, B, C and B selected, the shift
    ''' gives A, C, C, then A, C with n = 2.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox), sw As Integer
        Dim sw2 As Integer
        Dim hkn() As String
        ' hkn starts with n + 1 slots; the ReDim Preserve of dat below trims the extra one.
        ReDim Preserve hkn(n)
        n = 0
        sw2 = ListBox2.SelectedIndex
        For sw = sw2 + 1 To UBound(dat)
            dat(sw2) = dat(sw2 + 1)
            sw2 = sw2 + 1
        Next sw
        For sw = 0 To UBound(dat) - 1
            hkn(n) = dat(n)
            n = n + 1
        Next sw
        dat = hkn
        n = n - 1
        ReDim Preserve dat(n)
        n = n + 1
        ' Both files are rewritten in the same way as kakikomi does.
        Dim k As Integer = FreeFile()
        FileOpen(k, filename, OpenMode.Output)
        For sw = 0 To UBound(dat)
            Write(k, mojiokikae(dat(sw)))
        Next sw
        FileClose(k)
        FileOpen(k + 1, fileint, OpenMode.Output)
        Write(k + 1, n)
        FileClose(k + 1)
        ' Leaves delete mode and restores the tab view, as cancel does.
        dat2 = dat
        TextBox1.Text = ""
        RichTextBox1.Text = ""
        RichTextBox1.Visible = False
        ButtonDelete.Visible = True
        Button1.Visible = False
        ButtonCancel.Visible = False
        ButtonSentaku.Visible = False
        ButtonSentaku.Enabled = True
        ButtonKousin.Enabled = True
        ButtonKensaku.Enabled = True
        ButtonKensaku2.Visible = True
        ButtonSiborikomi.Enabled = True
        ButtonSiborikomi.Visible = False
        ButtonClear.Enabled = True
        ButtonCopy.Enabled = True
        ButtonPaste.Enabled = True
        ButtonUndo.Visible = True
        ButtonEnd.Visible = True
        ButtonPrint.Enabled = True
        ButtonDelItiran.Visible = False
        ButtonMojidaishou.Visible = True
        TextBox1.Enabled = True
        ListBox2.Items.Clear()
        ListBox2.Visible = False
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
        TabControl1.Visible = True
        rt.Focus()
    End Sub

    ''' <summary>
    ''' Previews the selected entry in the form's own RichTextBox1 in place of the list;
    ''' ButtonDelItiran goes back to the list.
    ''' </summary>
    Sub delhyouji()
        ListBox2.Visible = False
        RichTextBox1.Visible = True
        RichTextBox1.Text = dat(ListBox2.SelectedIndex)
        ButtonCancel.Focus()
        ButtonSentaku.Visible = False
        ButtonDelItiran.Visible = True
    End Sub

    Private Sub ButtonDelItiran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelItiran.Click
        RichTextBox1.Visible = False
        ListBox2.Visible = True
        ButtonCancel.Focus()
        ButtonDelItiran.Visible = False
        ButtonSentaku.Visible = True
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Call cancel()
    End Sub

    ''' <summary>
    ''' Leaves delete mode without changes: it empties the preview and ListBox2 and restores the
    ''' editing controls and the tabs.
    ''' </summary>
    Sub cancel()
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        TextBox1.Text = ""
        RichTextBox1.Text = ""
        RichTextBox1.Visible = False
        ButtonDelete.Visible = True
        Button1.Visible = False
        ButtonCancel.Visible = False
        ButtonSentaku.Visible = False
        ButtonSentaku.Enabled = True
        ButtonKousin.Enabled = True
        ButtonKensaku.Enabled = True
        ButtonKensaku2.Visible = True
        ButtonSiborikomi.Enabled = True
        ButtonSiborikomi.Visible = False
        ButtonClear.Enabled = True
        ButtonCopy.Enabled = True
        ButtonPaste.Enabled = True
        ButtonUndo.Visible = True
        ButtonEnd.Visible = True
        ButtonPrint.Enabled = True
        ButtonDelItiran.Visible = False
        ButtonMojidaishou.Visible = True
        TextBox1.Enabled = True
        ListBox2.Items.Clear()
        ListBox2.Visible = False
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
        TabControl1.Visible = True
        rt.Focus()
    End Sub

    Private Sub ButtonSanshou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSanshou.Click
        Call sanshou()
    End Sub

    ''' <summary>
    ''' Opens each selected entry in its own Form2 window instead of a tab, titled with its first 21
    ''' characters once line breaks are removed. The To Do header is stripped, the shown text also
    ''' goes into the window's deldat, and the window's update button starts disabled.
    ''' </summary>
    Sub sanshou()
        Dim memo As String, title As String, fm As Form2, i As Integer
        Dim dm As String
        For i = 0 To ListBox1.SelectedItems.Count - 1
            fm = New Form2
            fm.Show()
            dm = CStr(ListBox1.SelectedItems(i))
            title = Mid(Replace(Replace(dm, vbLf, ""), vbCr, ""), 1, 21)
            ' Compares the leading 32 characters with the header.
            If Mid(dm, 1, 32) = " あった！  <<To Do Memo>>　 　　    　 　" Then
                memo = Replace(dm, " あった！  <<To Do Memo>>　 　　    　 　" + vbCrLf, "")
                dm = memo
            End If
            fm.RichTextBox1.Text = dm
            fm.deldat = dm
            fm.RichTextBox1.Focus()
            fm.Text = title
            fm.kousin = False
            fm.todoint = 0
            fm.ButtonKousin.Enabled = False
        Next i
        TextBox1.Text = ""
        TabControl1.Visible = True
        ListBox1.Visible = False
        ButtonSentaku.Visible = False
        ButtonSiborikomi.Enabled = False
        ButtonKensaku.Visible = False
        ButtonKensaku2.Visible = True
        ButtonPrint.Enabled = True
        ButtonSanshou.Visible = False
        ButtonDelete.Visible = True
        ButtonUndo.Visible = True
        ButtonKousin.Visible = True
        ButtonDelete.Enabled = True
        ButtonMojidaishou.Visible = True
        TabControl1.SelectedTab.Controls(0).Focus()
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
    End Sub

    ''' <summary>
    ''' Focusing the update button hides the search button and makes Enter press update.
    ''' </summary>
    Private Sub ButtonKousin_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKousin.Enter
        ButtonKensaku.Visible = False
        Me.AcceptButton = ButtonKousin
    End Sub

    ''' <summary>
    ''' basho chooses the source: 1 copies the editor selection, 2 the search box selection.
    ''' </summary>
    Private Sub ButtonCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopy.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        If basho = 1 Then
            Clipboard.SetDataObject(rt.SelectedText, True)
            rt.Focus()
        Else
            Clipboard.SetDataObject(TextBox1.SelectedText, True)
            TextBox1.Focus()
        End If
    End Sub

    Private Sub ButtonPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPaste.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        If basho = 1 Then
            ' An empty clipboard leaves the editor selection untouched.
            If Clipboard.GetText() <> "" Then
                rt.SelectedText = Clipboard.GetText()
            End If
            rt.Focus()
        Else
            TextBox1.SelectedText = Clipboard.GetText()
            TextBox1.Focus()
        End If
    End Sub

    Private Sub ButtonUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUndo.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        rt.Undo()
        rt.Focus()
    End Sub

    ''' <summary>
    ''' Prints the selected tab. The To Do tab is printed with a header line, other tabs print the
    ''' selection when there is one and the whole text otherwise. Errors from printing are shown in
    ''' a message box.
    ''' </summary>
    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        If rt.Text = "" Then
            MsgBox("印刷するメモデータがありません！" + vbCrLf + "印刷を中止します。", MsgBoxStyle.OKOnly, "ATta! 印刷 メモデータなし")
            rt.Focus()
            Exit Sub
        End If
        Try
            PrintDocument1.DefaultPageSettings = PrintPageSettings
            If TabControl1.SelectedTab.Text = "あった！ To Do Memo" Then
                StringToPrint = " ---あった！---<<To Do Memo>>----------" + vbCrLf + rt.Text
            Else
                If rt.SelectedText = "" Then
                    StringToPrint = rt.Text
                Else
                    StringToPrint = rt.SelectedText
                End If
            End If
            ' Print raises PrintPage once per page until HasMorePages is False.
            PrintDocument1.Print()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        rt.Focus()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
    ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
    Handles PrintDocument1.PrintPage

        ' Under Mono, text measured in Display units comes out shorter than it is drawn, and lines
        ' are lost between pages. Points scaled to 1/100 inch give the same page in both.
        e.Graphics.PageUnit = GraphicsUnit.Point
        ' Scaling points by 0.72 makes one unit 1/100 inch, the unit of MarginBounds: a margin
        ' width of 650 becomes 468 points, which is 6.5 inches.
        e.Graphics.ScaleTransform(0.72F, 0.72F)
        '印字する文字列を描画する領域 
        Dim rectBounds As New RectangleF(e.MarginBounds.Left, _
                                         e.MarginBounds.Top, _
                                         e.MarginBounds.Width, _
                                         e.MarginBounds.Height)

        'StringFormatオブジェクトを生成し,印刷文字列を
        '一行ごとに行う 
        'その為には,Trimmingプロパティを使用する 
        Dim strFormat As New System.Drawing.StringFormat()
        ' Word trimming makes the measured character count end at a word.
        strFormat.Trimming = StringTrimming.Word

        '印刷文字数を保持 
        Dim intChars As Integer
        '行数を保持 
        Dim intLines As Integer

        '設定可能範囲内に印刷する文字列を設定する文字数,行数を取得する 
        e.Graphics.MeasureString(StringToPrint, _
                                 PrintFont, _
                                 New SizeF(e.MarginBounds.Width, _
                                               e.MarginBounds.Height - _
                                               PrintFont.GetHeight _
                                               (e.Graphics)), _
                                 strFormat, _
                                 intChars, _
                                 intLines)

        '一ページ分文字列を印刷 
        Dim strPrint As String = StringToPrint.Substring(0, intChars)
        ' intChars is how many characters fit in the margin area less one line height. That prefix
        ' is drawn and the remainder waits: 3000 characters with 1200 fitting print as 1200, 1200
        ' and 600.
        e.Graphics.DrawString(strPrint, _
                              PrintFont, _
                              Brushes.Black, rectBounds, strFormat)

        '次の印刷内容がある場合は,HasMorePagesプロパティをTrueにする 
        If intChars < StringToPrint.Length Then
            ' The remainder becomes the text for the next PrintPage call.
            StringToPrint = StringToPrint.Substring(intChars)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' StringToPrint is reset after the last page, and ButtonPrint_Click sets it again
            ' before each print.
            StringToPrint = RichTextBox1.Text
        End If
    End Sub

    ''' <summary>
    ''' When sanshouint is above zero, the user confirms first; on No the close is cancelled and the
    ''' list or delete view that was open comes back. Otherwise owari offers to store changed tabs
    ''' and End stops the program.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim rt As RichTextBox
        rt = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        Dim ch As Integer = 0
        If ListBox1.Visible = True Then
            ch = 1
        ElseIf ListBox2.Visible = True Then
            ch = 2
        ElseIf RichTextBox1.Visible = True Then
            ch = 2
        End If
        ' Tabs are shown and lists hidden, so owari can select and read each tab.
        ListBox1.Visible = False
        ListBox2.Visible = False
        RichTextBox1.Visible = False
        ButtonKousin.Visible = True
        TabControl1.Visible = True
        If sanshouint > 0 Then
            Dim resu As MsgBoxResult
            resu = MsgBox("参照画面に編集済みのメモが " + CStr(sanshouint) + " 枚あります。" + vbCrLf + "必要ならば、【いいえ】で戻って【更新】ボタンを押して下さい。" + vbCrLf + "このまま終了しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "ATta! 参照画面の更新確認")
            If resu = MsgBoxResult.Yes Then
                Call owari()
                End
            Else
                e.Cancel = True
                rt.Focus()
            End If
        Else
            Call owari()
            End
        End If
        ' Reached only when the close was cancelled; ch restores list mode (1) or delete mode (2).
        If ch = 1 Then
            TabControl1.Visible = True
            ListBox1.Visible = False
            ButtonSentaku.Visible = False
            ButtonSiborikomi.Enabled = False
            ButtonKensaku.Visible = False
            ButtonKensaku2.Visible = True
            ButtonPrint.Enabled = True
            ButtonSanshou.Visible = False
            ButtonDelete.Visible = True
            ButtonUndo.Visible = True
            ButtonKousin.Visible = True
            ButtonKousin.Enabled = True
            If ButtonDelete.Visible = True Then
                ButtonKousin.Enabled = True
            End If
            ButtonDelete.Enabled = True
            TabControl1.SelectedTab.Controls(0).Focus()
            Me.AcceptButton = Nothing
        ElseIf ch = 2 Then
            cancel()
        End If
    End Sub


    ''' <summary>
    ''' Same steps as Form1_Closing, started from the end button; declining simply leaves the window
    ''' open.
    ''' </summary>
    Private Sub ButtonEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEnd.Click
        Dim rt As RichTextBox
        rt = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        Dim ch As Integer = 0
        If ListBox1.Visible = True Then
            ch = 1
        ElseIf ListBox2.Visible = True Then
            ch = 2
        End If
        ListBox1.Visible = False
        ListBox2.Visible = False
        RichTextBox1.Visible = False
        ButtonKousin.Visible = True
        TabControl1.Visible = True
        ButtonMojidaishou.Visible = True
        If sanshouint > 0 Then
            Dim resu As MsgBoxResult
            resu = MsgBox("参照画面に編集済みのメモが " + CStr(sanshouint) + " 枚あります。" + vbCrLf + "必要ならば、【いいえ】で戻って【更新】ボタンを押して下さい。" + vbCrLf + "このまま終了しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "ATta! 参照画面の更新確認")
            If resu = MsgBoxResult.Yes Then
                Call owari()
                End
            Else
                rt.Focus()
            End If
        Else
            Call owari()
            End
        End If
        If ch = 1 Then
            TabControl1.Visible = True
            ListBox1.Visible = False
            ButtonSentaku.Visible = False
            ButtonSiborikomi.Enabled = False
            ButtonKensaku.Visible = False
            ButtonKensaku2.Visible = True
            ButtonPrint.Enabled = True
            ButtonSanshou.Visible = False
            ButtonDelete.Visible = True
            ButtonUndo.Visible = True
            ButtonKousin.Visible = True
            ButtonKousin.Enabled = True
            ButtonMojidaishou.Visible = True
            If ButtonDelete.Visible = True Then
                ButtonKousin.Enabled = True
            End If
            ButtonDelete.Enabled = True
            TabControl1.SelectedTab.Controls(0).Focus()
            Me.AcceptButton = Nothing
        ElseIf ch = 2 Then
            cancel()
        End If
    End Sub

    ''' <summary>
    ''' Selects each tab in turn and compares its text, line breaks normalised, with its original in
    ''' f1memo; the To Do tab is compared with the header put back. On a confirmed change, tab 0 and
    ''' tabs without an original add a new entry, the To Do tab replaces its entry, and other tabs
    ''' go through uwagaki.
    ''' </summary>
    Sub owari()
        Dim sw As Integer, rt As RichTextBox, kousintxt2 As String, memostr2 As String
        Dim kousintxt3 As String
        Dim result As MsgBoxResult
        For sw = 0 To UBound(f1memo)
            ' Each tab is selected so that SelectedTab below reads that tab.
            TabControl1.SelectedIndex = sw
            rt = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
            kousintxt3 = Replace(Replace(f1memo(sw), Chr(13), ""), Chr(10), vbCrLf)
            kousintxt2 = Replace(Replace(rt.Text, Chr(13), ""), Chr(10), vbCrLf)
            If TabControl1.SelectedTab.Text = "あった！ To Do Memo" Then
                memostr2 = " あった！  <<To Do Memo>>　 　　    　 　" + vbCrLf + rt.Text
                kousintxt2 = Replace(Replace(memostr2, Chr(13), ""), Chr(10), vbCrLf)
            End If
            If kousintxt2 <> kousintxt3 Then
                result = MsgBox("メモデータが変更されています！更新しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "ATta! データ更新の確認")
                If result = MsgBoxResult.Yes Then
                    If sw = 0 Then
                        kousintxt = rt.Text
                        kousin()
                    ElseIf TabControl1.SelectedTab.Text = "あった！ To Do Memo" Then
                        kousintxt = rt.Text
                        todokousin()
                    Else
                        kousintxt = rt.Text
                        deldat = f1memo(sw)
                        If f1memo(sw) = "" Then
                            kousin()
                        Else
                            uwagaki()
                        End If
                    End If
                End If
            End If
        Next sw
    End Sub

    Private Sub TabControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.DoubleClick
        tabclear()
    End Sub

    ''' <summary>
    ''' Each button sets itself as AcceptButton when focused, so Enter presses the focused button.
    ''' </summary>
    Private Sub ButtonKensaku_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKensaku.Enter
        Me.AcceptButton = ButtonKensaku
    End Sub

    Private Sub ButtonSiborikomi_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSiborikomi.Enter
        Me.AcceptButton = ButtonSiborikomi
    End Sub

    Private Sub ButtonSentaku_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSentaku.Enter
        Me.AcceptButton = ButtonSentaku
    End Sub

    Private Sub ButtonClear_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Enter
        Me.AcceptButton = ButtonClear
    End Sub

    Private Sub ButtonCopy_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopy.Enter
        Me.AcceptButton = ButtonCopy
    End Sub

    Private Sub ButtonPaste_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPaste.Enter
        Me.AcceptButton = ButtonPaste
    End Sub

    Private Sub ButtonPrint_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Enter
        Me.AcceptButton = ButtonPrint
    End Sub

    Private Sub ButtonDelete_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Enter
        Me.AcceptButton = ButtonDelete
    End Sub

    Private Sub ButtonUndo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUndo.Enter
        Me.AcceptButton = ButtonUndo
    End Sub

    Private Sub ButtonEnd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEnd.Enter
        Me.AcceptButton = ButtonEnd
    End Sub

    Private Sub ButtonKensaku2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKensaku2.Enter
        Me.AcceptButton = ButtonKensaku2
    End Sub

    Private Sub ButtonCancel_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Enter
        Me.AcceptButton = ButtonCancel
    End Sub

    Private Sub ButtonSanshou_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSanshou.Enter
        Me.AcceptButton = ButtonSanshou
    End Sub

    Private Sub MenuItemSentaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSentaku.Click
        memohyouji()
    End Sub

    Private Sub MenuItemSanshou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSanshou.Click
        sanshou()
    End Sub

    ''' <summary>
    ''' Sets SelectedIndex to each item in turn, from first to last.
    ''' </summary>
    Private Sub MenuItemSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSelectAll.Click
        Dim z As Integer
        For z = 0 To ListBox1.Items.Count - 1
            ListBox1.SelectedIndex = z
        Next z
    End Sub

    Private Sub MenuItemToDoMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemToDoMemo.Click
        todo()
    End Sub

    ''' <summary>
    ''' Any key on the Clear button clears as a click does, acting on the tabs (basho 1).
    ''' </summary>
    Private Sub ButtonClear_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ButtonClear.KeyDown
        basho = 1
        Call tabclear()
    End Sub

    ''' <summary>
    ''' Switches between 12 and 9 point, with 12 on the first press. The new font is then set on
    ''' all of the text, and the caret goes back to cl. (Copy and paste went through RTF, which
    ''' Mono's RichTextBox writes with each non-ASCII character turned into hex digits.)
    ''' </summary>
    Private Sub ButtonMojidaishou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMojidaishou.Click
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        Dim myFont1 As New System.Drawing.Font("ＭＳ ゴシック", 9)
        Dim myFont2 As New System.Drawing.Font("ＭＳ ゴシック", 12)
        Dim cl As Integer = rt.SelectionStart
        Static flag As Boolean = False
        If Not flag Then
            rt.Font = myFont2
            flag = True
        Else
            rt.Font = myFont1
            flag = False
        End If
        rt.SelectAll()
        If rt.SelectedText <> "" Then
            rt.SelectionFont = rt.Font
        End If
        rt.SelectionStart = cl
        rt.Focus()
    End Sub


    ''' <summary>
    ''' Enter runs narrowing while a list is shown and a new search otherwise. Existing text is
    ''' selected so typing replaces it, and basho 2 sends Copy and Paste here.
    ''' </summary>
    Private Sub TextBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Enter
        ButtonKensaku.Visible = True
        If ListBox1.Visible = True Then
            Me.AcceptButton = ButtonSiborikomi
        Else
            Me.AcceptButton = ButtonKensaku
        End If
        If TextBox1.Text <> "" And TextBox1.SelectedText = "" Then
            TextBox1.SelectAll()
        End If
        basho = 2
        If TextBox1.Text <> "" Then
            ButtonKensaku2.Enabled = True
        Else
            ButtonKensaku2.Enabled = False
        End If
    End Sub

    '↓以下、ドラッグドロップルーティン
    Private Sub TextBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragEnter
        ' Drops are accepted only when the data offers text.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub TextBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragDrop
        ' The dropped text replaces the selection, then the window titled ATta! is brought to the
        ' front.
        TextBox1.SelectedText = CStr(e.Data.GetData(DataFormats.Text))
        AppActivate("ATta!")
        TextBox1.Focus()
    End Sub

    Private Sub TextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseDown
        ' The range recorded in MouseMove is put back first, so a press over selected text drags
        ' that text.
        If ddsw = True Then
            TextBox1.SelectionStart = ss
            TextBox1.SelectionLength = sl
        End If
        If TextBox1.SelectionLength > 0 Then
            TextBox1.DoDragDrop(TextBox1.SelectedText, DragDropEffects.All)
        End If
    End Sub

    Private Sub TextBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseMove
        ' While text is selected the cursor is an arrow and the range is recorded for MouseDown.
        If TextBox1.SelectedText.Length > 0 Then
            TextBox1.Cursor = System.Windows.Forms.Cursors.Arrow
            ddsw = True
            ss = TextBox1.SelectionStart
            sl = TextBox1.SelectionLength
        Else
            TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
            ddsw = False
        End If

    End Sub

    Private Sub TextBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.DoubleClick
        ' Double-clicking the empty search box lists every entry; with text, it selects the text.
        If ButtonKensaku.Visible = True And TextBox1.Text.Length = 0 Then
            itiran()
        End If
        If TextBox1.Text.Length > 0 Then
            TextBox1.SelectAll()
        End If
    End Sub
    '↑ドラッグドロップルーティンここまで

    Private Sub MenuItemHozon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemHozon.Click
        ' Exports tab 0 (if the user agrees) and each open tab except the To Do tab to a .ahd
        ' file, one quoted entry per tab, and writes the number of entries to a .ahi file beside
        ' it.
        Dim j As Integer, rt As RichTextBox
        ' There is nothing to export when only tab 0 is open and it is empty.
        If cn = 1 And TabControl1.TabPages(0).Controls(0).Text = "" Then
            MsgBox("保存するデータがありません！" + vbCrLf + "あった！本体で保存するデータを開いてから【メモデータの保存】を選択して下さい。", MsgBoxStyle.Exclamation, "ATta! メモデータ保存 不可能")
            Exit Sub
        End If
        rt = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        SaveFileDialog1.Filter = "あった！保存メモデータ(*.ahd)|*.ahd"
        If SaveFileDialog1.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        Dim s As String = SaveFileDialog1.FileName
        ' The chosen name gets .ahd appended for the entries and .ahi for their count.
        dhfn = s + ".ahd"
        ihfn = s + ".ahi"
        ' File 6 stays open through the loop below; hozonkakikomi writes to it, and it is closed
        ' at the end.
        FileOpen(6, dhfn, OpenMode.Output)
        Dim result As MsgBoxResult
        If TabControl1.TabPages(0).Controls(0).Text <> "" Then
            result = MsgBox("書込み専用メモの内容も保存しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ATta! メモデータ保存")
            If result = MsgBoxResult.Yes Then
                dhdat = TabControl1.TabPages(0).Controls(0).Text
                ' dhidat starts at the number of tabs to be written: cn with tab 0, cn - 1
                ' without. With cn = 3, tab 0 included and one To Do tab, the count ends at 2.
                dhidat = cn
                Call hozonkakikomi()
            Else
                dhidat = cn - 1
                rt.Focus()
            End If
        End If
        If TabControl1.TabPages(0).Controls(0).Text = "" Then
            dhidat = cn - 1
        End If
        ' Each tab is selected before reading. A To Do tab lowers the count and rewrites the .ahi
        ' file instead of writing an entry.
        For j = 1 To UBound(f1memo)
            TabControl1.SelectedIndex = j
            If TabControl1.SelectedTab.Text = "あった！ To Do Memo" Then
                MsgBox("あった！To Do Memoは、" + vbCrLf + "書き出しできません！", MsgBoxStyle.OKOnly, "ATta! メモデータ保存")
                dhidat = dhidat - 1
                FileOpen(7, ihfn, OpenMode.Output)
                Write(7, dhidat)
                FileClose(7)
            Else
                dhdat = TabControl1.TabPages(j).Controls(0).Text
                Call hozonkakikomi()
            End If
        Next j
        FileClose(6)
    End Sub

    ''' <summary>
    ''' Writes dhdat, quotes replaced, to the open file 6 and rewrites the .ahi file with dhidat, so
    ''' after the last call the .ahi file holds the final count.
    ''' </summary>
    Sub hozonkakikomi()
        Dim sw As Integer, rt As RichTextBox
        sw = FreeFile()
        rt = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        Write(6, mojiokikae(dhdat))
        FileOpen(7, ihfn, OpenMode.Output)
        Write(7, dhidat)
        FileClose(7)
        rt.Focus()
    End Sub


    ''' <summary>
    ''' Merges entries from a .ahd export or another memodata.had into dat. The count file is found
    ''' by name, then the entries are read and their quotes restored. Their order is reversed so
    ''' that adding each with kousin leaves them at the top in file order, and To Do entries are
    ''' dropped.
    ''' </summary>
    Private Sub MenuItemTougou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemTougou.Click
        Dim hza() As String, izta As String, hoza As String, sr() As String
        Dim st2 As Integer, sw3 As Integer
        OpenFileDialog1.Filter = "あった！保存メモデータ(*.ahd)|*.ahd|あった！メインデータ(memodata.had)|memodata.had"
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        Dim oda As String = OpenFileDialog1.FileName
        ' Reversing the path and removing the first "dha." takes off the last .ahd, so x.ahd gives
        ' x, and then x.ahi.
        hoza = Replace(StrReverse(oda), "dha.", "", 1, 1)
        hoza = StrReverse(hoza)
        izta = hoza + ".ahi"
        ' A name whose reverse starts with "dah." ends in .had.
        If Strings.Left(StrReverse(oda), 4) = "dah." Then
            ' For memodata.had, the count comes from the intdata.had beside it.
            izta = IO.Path.Combine(IO.Path.GetDirectoryName(oda), "intdata.had")
        End If
        If Dir(izta, FileAttribute.Normal) = "" Then
            MsgBox("""" + izta + """" + " と言う名前のファイルが見つかりません！" + vbCrLf + _
            "このファイルを " + """" + oda + """" + " と同じフォルダーにコピーして下さい。", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ATta! メモデータ統合 不可能")
            Exit Sub
        End If
        FileOpen(12, izta, OpenMode.Input)
        Input(12, h)
        FileClose(12)
        ' The same decrement, ReDim, increment as in Form1_Load gives dat3 and hza h elements
        ' each.
        h = h - 1
        ReDim Preserve dat3(h)
        ReDim Preserve hza(h)
        h = h + 1
        FileOpen(16, oda, OpenMode.Input)
        For sw3 = 0 To h - 1
            Input(16, dat3(sw3))
        Next sw3
        FileClose(16)
        For sw3 = 0 To h - 1
            dat3(sw3) = mojimodosi(dat3(sw3))
        Next sw3
        ' hza is dat3 reversed: X, Y, Z becomes Z, Y, X, and adding those one by one at the top
        ' leaves X, Y, Z first in dat.
        For sw3 = 0 To h - 1
            hza(sw3) = dat3(h - 1 - sw3)
        Next sw3
        dat3 = hza
        ' Filtering by the header finds To Do entries, which are removed before merging.
        sr = Filter(dat3, " あった！  <<To Do Memo>>　 　　    　 　", True)
        If UBound(sr) <> -1 Then
            MsgBox("あった！To Do Memoは、" + vbCrLf + "読み込みできません！" + vbCrLf + "削除されます。", MsgBoxStyle.OKOnly, "ATta! メインデータ読み込み")
            dat3 = Filter(dat3, " あった！  <<To Do Memo>>　 　　    　 　", False)
            h = h - 1
        End If
        ' kousin adds each entry with its padding and rewrites both files every time.
        For st2 = 0 To h - 1
            kousintxt = dat3(st2)
            kousin()
        Next st2
    End Sub
    ''' <summary>
    ''' Write puts each string in double quotes, so a quote inside a memo would end the field early
    ''' when Input reads it back; quotes are therefore swapped for okikaemoji on the way out.
    ''' </summary>
    Function mojiokikae(ByVal s As String) As String
        Dim st As String
        st = Replace(s, """", okikaemoji)
        Return st
    End Function

    ''' <summary>
    ''' Undoes mojiokikae after reading.
    ''' </summary>
    Function mojimodosi(ByVal s As String) As String
        Dim st As String
        st = Replace(s, okikaemoji, """")
        Return st
    End Function

    ''' <summary>
    ''' Offers to store changes in every tab through owari, then removes all tabs and rebuilds tab 0
    ''' alone with a new Form3 editor; cn and f1memo start over at one.
    ''' </summary>
    Private Sub MenuItemAllClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAllClear.Click
        Dim rt As RichTextBox
        owari()
        TabControl1.TabPages.Clear()
        cn = 0
        TabControl1.Visible = True
        Dim fm As New Form3
        fm.MdiParent = Me
        fm.Show()
        Dim midT As New TabPage
        midT.Text = ""
        Me.TabControl1.TabPages.Add(midT)
        TabControl1.TabPages(cn).Controls.Add(fm.RichTextBox1)
        TabControl1.SelectedTab = TabControl1.TabPages(cn)
        cn = cn + 1
        ReDim f1memo(cn - 1)
        f1memo(cn - 1) = ""
        StatusBarKensuu.Text = "登録件数" + " " + CStr(n) + " " + "件"
        rt = CType(TabControl1.SelectedTab.Controls(0), RichTextBox)
        rt.Focus()
        StatusBarPages.Text = CStr(UBound(f1memo) + 1) + " ページ"
    End Sub
    ''' <summary>
    ''' Saves the selected tab's text to a .txt file; an empty tab is refused.
    ''' </summary>
    Sub savefile()
        Dim rt As RichTextBox = CType(TabControl1.SelectedTab.Controls(0), RichTextBox), kekka As DialogResult
        If rt.Text = "" Then
            MsgBox("保存するデータがありません！", MsgBoxStyle.OKOnly, "ATta! テキストファイル保存 メモデータなし")
            Exit Sub
        End If
        SaveFileDialog2.Filter = "テキストファイル(*.txt)|*.txt"
        kekka = SaveFileDialog2.ShowDialog()
        If kekka = DialogResult.Cancel Then
            Exit Sub
        End If
        ' Written in the system's code page, as LoadFile reads it. (Mono's SaveFile writes ASCII only.)
        IO.File.WriteAllText(SaveFileDialog2.FileName, rt.Text, System.Text.Encoding.Default)
    End Sub

    Private Sub MenuItemTextHozon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemTextHozon.Click
        Call savefile()
    End Sub

    ''' <summary>
    ''' Loads a text file into tab 0. Text already in tab 0 may first be stored as a new entry, and
    ''' the page is emptied before the dialog opens, so cancelling leaves it empty.
    ''' </summary>
    Sub loadfile()
        Dim rt As RichTextBox = CType(TabControl1.TabPages(0).Controls(0), RichTextBox)
        Dim kekka As DialogResult
        kousintxt = rt.Text
        If rt.Text <> "" Then
            Dim result As MsgBoxResult = MsgBox("【更新専用メモ】ページにメモがあります！" + vbCrLf + "読込む前に保存しますか？", MsgBoxStyle.YesNo, "ATta! テキストファイル読込み メモデータ更新")
            If result = MsgBoxResult.Yes Then
                Call kousin()
            End If
        End If
        rt.Text = ""
        OpenFileDialog2.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
        kekka = OpenFileDialog2.ShowDialog()
        If kekka <> DialogResult.Cancel Then
            rt.LoadFile(OpenFileDialog2.FileName, RichTextBoxStreamType.PlainText)
        End If
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        ' Tab 0 keeps an empty original, so the loaded text is stored as a new entry when updated.
        f1memo(0) = ""
    End Sub

    Private Sub MenuItemTextYomikomi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemTextYomikomi.Click
        Call loadfile()
    End Sub

    ''' <summary>
    ''' A left press toggles TopMost and its status word. The save, merge and text file menu items
    ''' are enabled only while the tabs are shown.
    ''' </summary>
    Private Sub LabelDalnolin_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelDalnolin.MouseDown
        If e.Button = MouseButtons.Left Then
            TopMost = Not TopMost
            If tm = "off" Then
                tm = "on"
            Else
                tm = "off"
            End If
            StatusBarTopMost.Text = "最前面表示 " + tm
        End If
        If TabControl1.Visible = False Then
            MenuItemHozon.Enabled = False
            MenuItemTougou.Enabled = False
            MenuItemTextHozon.Enabled = False
            MenuItemTextYomikomi.Enabled = False
        Else
            MenuItemHozon.Enabled = True
            MenuItemTougou.Enabled = True
            MenuItemTextHozon.Enabled = True
            MenuItemTextYomikomi.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' One ToolTip is created on the first mouse enter and set up again on each. It appears after
    ''' 100 ms and hides after 5000 ms.
    ''' </summary>
    Private Sub CreateMyToolTip()
        ' Create the ToolTip and associate with the Form container.
        Static toolTip1 As New ToolTip(Me.components)

        ' Set up the delays for the ToolTip.
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 100
        toolTip1.ReshowDelay = 100
        ' Force the ToolTip text to be displayed whether or not the form is active.
        toolTip1.ShowAlways = True

        ' Set up the ToolTip text for the Object.
        toolTip1.SetToolTip(Me.ButtonPrint, "※メモ中に【選択範囲】があると" + vbCrLf + "【部分印刷】されます！")
        toolTip1.SetToolTip(Me.ButtonMojidaishou, "文字の拡大")
        toolTip1.SetToolTip(Me.ButtonUndo, "アンドゥ")
    End Sub
    Private Sub ButtonPrint_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.MouseEnter
        CreateMyToolTip()
    End Sub
    Private Sub ButtonMojidaishou_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMojidaishou.MouseEnter
        CreateMyToolTip()
    End Sub
    Private Sub ButtonUndo_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUndo.MouseEnter
        CreateMyToolTip()
    End Sub

    ''' <summary>
    ''' Copies both data files into a bak folder under the startup directory, creating the folder
    ''' when it is missing and overwriting earlier copies; the message tells which case occurred.
    ''' </summary>
    Private Sub MenuItemBak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemBak.Click
        Dim tassh As String = Dir(cd + "\bak", FileAttribute.Directory)
        Dim n3 As Integer
        If tassh = "" Then
            MkDir(cd + "\bak")
            n3 = 0
        Else
            n3 = 1
        End If
        FileCopy(filename, cd + "\bak\memodata.had")
        FileCopy(fileint, cd + "\bak\intdata.had")
        If n3 = 0 Then
            MsgBox("バックアップファイルを作成しました！" + vbCrLf + CStr(Now()), MsgBoxStyle.OKOnly, "ATta! メモデータ バックアップ作成")
        Else
            MsgBox("バックアップファイルを更新しました！" + vbCrLf + CStr(Now()), MsgBoxStyle.OKOnly, "ATta! メモデータ バックアップ更新")
        End If
    End Sub
End Class
