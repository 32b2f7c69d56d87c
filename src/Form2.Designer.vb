Partial Class Form2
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

    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents MenuItemSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ButtonMojidaishou As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents PictureBoxIndicator As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItemCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemPaste As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents MenuItemJikan As System.Windows.Forms.MenuItem
    Friend WithEvents LabelHao As System.Windows.Forms.Label
    Friend WithEvents ButtonPaste As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ButtonCopy As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ButtonKousin As System.Windows.Forms.Button

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItemCopy = New System.Windows.Forms.MenuItem
        Me.MenuItemPaste = New System.Windows.Forms.MenuItem
        Me.MenuItemSelectAll = New System.Windows.Forms.MenuItem
        Me.MenuItemJikan = New System.Windows.Forms.MenuItem
        Me.ButtonKousin = New System.Windows.Forms.Button
        Me.ButtonCopy = New System.Windows.Forms.Button
        Me.ButtonPaste = New System.Windows.Forms.Button
        Me.ButtonMojidaishou = New System.Windows.Forms.Button
        Me.ButtonPrint = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.LabelHao = New System.Windows.Forms.Label
        Me.PictureBoxIndicator = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.AllowDrop = True
        Me.RichTextBox1.ContextMenu = Me.ContextMenu1
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox1.HideSelection = False
        Me.RichTextBox1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 28)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(356, 222)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemCopy, Me.MenuItemPaste, Me.MenuItemSelectAll, Me.MenuItemJikan})
        '
        'MenuItemCopy
        '
        Me.MenuItemCopy.Index = 0
        Me.MenuItemCopy.Text = "コピー"
        '
        'MenuItemPaste
        '
        Me.MenuItemPaste.Index = 1
        Me.MenuItemPaste.Text = "ペースト"
        '
        'MenuItemSelectAll
        '
        Me.MenuItemSelectAll.Index = 2
        Me.MenuItemSelectAll.Text = "すべて選択"
        '
        'MenuItemJikan
        '
        Me.MenuItemJikan.Index = 3
        Me.MenuItemJikan.Text = "日時挿入"
        '
        'ButtonKousin
        '
        Me.ButtonKousin.ForeColor = System.Drawing.Color.Blue
        Me.ButtonKousin.Location = New System.Drawing.Point(5, 3)
        Me.ButtonKousin.Name = "ButtonKousin"
        Me.ButtonKousin.Size = New System.Drawing.Size(51, 22)
        Me.ButtonKousin.TabIndex = 1
        Me.ButtonKousin.Text = "更新"
        '
        'ButtonCopy
        '
        Me.ButtonCopy.ForeColor = System.Drawing.Color.Blue
        Me.ButtonCopy.Location = New System.Drawing.Point(58, 3)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(51, 22)
        Me.ButtonCopy.TabIndex = 2
        Me.ButtonCopy.Text = "コピー"
        '
        'ButtonPaste
        '
        Me.ButtonPaste.ForeColor = System.Drawing.Color.Blue
        Me.ButtonPaste.Location = New System.Drawing.Point(111, 3)
        Me.ButtonPaste.Name = "ButtonPaste"
        Me.ButtonPaste.Size = New System.Drawing.Size(51, 22)
        Me.ButtonPaste.TabIndex = 3
        Me.ButtonPaste.Text = "ペースト"
        '
        'ButtonMojidaishou
        '
        Me.ButtonMojidaishou.ForeColor = System.Drawing.Color.Blue
        Me.ButtonMojidaishou.Location = New System.Drawing.Point(164, 3)
        Me.ButtonMojidaishou.Name = "ButtonMojidaishou"
        Me.ButtonMojidaishou.Size = New System.Drawing.Size(30, 22)
        Me.ButtonMojidaishou.TabIndex = 4
        Me.ButtonMojidaishou.Text = "ぁあ"
        '
        'ButtonPrint
        '
        Me.ButtonPrint.ForeColor = System.Drawing.Color.Blue
        Me.ButtonPrint.Location = New System.Drawing.Point(196, 3)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(51, 22)
        Me.ButtonPrint.TabIndex = 5
        Me.ButtonPrint.Text = "印刷"
        '
        'ButtonClose
        '
        Me.ButtonClose.ForeColor = System.Drawing.Color.Blue
        Me.ButtonClose.Location = New System.Drawing.Point(249, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(51, 22)
        Me.ButtonClose.TabIndex = 6
        Me.ButtonClose.Text = "閉じる"
        '
        'LabelHao
        '
        Me.LabelHao.BackColor = System.Drawing.Color.Transparent
        Me.LabelHao.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelHao.ForeColor = System.Drawing.Color.DeepPink
        Me.LabelHao.Location = New System.Drawing.Point(304, 3)
        Me.LabelHao.Name = "LabelHao"
        Me.LabelHao.Size = New System.Drawing.Size(40, 24)
        Me.LabelHao.TabIndex = 7
        Me.LabelHao.Text = "好Haoソフト !"
        '
        'PictureBoxIndicator
        '
        Me.PictureBoxIndicator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxIndicator.Location = New System.Drawing.Point(344, 5)
        Me.PictureBoxIndicator.Name = "PictureBoxIndicator"
        Me.PictureBoxIndicator.Size = New System.Drawing.Size(8, 8)
        Me.PictureBoxIndicator.TabIndex = 8
        Me.PictureBoxIndicator.TabStop = False
        Me.PictureBoxIndicator.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'Timer2
        '
        Me.Timer2.Interval = 600
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "あった！ 参照画面印刷"
        '
        'Form2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(356, 250)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.RichTextBox1, Me.PictureBoxIndicator, Me.LabelHao, Me.ButtonClose, Me.ButtonPrint, Me.ButtonMojidaishou, Me.ButtonPaste, Me.ButtonCopy, Me.ButtonKousin})
        Me.DockPadding.Top = 28
        Me.Name = "Form2"
        Me.Text = "Form2"
        Me.ResumeLayout(False)

    End Sub

End Class
