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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.付箋を開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.付箋を終了するToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.立つねこToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモねこToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.灰色ねこToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.寝るねこToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.半ねこToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ねこなしToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.メインToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ログをとるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ログを見るToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ログのクリアToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ログを他の場所に保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.作者のページToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ちょっと広告ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.立山に行こうToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.楽天ショップToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lanvenixでその他のソフトをみるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.作者のその他のソフトを見るToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.すべて終了させるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.閉じるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.立つねこToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモネコToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.灰色ねこToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.寝るねこToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.半ねこToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ねこなしToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 307)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 12)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Label2"
        Me.Label2.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox4.Location = New System.Drawing.Point(15, 37)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(10, 19)
        Me.TextBox4.TabIndex = 19
        Me.TextBox4.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox3.Location = New System.Drawing.Point(53, 12)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(10, 19)
        Me.TextBox3.TabIndex = 18
        Me.TextBox3.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox2.Location = New System.Drawing.Point(15, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(10, 19)
        Me.TextBox2.TabIndex = 17
        Me.TextBox2.Visible = False
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(7, 109)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Sorted = True
        Me.ListBox2.Size = New System.Drawing.Size(72, 40)
        Me.ListBox2.TabIndex = 16
        Me.ListBox2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 569)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 12)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.SystemColors.Info
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(15, 154)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Sorted = True
        Me.ListBox1.Size = New System.Drawing.Size(10, 16)
        Me.ListBox1.TabIndex = 13
        Me.ListBox1.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "dalrabex"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.付箋を開くToolStripMenuItem, Me.付箋を終了するToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(185, 48)
        '
        '付箋を開くToolStripMenuItem
        '
        Me.付箋を開くToolStripMenuItem.Name = "付箋を開くToolStripMenuItem"
        Me.付箋を開くToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.付箋を開くToolStripMenuItem.Text = "ふなせんを開く"
        '
        '付箋を終了するToolStripMenuItem1
        '
        Me.付箋を終了するToolStripMenuItem1.Name = "付箋を終了するToolStripMenuItem1"
        Me.付箋を終了するToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.付箋を終了するToolStripMenuItem1.Text = "ふなせんを終了する"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(322, 267)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(102, 26)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "ペタリと貼る"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Snow
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox1.Location = New System.Drawing.Point(225, 59)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(199, 194)
        Me.TextBox1.TabIndex = 11
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.編集ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(283, 33)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(52, 26)
        Me.MenuStrip1.TabIndex = 21
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.立つねこToolStripMenuItem, Me.メモねこToolStripMenuItem, Me.灰色ねこToolStripMenuItem, Me.寝るねこToolStripMenuItem, Me.半ねこToolStripMenuItem, Me.ねこなしToolStripMenuItem})
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.編集ToolStripMenuItem.Text = "編集"
        '
        '立つねこToolStripMenuItem
        '
        Me.立つねこToolStripMenuItem.Checked = True
        Me.立つねこToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.立つねこToolStripMenuItem.Name = "立つねこToolStripMenuItem"
        Me.立つねこToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.立つねこToolStripMenuItem.Text = "立つねこ"
        '
        'メモねこToolStripMenuItem
        '
        Me.メモねこToolStripMenuItem.Name = "メモねこToolStripMenuItem"
        Me.メモねこToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.メモねこToolStripMenuItem.Text = "メモねこ"
        '
        '灰色ねこToolStripMenuItem
        '
        Me.灰色ねこToolStripMenuItem.Name = "灰色ねこToolStripMenuItem"
        Me.灰色ねこToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.灰色ねこToolStripMenuItem.Text = "灰色ねこ"
        '
        '寝るねこToolStripMenuItem
        '
        Me.寝るねこToolStripMenuItem.Name = "寝るねこToolStripMenuItem"
        Me.寝るねこToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.寝るねこToolStripMenuItem.Text = "寝るねこ"
        '
        '半ねこToolStripMenuItem
        '
        Me.半ねこToolStripMenuItem.Name = "半ねこToolStripMenuItem"
        Me.半ねこToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.半ねこToolStripMenuItem.Text = "半ねこ"
        '
        'ねこなしToolStripMenuItem
        '
        Me.ねこなしToolStripMenuItem.Name = "ねこなしToolStripMenuItem"
        Me.ねこなしToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.ねこなしToolStripMenuItem.Text = "ねこなし"
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox5.Location = New System.Drawing.Point(53, 37)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(10, 19)
        Me.TextBox5.TabIndex = 22
        Me.TextBox5.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(398, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 34)
        Me.Label3.TabIndex = 23
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Snow
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(372, 178)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(52, 75)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(143, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 12)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Label4"
        Me.Label4.Visible = False
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MenuStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.メインToolStripMenuItem})
        Me.MenuStrip2.Location = New System.Drawing.Point(225, 33)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(156, 26)
        Me.MenuStrip2.TabIndex = 26
        '
        'メインToolStripMenuItem
        '
        Me.メインToolStripMenuItem.Checked = True
        Me.メインToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.メインToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ログをとるToolStripMenuItem, Me.ログを見るToolStripMenuItem1, Me.ログのクリアToolStripMenuItem, Me.ログを他の場所に保存ToolStripMenuItem, Me.ToolStripMenuItem1, Me.作者のページToolStripMenuItem, Me.ちょっと広告ToolStripMenuItem, Me.ToolStripMenuItem2, Me.すべて終了させるToolStripMenuItem, Me.閉じるToolStripMenuItem})
        Me.メインToolStripMenuItem.Name = "メインToolStripMenuItem"
        Me.メインToolStripMenuItem.Size = New System.Drawing.Size(56, 22)
        Me.メインToolStripMenuItem.Text = "メイン"
        '
        'ログをとるToolStripMenuItem
        '
        Me.ログをとるToolStripMenuItem.Checked = True
        Me.ログをとるToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ログをとるToolStripMenuItem.Name = "ログをとるToolStripMenuItem"
        Me.ログをとるToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ログをとるToolStripMenuItem.Text = "ログをとる"
        '
        'ログを見るToolStripMenuItem1
        '
        Me.ログを見るToolStripMenuItem1.Name = "ログを見るToolStripMenuItem1"
        Me.ログを見るToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
        Me.ログを見るToolStripMenuItem1.Text = "ログを見る"
        '
        'ログのクリアToolStripMenuItem
        '
        Me.ログのクリアToolStripMenuItem.Name = "ログのクリアToolStripMenuItem"
        Me.ログのクリアToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ログのクリアToolStripMenuItem.Text = "ログのクリア"
        '
        'ログを他の場所に保存ToolStripMenuItem
        '
        Me.ログを他の場所に保存ToolStripMenuItem.Name = "ログを他の場所に保存ToolStripMenuItem"
        Me.ログを他の場所に保存ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ログを他の場所に保存ToolStripMenuItem.Text = "ログを他の場所に保存"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(193, 6)
        '
        '作者のページToolStripMenuItem
        '
        Me.作者のページToolStripMenuItem.Name = "作者のページToolStripMenuItem"
        Me.作者のページToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.作者のページToolStripMenuItem.Text = "作者のページ"
        Me.作者のページToolStripMenuItem.ToolTipText = "作者のブログ「ふなーの絵日記」見てね♪"
        '
        'ちょっと広告ToolStripMenuItem
        '
        Me.ちょっと広告ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.立山に行こうToolStripMenuItem, Me.楽天ショップToolStripMenuItem, Me.lanvenixでその他のソフトをみるToolStripMenuItem, Me.ToolStripMenuItem3, Me.作者のその他のソフトを見るToolStripMenuItem})
        Me.ちょっと広告ToolStripMenuItem.Name = "ちょっと広告ToolStripMenuItem"
        Me.ちょっと広告ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ちょっと広告ToolStripMenuItem.Text = "ちょっと広告"
        '
        '立山に行こうToolStripMenuItem
        '
        Me.立山に行こうToolStripMenuItem.Name = "立山に行こうToolStripMenuItem"
        Me.立山に行こうToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.立山に行こうToolStripMenuItem.Text = "立山に行こう！-雲の上を散歩しよう-"
        Me.立山に行こうToolStripMenuItem.ToolTipText = "立山のふもとから地元情報発信中☆"
        '
        '楽天ショップToolStripMenuItem
        '
        Me.楽天ショップToolStripMenuItem.Name = "楽天ショップToolStripMenuItem"
        Me.楽天ショップToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.楽天ショップToolStripMenuItem.Text = "楽天ショップ・パザックにとぶ"
        '
        'lanvenixでその他のソフトをみるToolStripMenuItem
        '
        Me.lanvenixでその他のソフトをみるToolStripMenuItem.Name = "lanvenixでその他のソフトをみるToolStripMenuItem"
        Me.lanvenixでその他のソフトをみるToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.lanvenixでその他のソフトをみるToolStripMenuItem.Text = "lanvenixにとぶ"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(275, 6)
        '
        '作者のその他のソフトを見るToolStripMenuItem
        '
        Me.作者のその他のソフトを見るToolStripMenuItem.Name = "作者のその他のソフトを見るToolStripMenuItem"
        Me.作者のその他のソフトを見るToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.作者のその他のソフトを見るToolStripMenuItem.Text = "作者のその他のソフトを見る"
        Me.作者のその他のソフトを見るToolStripMenuItem.ToolTipText = "ネコタイムがおすすめ！"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(193, 6)
        '
        'すべて終了させるToolStripMenuItem
        '
        Me.すべて終了させるToolStripMenuItem.Name = "すべて終了させるToolStripMenuItem"
        Me.すべて終了させるToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.すべて終了させるToolStripMenuItem.Text = "すべて終了させる"
        '
        '閉じるToolStripMenuItem
        '
        Me.閉じるToolStripMenuItem.Name = "閉じるToolStripMenuItem"
        Me.閉じるToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.閉じるToolStripMenuItem.Text = "閉じる"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.立つねこToolStripMenuItem1, Me.メモネコToolStripMenuItem, Me.灰色ねこToolStripMenuItem1, Me.寝るねこToolStripMenuItem1, Me.半ねこToolStripMenuItem1, Me.ねこなしToolStripMenuItem1})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(125, 136)
        '
        '立つねこToolStripMenuItem1
        '
        Me.立つねこToolStripMenuItem1.Name = "立つねこToolStripMenuItem1"
        Me.立つねこToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.立つねこToolStripMenuItem1.Text = "立つねこ"
        '
        'メモネコToolStripMenuItem
        '
        Me.メモネコToolStripMenuItem.Name = "メモネコToolStripMenuItem"
        Me.メモネコToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.メモネコToolStripMenuItem.Text = "メモねこ"
        '
        '灰色ねこToolStripMenuItem1
        '
        Me.灰色ねこToolStripMenuItem1.Name = "灰色ねこToolStripMenuItem1"
        Me.灰色ねこToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.灰色ねこToolStripMenuItem1.Text = "灰色ねこ"
        '
        '寝るねこToolStripMenuItem1
        '
        Me.寝るねこToolStripMenuItem1.Name = "寝るねこToolStripMenuItem1"
        Me.寝るねこToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.寝るねこToolStripMenuItem1.Text = "寝るねこ"
        '
        '半ねこToolStripMenuItem1
        '
        Me.半ねこToolStripMenuItem1.Name = "半ねこToolStripMenuItem1"
        Me.半ねこToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.半ねこToolStripMenuItem1.Text = "半ねこ"
        '
        'ねこなしToolStripMenuItem1
        '
        Me.ねこなしToolStripMenuItem1.Name = "ねこなしToolStripMenuItem1"
        Me.ねこなしToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.ねこなしToolStripMenuItem1.Text = "ねこなし"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(196, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 12)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Label5"
        Me.Label5.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(450, 325)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ListBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "dalrabex"
        Me.TransparencyKey = System.Drawing.Color.White
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 立つねこToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メモねこToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents 灰色ねこToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 寝るねこToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 半ねこToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ねこなしToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 付箋を開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 付箋を終了するToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents メインToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 閉じるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents すべて終了させるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ログをとるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ログを見るToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ログのクリアToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ログを他の場所に保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 立つねこToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メモネコToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 灰色ねこToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 寝るねこToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 半ねこToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ねこなしToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ちょっと広告ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 楽天ショップToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lanvenixでその他のソフトをみるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 作者のその他のソフトを見るToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 立山に行こうToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 作者のページToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


End Class
