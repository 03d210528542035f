<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbFlipY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.tbFlipX = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbReload = New System.Windows.Forms.ToolStripButton()
        Me.SO1 = New System.Windows.Forms.ToolStripButton()
        Me.IL1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TB1 = New System.Windows.Forms.ToolStrip()
        Me.tbLarger = New System.Windows.Forms.ToolStripButton()
        Me.tbSmaller = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbRotateL = New System.Windows.Forms.ToolStripButton()
        Me.tbRotateR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PN1 = New System.Windows.Forms.Panel()
        Me.PIC1 = New System.Windows.Forms.PictureBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.TB1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.PN1.SuspendLayout()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton3.Text = "セピア変換"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton4.Text = "白黒変換"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton2.Text = "暗くする"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton1.Text = "明るくする"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton5.Text = "シャープ化"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton6.Text = "ボカシ"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton10.Text = "撮影日入力"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(67, 6)
        '
        'tbFlipY
        '
        Me.tbFlipY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbFlipY.Image = CType(resources.GetObject("tbFlipY.Image"), System.Drawing.Image)
        Me.tbFlipY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbFlipY.Name = "tbFlipY"
        Me.tbFlipY.Size = New System.Drawing.Size(67, 16)
        Me.tbFlipY.Text = "上下反転"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton8.Text = "切り出す"
        '
        'tbFlipX
        '
        Me.tbFlipX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbFlipX.Image = CType(resources.GetObject("tbFlipX.Image"), System.Drawing.Image)
        Me.tbFlipX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbFlipX.Name = "tbFlipX"
        Me.tbFlipX.Size = New System.Drawing.Size(67, 16)
        Me.tbFlipX.Text = "左右反転"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(67, 6)
        '
        'tbReload
        '
        Me.tbReload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbReload.Image = CType(resources.GetObject("tbReload.Image"), System.Drawing.Image)
        Me.tbReload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbReload.Name = "tbReload"
        Me.tbReload.Size = New System.Drawing.Size(67, 16)
        Me.tbReload.Text = "元に戻す"
        '
        'SO1
        '
        Me.SO1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SO1.Image = CType(resources.GetObject("SO1.Image"), System.Drawing.Image)
        Me.SO1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SO1.Name = "SO1"
        Me.SO1.Size = New System.Drawing.Size(67, 16)
        Me.SO1.Text = "保存"
        Me.SO1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'IL1
        '
        Me.IL1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.IL1.ImageSize = New System.Drawing.Size(16, 16)
        Me.IL1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton9.Text = "開く"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(67, 6)
        '
        'TB1
        '
        Me.TB1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TB1.ImageScalingSize = New System.Drawing.Size(25, 25)
        Me.TB1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton9, Me.tbReload, Me.ToolStripSeparator11, Me.SO1, Me.ToolStripSeparator3, Me.tbLarger, Me.tbSmaller, Me.ToolStripSeparator1, Me.tbRotateL, Me.tbRotateR, Me.ToolStripSeparator8, Me.ToolStripTextBox1, Me.ToolStripButton7, Me.ToolStripSeparator2, Me.tbFlipX, Me.tbFlipY, Me.ToolStripSeparator4, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator7, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator5, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripSeparator6, Me.ToolStripButton8, Me.ToolStripSeparator9, Me.ToolStripButton10, Me.ToolStripSeparator14})
        Me.TB1.Location = New System.Drawing.Point(0, 24)
        Me.TB1.Name = "TB1"
        Me.TB1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TB1.Size = New System.Drawing.Size(70, 542)
        Me.TB1.TabIndex = 2
        Me.TB1.Text = "ToolStrip1"
        '
        'tbLarger
        '
        Me.tbLarger.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbLarger.Image = CType(resources.GetObject("tbLarger.Image"), System.Drawing.Image)
        Me.tbLarger.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbLarger.Name = "tbLarger"
        Me.tbLarger.Size = New System.Drawing.Size(67, 16)
        Me.tbLarger.Text = "拡大"
        '
        'tbSmaller
        '
        Me.tbSmaller.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbSmaller.Image = CType(resources.GetObject("tbSmaller.Image"), System.Drawing.Image)
        Me.tbSmaller.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbSmaller.Name = "tbSmaller"
        Me.tbSmaller.Size = New System.Drawing.Size(67, 16)
        Me.tbSmaller.Text = "縮小"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(67, 6)
        '
        'tbRotateL
        '
        Me.tbRotateL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbRotateL.Image = CType(resources.GetObject("tbRotateL.Image"), System.Drawing.Image)
        Me.tbRotateL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbRotateL.Name = "tbRotateL"
        Me.tbRotateL.Size = New System.Drawing.Size(67, 16)
        Me.tbRotateL.Text = "左に回転"
        '
        'tbRotateR
        '
        Me.tbRotateR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbRotateR.Image = CType(resources.GetObject("tbRotateR.Image"), System.Drawing.Image)
        Me.tbRotateR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbRotateR.Name = "tbRotateR"
        Me.tbRotateR.Size = New System.Drawing.Size(67, 16)
        Me.tbRotateR.Text = "右に回転"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(67, 6)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(65, 19)
        Me.ToolStripTextBox1.Text = "角度入力"
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(67, 16)
        Me.ToolStripButton7.Text = "角度決定"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(67, 6)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "画像 ファイル (*.jpg)|*.jpg|すべてのファイル (*.*)|*.*"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS1, Me.ToolStripSeparator10, Me.TS2, Me.ToolStripSeparator12, Me.TS6, Me.TS3, Me.TS4, Me.ToolStripSeparator13, Me.TS5})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'TS1
        '
        Me.TS1.Name = "TS1"
        Me.TS1.Size = New System.Drawing.Size(174, 22)
        Me.TS1.Text = "開く(&O)"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(171, 6)
        '
        'TS2
        '
        Me.TS2.Name = "TS2"
        Me.TS2.Size = New System.Drawing.Size(174, 22)
        Me.TS2.Text = "名前を付けて保存(&A)"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(171, 6)
        '
        'TS6
        '
        Me.TS6.Name = "TS6"
        Me.TS6.Size = New System.Drawing.Size(174, 22)
        Me.TS6.Text = "印刷設定(&U)"
        '
        'TS3
        '
        Me.TS3.Name = "TS3"
        Me.TS3.Size = New System.Drawing.Size(174, 22)
        Me.TS3.Text = "印刷プレビュー(&B)"
        '
        'TS4
        '
        Me.TS4.Name = "TS4"
        Me.TS4.Size = New System.Drawing.Size(174, 22)
        Me.TS4.Text = "印刷(&P)"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(171, 6)
        '
        'TS5
        '
        Me.TS5.Name = "TS5"
        Me.TS5.Size = New System.Drawing.Size(174, 22)
        Me.TS5.Text = "終了(&X)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS7})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'TS7
        '
        Me.TS7.Name = "TS7"
        Me.TS7.Size = New System.Drawing.Size(171, 22)
        Me.TS7.Text = "バージョン情報(&A)"
        '
        'PN1
        '
        Me.PN1.AllowDrop = True
        Me.PN1.AutoScroll = True
        Me.PN1.AutoSize = True
        Me.PN1.BackColor = System.Drawing.Color.Black
        Me.PN1.Controls.Add(Me.PIC1)
        Me.PN1.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PN1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PN1.Location = New System.Drawing.Point(70, 24)
        Me.PN1.Name = "PN1"
        Me.PN1.Size = New System.Drawing.Size(722, 542)
        Me.PN1.TabIndex = 3
        '
        'PIC1
        '
        Me.PIC1.BackColor = System.Drawing.Color.Black
        Me.PIC1.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PIC1.Location = New System.Drawing.Point(0, 0)
        Me.PIC1.Name = "PIC1"
        Me.PIC1.Size = New System.Drawing.Size(400, 400)
        Me.PIC1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PIC1.TabIndex = 0
        Me.PIC1.TabStop = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.PN1)
        Me.Controls.Add(Me.TB1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "簡易写真編集ソフト"
        Me.TB1.ResumeLayout(False)
        Me.TB1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PN1.ResumeLayout(False)
        Me.PN1.PerformLayout()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbFlipY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbFlipX As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbReload As System.Windows.Forms.ToolStripButton
    Friend WithEvents SO1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents IL1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TB1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbLarger As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbSmaller As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbRotateL As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbRotateR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PN1 As System.Windows.Forms.Panel
    Friend WithEvents PIC1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TS4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TS3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents TS6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator

End Class
