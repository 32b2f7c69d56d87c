Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ButtonDelItiran As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents MenuItemSentaku As System.Windows.Forms.MenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSanshou As System.Windows.Forms.MenuItem
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents MenuItemToDoMemo As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonMojidaishou As System.Windows.Forms.Button
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents StatusBarPages As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LabelDalnolin As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItemHozon As System.Windows.Forms.MenuItem
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents MenuItemTougou As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemAllClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarJikan As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItemTextHozon As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTextYomikomi As System.Windows.Forms.MenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents StatusBarTopMost As System.Windows.Forms.StatusBarPanel
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarKensuu As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItemBak As System.Windows.Forms.MenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ButtonKousin As System.Windows.Forms.Button
    Friend WithEvents ButtonSanshou As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonKensaku2 As System.Windows.Forms.Button
    Friend WithEvents ButtonEnd As System.Windows.Forms.Button
    Friend WithEvents ButtonUndo As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ButtonPaste As System.Windows.Forms.Button
    Friend WithEvents ButtonCopy As System.Windows.Forms.Button
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents ButtonSentaku As System.Windows.Forms.Button
    Friend WithEvents ButtonSiborikomi As System.Windows.Forms.Button
    Friend WithEvents ButtonKensaku As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ButtonKousin = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.ContextMenu3 = New System.Windows.Forms.ContextMenu
        Me.MenuItemAllClear = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarKensuu = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarTopMost = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPages = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarJikan = New System.Windows.Forms.StatusBarPanel
        Me.ButtonKensaku = New System.Windows.Forms.Button
        Me.ButtonSiborikomi = New System.Windows.Forms.Button
        Me.ButtonSentaku = New System.Windows.Forms.Button
        Me.ButtonClear = New System.Windows.Forms.Button
        Me.ButtonCopy = New System.Windows.Forms.Button
        Me.ButtonPaste = New System.Windows.Forms.Button
        Me.ButtonPrint = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonUndo = New System.Windows.Forms.Button
        Me.ButtonEnd = New System.Windows.Forms.Button
        Me.LabelDalnolin = New System.Windows.Forms.Label
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuItemTextHozon = New System.Windows.Forms.MenuItem
        Me.MenuItemTextYomikomi = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItemHozon = New System.Windows.Forms.MenuItem
        Me.MenuItemTougou = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemBak = New System.Windows.Forms.MenuItem
        Me.ButtonKensaku2 = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonSanshou = New System.Windows.Forms.Button
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItemSentaku = New System.Windows.Forms.MenuItem
        Me.MenuItemSanshou = New System.Windows.Forms.MenuItem
        Me.MenuItemSelectAll = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItemToDoMemo = New System.Windows.Forms.MenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.ButtonDelItiran = New System.Windows.Forms.Button
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonMojidaishou = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog
        CType(Me.StatusBarKensuu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarTopMost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarJikan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.AllowDrop = True
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.HideSelection = False
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.TextBox1.Location = New System.Drawing.Point(5, 5)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(157, 19)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = ""
        '
        'ButtonKousin
        '
        Me.ButtonKousin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonKousin.ForeColor = System.Drawing.Color.Blue
        Me.ButtonKousin.Location = New System.Drawing.Point(5, 28)
        Me.ButtonKousin.Name = "ButtonKousin"
        Me.ButtonKousin.Size = New System.Drawing.Size(51, 22)
        Me.ButtonKousin.TabIndex = 2
        Me.ButtonKousin.Text = "更新"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.ContextMenu = Me.ContextMenu3
        Me.TabControl1.ItemSize = New System.Drawing.Size(0, 15)
        Me.TabControl1.Location = New System.Drawing.Point(0, 51)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(378, 203)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 1
        '
        'ContextMenu3
        '
        Me.ContextMenu3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemAllClear})
        '
        'MenuItemAllClear
        '
        Me.MenuItemAllClear.Index = 0
        Me.MenuItemAllClear.Text = "すべてクリア"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 255)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarKensuu, Me.StatusBarTopMost, Me.StatusBarPages, Me.StatusBarJikan})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(378, 17)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 5
        '
        'StatusBarKensuu
        '
        Me.StatusBarKensuu.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarKensuu.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarKensuu.Width = 10
        '
        'StatusBarTopMost
        '
        Me.StatusBarTopMost.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarTopMost.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarTopMost.Width = 10
        '
        'StatusBarPages
        '
        Me.StatusBarPages.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPages.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPages.Width = 10
        '
        'StatusBarJikan
        '
        Me.StatusBarJikan.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarJikan.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarJikan.Width = 10
        '
        'ButtonKensaku
        '
        Me.ButtonKensaku.ForeColor = System.Drawing.Color.Blue
        Me.ButtonKensaku.Location = New System.Drawing.Point(5, 28)
        Me.ButtonKensaku.Name = "ButtonKensaku"
        Me.ButtonKensaku.Size = New System.Drawing.Size(51, 22)
        Me.ButtonKensaku.TabIndex = 4
        Me.ButtonKensaku.Text = "検索"
        '
        'ButtonSiborikomi
        '
        Me.ButtonSiborikomi.ForeColor = System.Drawing.Color.Blue
        Me.ButtonSiborikomi.Location = New System.Drawing.Point(58, 28)
        Me.ButtonSiborikomi.Name = "ButtonSiborikomi"
        Me.ButtonSiborikomi.Size = New System.Drawing.Size(51, 22)
        Me.ButtonSiborikomi.TabIndex = 5
        Me.ButtonSiborikomi.Text = "絞込み"
        Me.ButtonSiborikomi.Visible = False
        '
        'ButtonSentaku
        '
        Me.ButtonSentaku.ForeColor = System.Drawing.Color.Blue
        Me.ButtonSentaku.Location = New System.Drawing.Point(111, 28)
        Me.ButtonSentaku.Name = "ButtonSentaku"
        Me.ButtonSentaku.Size = New System.Drawing.Size(51, 22)
        Me.ButtonSentaku.TabIndex = 6
        Me.ButtonSentaku.Text = "表示"
        Me.ButtonSentaku.Visible = False
        '
        'ButtonClear
        '
        Me.ButtonClear.ForeColor = System.Drawing.Color.Blue
        Me.ButtonClear.Location = New System.Drawing.Point(164, 28)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(51, 22)
        Me.ButtonClear.TabIndex = 7
        Me.ButtonClear.Text = "クリア"
        '
        'ButtonCopy
        '
        Me.ButtonCopy.ForeColor = System.Drawing.Color.Blue
        Me.ButtonCopy.Location = New System.Drawing.Point(217, 28)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(51, 22)
        Me.ButtonCopy.TabIndex = 8
        Me.ButtonCopy.Text = "コピー"
        '
        'ButtonPaste
        '
        Me.ButtonPaste.ForeColor = System.Drawing.Color.Blue
        Me.ButtonPaste.Location = New System.Drawing.Point(270, 28)
        Me.ButtonPaste.Name = "ButtonPaste"
        Me.ButtonPaste.Size = New System.Drawing.Size(51, 22)
        Me.ButtonPaste.TabIndex = 9
        Me.ButtonPaste.Text = "ペースト"
        '
        'ButtonPrint
        '
        Me.ButtonPrint.ForeColor = System.Drawing.Color.Blue
        Me.ButtonPrint.Location = New System.Drawing.Point(323, 28)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(51, 22)
        Me.ButtonPrint.TabIndex = 10
        Me.ButtonPrint.Text = "印刷"
        '
        'ButtonDelete
        '
        Me.ButtonDelete.ForeColor = System.Drawing.Color.Blue
        Me.ButtonDelete.Location = New System.Drawing.Point(164, 3)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(51, 22)
        Me.ButtonDelete.TabIndex = 11
        Me.ButtonDelete.Text = "削除"
        '
        'ButtonUndo
        '
        Me.ButtonUndo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonUndo.ForeColor = System.Drawing.Color.Blue
        Me.ButtonUndo.Location = New System.Drawing.Point(217, 3)
        Me.ButtonUndo.Name = "ButtonUndo"
        Me.ButtonUndo.Size = New System.Drawing.Size(51, 22)
        Me.ButtonUndo.TabIndex = 12
        Me.ButtonUndo.Text = "戻る"
        '
        'ButtonEnd
        '
        Me.ButtonEnd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonEnd.ForeColor = System.Drawing.Color.Blue
        Me.ButtonEnd.Location = New System.Drawing.Point(270, 3)
        Me.ButtonEnd.Name = "ButtonEnd"
        Me.ButtonEnd.Size = New System.Drawing.Size(51, 22)
        Me.ButtonEnd.TabIndex = 13
        Me.ButtonEnd.Text = "おわり"
        '
        'LabelDalnolin
        '
        Me.LabelDalnolin.BackColor = System.Drawing.Color.Transparent
        Me.LabelDalnolin.ContextMenu = Me.ContextMenu2
        Me.LabelDalnolin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDalnolin.ForeColor = System.Drawing.Color.DeepPink
        Me.LabelDalnolin.Location = New System.Drawing.Point(329, 3)
        Me.LabelDalnolin.Name = "LabelDalnolin"
        Me.LabelDalnolin.Size = New System.Drawing.Size(40, 24)
        Me.LabelDalnolin.TabIndex = 16
        Me.LabelDalnolin.Text = "好Haoソフト !"
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemTextHozon, Me.MenuItemTextYomikomi, Me.MenuItem1, Me.MenuItemHozon, Me.MenuItemTougou, Me.MenuItem2, Me.MenuItemBak})
        '
        'MenuItemTextHozon
        '
        Me.MenuItemTextHozon.Index = 0
        Me.MenuItemTextHozon.Text = "テキストファイルに保存"
        '
        'MenuItemTextYomikomi
        '
        Me.MenuItemTextYomikomi.Index = 1
        Me.MenuItemTextYomikomi.Text = "テキストファイルの読込み"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'MenuItemHozon
        '
        Me.MenuItemHozon.Index = 3
        Me.MenuItemHozon.Text = "メモデータの保存"
        '
        'MenuItemTougou
        '
        Me.MenuItemTougou.Index = 4
        Me.MenuItemTougou.Text = "メモデータの統合"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'MenuItemBak
        '
        Me.MenuItemBak.Index = 6
        Me.MenuItemBak.Text = "バックアップ"
        '
        'ButtonKensaku2
        '
        Me.ButtonKensaku2.ForeColor = System.Drawing.Color.Blue
        Me.ButtonKensaku2.Location = New System.Drawing.Point(58, 28)
        Me.ButtonKensaku2.Name = "ButtonKensaku2"
        Me.ButtonKensaku2.Size = New System.Drawing.Size(72, 22)
        Me.ButtonKensaku2.TabIndex = 17
        Me.ButtonKensaku2.Text = "ページ検索"
        Me.ButtonKensaku2.Visible = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.ForeColor = System.Drawing.Color.Blue
        Me.ButtonCancel.Location = New System.Drawing.Point(226, 3)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(60, 22)
        Me.ButtonCancel.TabIndex = 18
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.Visible = False
        '
        'ButtonSanshou
        '
        Me.ButtonSanshou.ForeColor = System.Drawing.Color.Blue
        Me.ButtonSanshou.Location = New System.Drawing.Point(164, 3)
        Me.ButtonSanshou.Name = "ButtonSanshou"
        Me.ButtonSanshou.Size = New System.Drawing.Size(104, 22)
        Me.ButtonSanshou.TabIndex = 19
        Me.ButtonSanshou.Text = "参照画面で表示"
        Me.ButtonSanshou.Visible = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSentaku, Me.MenuItemSanshou, Me.MenuItemSelectAll, Me.MenuItem3, Me.MenuItemToDoMemo})
        '
        'MenuItemSentaku
        '
        Me.MenuItemSentaku.Index = 0
        Me.MenuItemSentaku.Text = "表示"
        '
        'MenuItemSanshou
        '
        Me.MenuItemSanshou.Index = 1
        Me.MenuItemSanshou.Text = "参照画面で開く"
        '
        'MenuItemSelectAll
        '
        Me.MenuItemSelectAll.Index = 2
        Me.MenuItemSelectAll.Text = "すべて選択"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "-"
        '
        'MenuItemToDoMemo
        '
        Me.MenuItemToDoMemo.Index = 4
        Me.MenuItemToDoMemo.Text = "To Do Memo を表示"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "あった！ メモデータ印刷"
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'ListBox1
        '
        Me.ListBox1.ContextMenu = Me.ContextMenu1
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.ItemHeight = 15
        Me.ListBox1.Location = New System.Drawing.Point(0, 51)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(378, 214)
        Me.ListBox1.TabIndex = 0
        Me.ListBox1.Visible = False
        '
        'Timer3
        '
        Me.Timer3.Interval = 200
        '
        'ListBox2
        '
        Me.ListBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox2.ItemHeight = 15
        Me.ListBox2.Location = New System.Drawing.Point(0, 51)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(378, 199)
        Me.ListBox2.TabIndex = 21
        Me.ListBox2.Visible = False
        '
        'Button1
        '
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Location = New System.Drawing.Point(164, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 22)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "削除する"
        Me.Button1.Visible = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 51)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(378, 198)
        Me.RichTextBox1.TabIndex = 24
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'ButtonDelItiran
        '
        Me.ButtonDelItiran.ForeColor = System.Drawing.Color.Blue
        Me.ButtonDelItiran.Location = New System.Drawing.Point(111, 28)
        Me.ButtonDelItiran.Name = "ButtonDelItiran"
        Me.ButtonDelItiran.Size = New System.Drawing.Size(51, 22)
        Me.ButtonDelItiran.TabIndex = 26
        Me.ButtonDelItiran.Text = "一覧"
        Me.ButtonDelItiran.Visible = False
        '
        'Timer4
        '
        Me.Timer4.Interval = 200
        '
        'ButtonMojidaishou
        '
        Me.ButtonMojidaishou.ForeColor = System.Drawing.Color.Blue
        Me.ButtonMojidaishou.Location = New System.Drawing.Point(132, 28)
        Me.ButtonMojidaishou.Name = "ButtonMojidaishou"
        Me.ButtonMojidaishou.Size = New System.Drawing.Size(30, 22)
        Me.ButtonMojidaishou.TabIndex = 28
        Me.ButtonMojidaishou.Text = "ぁあ"
        Me.ButtonMojidaishou.Visible = False
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.AddExtension = False
        Me.SaveFileDialog1.OverwritePrompt = False
        Me.SaveFileDialog1.Title = "あった！ テキストファイル保存"
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.ButtonEnd
        Me.ClientSize = New System.Drawing.Size(378, 272)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ButtonMojidaishou, Me.ButtonDelItiran, Me.RichTextBox1, Me.Button1, Me.ListBox2, Me.ButtonSanshou, Me.ButtonCancel, Me.ButtonKensaku2, Me.LabelDalnolin, Me.ButtonEnd, Me.ButtonUndo, Me.ButtonDelete, Me.ButtonPrint, Me.ButtonPaste, Me.ButtonCopy, Me.ButtonClear, Me.ButtonSentaku, Me.ButtonSiborikomi, Me.ButtonKensaku, Me.StatusBar1, Me.TabControl1, Me.ButtonKousin, Me.TextBox1, Me.ListBox1})
        Me.DockPadding.Top = 51
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MinimumSize = New System.Drawing.Size(386, 148)
        Me.Name = "Form1"
        Me.Text = "ATta!"
        CType(Me.StatusBarKensuu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarTopMost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarJikan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
