Partial Class 窓2
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(窓2))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.処理中 = New System.Windows.Forms.Panel()
        Me.処理中PIC = New System.Windows.Forms.PictureBox()
        Me.SORTPNL = New System.Windows.Forms.Panel()
        Me.SORTBOX = New System.Windows.Forms.ComboBox()
        Me.CBOXPNL = New System.Windows.Forms.Panel()
        Me.CBOXSW = New System.Windows.Forms.Button()
        Me.CBOX1 = New System.Windows.Forms.ComboBox()
        Me.連動SW = New System.Windows.Forms.Button()
        Me.TC = New System.Windows.Forms.TabControl()
        Me.TP1 = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DirListBox1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox()
        Me.MenuDirB = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.フォルダ作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダー貼付ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダ削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダ名変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル貼付ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダマルチ選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DriveListBox1 = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ListBox5 = New System.Windows.Forms.ListBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.FileListBox1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ListBox6 = New System.Windows.Forms.ListBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.FileListBox2 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
        Me.TP2 = New System.Windows.Forms.TabPage()
        Me.PBASE = New System.Windows.Forms.Panel()
        Me.VSBASE = New System.Windows.Forms.Panel()
        Me.VSB = New System.Windows.Forms.VScrollBar()
        Me.VSBSW2 = New System.Windows.Forms.Button()
        Me.VSBSW1 = New System.Windows.Forms.Button()
        Me.TP3 = New System.Windows.Forms.TabPage()
        Me.BUFF = New System.Windows.Forms.DataGridView()
        Me.C00 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C05 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C06 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuListB = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ファイルコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル貼付ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル名変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.画像表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BKBUFF = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BLKTBL = New System.Windows.Forms.DataGridView()
        Me.B00 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B06 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BBTBL = New System.Windows.Forms.DataGridView()
        Me.T00 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.T01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.T02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.T03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PICIN2 = New System.Windows.Forms.PictureBox()
        Me.PICIN = New System.Windows.Forms.PictureBox()
        Me.MENU1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Dir構成isb読込ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Dir構成isb保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.強制PAT作成読込ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Format切替ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Format作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Format読込ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.画像ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.戻りToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HELPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPIC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BLK登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BLK解除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.全選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択解除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.再選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択画像仮置き追加ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択画像表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.選択画像削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.右90回転ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.左90回転ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.左右反転ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上下反転ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.名前変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.名前連番変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.類似画BLK登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.同一画像削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.強制PAT作成読込ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.画像編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.リンク変換ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.STDSP1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.STDSP2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.STDSP3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.STDSP = New System.Windows.Forms.StatusStrip()
        Me.STDSP4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.STDSP5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PROCBAR = New System.Windows.Forms.ProgressBar()
        Me.SBTNS = New System.Windows.Forms.Panel()
        Me.SBTN5 = New System.Windows.Forms.Button()
        Me.SBTN4 = New System.Windows.Forms.Button()
        Me.SBTN3 = New System.Windows.Forms.Button()
        Me.SBTN2 = New System.Windows.Forms.Button()
        Me.SBTN1 = New System.Windows.Forms.Button()
        Me.BLKOUT = New System.Windows.Forms.Button()
        Me.BLKIN = New System.Windows.Forms.Button()
        Me.フォルダ警告 = New System.Windows.Forms.Label()
        Me.処理中.SuspendLayout()
        CType(Me.処理中PIC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SORTPNL.SuspendLayout()
        Me.CBOXPNL.SuspendLayout()
        Me.TC.SuspendLayout()
        Me.TP1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.MenuDirB.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TP2.SuspendLayout()
        Me.VSBASE.SuspendLayout()
        Me.TP3.SuspendLayout()
        CType(Me.BUFF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuListB.SuspendLayout()
        CType(Me.BKBUFF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLKTBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BBTBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICIN2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MENU1.SuspendLayout()
        Me.MenuPIC.SuspendLayout()
        Me.STDSP.SuspendLayout()
        Me.SBTNS.SuspendLayout()
        Me.SuspendLayout()
        '
        '処理中
        '
        Me.処理中.Controls.Add(Me.処理中PIC)
        Me.処理中.Location = New System.Drawing.Point(325, 482)
        Me.処理中.Name = "処理中"
        Me.処理中.Size = New System.Drawing.Size(150, 100)
        Me.処理中.TabIndex = 47
        Me.処理中.Visible = False
        '
        '処理中PIC
        '
        Me.処理中PIC.BackColor = System.Drawing.Color.LightCoral
        Me.処理中PIC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.処理中PIC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.処理中PIC.Image = CType(resources.GetObject("処理中PIC.Image"), System.Drawing.Image)
        Me.処理中PIC.Location = New System.Drawing.Point(0, 0)
        Me.処理中PIC.Name = "処理中PIC"
        Me.処理中PIC.Size = New System.Drawing.Size(150, 100)
        Me.処理中PIC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.処理中PIC.TabIndex = 20
        Me.処理中PIC.TabStop = False
        '
        'SORTPNL
        '
        Me.SORTPNL.Controls.Add(Me.SORTBOX)
        Me.SORTPNL.Location = New System.Drawing.Point(290, 26)
        Me.SORTPNL.Name = "SORTPNL"
        Me.SORTPNL.Size = New System.Drawing.Size(90, 19)
        Me.SORTPNL.TabIndex = 46
        '
        'SORTBOX
        '
        Me.SORTBOX.FormattingEnabled = True
        Me.SORTBOX.Location = New System.Drawing.Point(5, 0)
        Me.SORTBOX.Name = "SORTBOX"
        Me.SORTBOX.Size = New System.Drawing.Size(80, 20)
        Me.SORTBOX.TabIndex = 17
        '
        'CBOXPNL
        '
        Me.CBOXPNL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBOXPNL.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.CBOXPNL.Controls.Add(Me.CBOXSW)
        Me.CBOXPNL.Controls.Add(Me.CBOX1)
        Me.CBOXPNL.Location = New System.Drawing.Point(291, 0)
        Me.CBOXPNL.Name = "CBOXPNL"
        Me.CBOXPNL.Size = New System.Drawing.Size(114, 24)
        Me.CBOXPNL.TabIndex = 44
        Me.CBOXPNL.Visible = False
        '
        'CBOXSW
        '
        Me.CBOXSW.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CBOXSW.Location = New System.Drawing.Point(77, 2)
        Me.CBOXSW.Name = "CBOXSW"
        Me.CBOXSW.Size = New System.Drawing.Size(33, 19)
        Me.CBOXSW.TabIndex = 10
        Me.CBOXSW.Text = "CLR"
        Me.CBOXSW.UseVisualStyleBackColor = True
        '
        'CBOX1
        '
        Me.CBOX1.FormattingEnabled = True
        Me.CBOX1.Location = New System.Drawing.Point(3, 2)
        Me.CBOX1.MaxDropDownItems = 20
        Me.CBOX1.Name = "CBOX1"
        Me.CBOX1.Size = New System.Drawing.Size(72, 20)
        Me.CBOX1.TabIndex = 9
        '
        '連動SW
        '
        Me.連動SW.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.連動SW.BackColor = System.Drawing.Color.LightSteelBlue
        Me.連動SW.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.連動SW.Location = New System.Drawing.Point(753, 2)
        Me.連動SW.Name = "連動SW"
        Me.連動SW.Size = New System.Drawing.Size(55, 20)
        Me.連動SW.TabIndex = 41
        Me.連動SW.Text = "連動▼"
        Me.連動SW.UseVisualStyleBackColor = False
        '
        'TC
        '
        Me.TC.Controls.Add(Me.TP1)
        Me.TC.Controls.Add(Me.TP2)
        Me.TC.Controls.Add(Me.TP3)
        Me.TC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC.Location = New System.Drawing.Point(0, 26)
        Me.TC.Name = "TC"
        Me.TC.SelectedIndex = 0
        Me.TC.Size = New System.Drawing.Size(809, 513)
        Me.TC.TabIndex = 40
        '
        'TP1
        '
        Me.TP1.Controls.Add(Me.SplitContainer1)
        Me.TP1.Location = New System.Drawing.Point(4, 22)
        Me.TP1.Name = "TP1"
        Me.TP1.Padding = New System.Windows.Forms.Padding(3)
        Me.TP1.Size = New System.Drawing.Size(801, 487)
        Me.TP1.TabIndex = 0
        Me.TP1.Text = "Dir"
        Me.TP1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DirListBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DriveListBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.フォルダ警告)
        Me.SplitContainer1.Panel2.Controls.Add(Me.FileListBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ListBox4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.FileListBox2)
        Me.SplitContainer1.Size = New System.Drawing.Size(795, 481)
        Me.SplitContainer1.SplitterDistance = 367
        Me.SplitContainer1.TabIndex = 0
        '
        'DirListBox1
        '
        Me.DirListBox1.ContextMenuStrip = Me.MenuDirB
        Me.DirListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirListBox1.FormattingEnabled = True
        Me.DirListBox1.IntegralHeight = False
        Me.DirListBox1.Location = New System.Drawing.Point(0, 20)
        Me.DirListBox1.Name = "DirListBox1"
        Me.DirListBox1.Size = New System.Drawing.Size(365, 235)
        Me.DirListBox1.TabIndex = 1
        '
        'MenuDirB
        '
        Me.MenuDirB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.フォルダ作成ToolStripMenuItem, Me.フォルダコピーToolStripMenuItem, Me.フォルダー貼付ToolStripMenuItem, Me.フォルダ削除ToolStripMenuItem, Me.フォルダ名変更ToolStripMenuItem, Me.ファイル貼付ToolStripMenuItem1, Me.フォルダマルチ選択ToolStripMenuItem})
        Me.MenuDirB.Name = "MenuDirB"
        Me.MenuDirB.Size = New System.Drawing.Size(185, 158)
        '
        'フォルダ作成ToolStripMenuItem
        '
        Me.フォルダ作成ToolStripMenuItem.Name = "フォルダ作成ToolStripMenuItem"
        Me.フォルダ作成ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.フォルダ作成ToolStripMenuItem.Text = "フォルダ作成"
        '
        'フォルダコピーToolStripMenuItem
        '
        Me.フォルダコピーToolStripMenuItem.Name = "フォルダコピーToolStripMenuItem"
        Me.フォルダコピーToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.フォルダコピーToolStripMenuItem.Text = "フォルダコピー"
        '
        'フォルダー貼付ToolStripMenuItem
        '
        Me.フォルダー貼付ToolStripMenuItem.Name = "フォルダー貼付ToolStripMenuItem"
        Me.フォルダー貼付ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.フォルダー貼付ToolStripMenuItem.Text = "フォルダ貼付"
        '
        'フォルダ削除ToolStripMenuItem
        '
        Me.フォルダ削除ToolStripMenuItem.Name = "フォルダ削除ToolStripMenuItem"
        Me.フォルダ削除ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.フォルダ削除ToolStripMenuItem.Text = "フォルダ削除"
        '
        'フォルダ名変更ToolStripMenuItem
        '
        Me.フォルダ名変更ToolStripMenuItem.Name = "フォルダ名変更ToolStripMenuItem"
        Me.フォルダ名変更ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.フォルダ名変更ToolStripMenuItem.Text = "フォルダ名変更"
        '
        'ファイル貼付ToolStripMenuItem1
        '
        Me.ファイル貼付ToolStripMenuItem1.Name = "ファイル貼付ToolStripMenuItem1"
        Me.ファイル貼付ToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.ファイル貼付ToolStripMenuItem1.Text = "ファイル貼付"
        '
        'フォルダマルチ選択ToolStripMenuItem
        '
        Me.フォルダマルチ選択ToolStripMenuItem.Name = "フォルダマルチ選択ToolStripMenuItem"
        Me.フォルダマルチ選択ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.フォルダマルチ選択ToolStripMenuItem.Text = "フォルダマルチ選択"
        '
        'DriveListBox1
        '
        Me.DriveListBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DriveListBox1.FormattingEnabled = True
        Me.DriveListBox1.Location = New System.Drawing.Point(0, 0)
        Me.DriveListBox1.Name = "DriveListBox1"
        Me.DriveListBox1.Size = New System.Drawing.Size(365, 20)
        Me.DriveListBox1.TabIndex = 0
        '
        'ListBox2
        '
        Me.ListBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(0, 255)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(365, 112)
        Me.ListBox2.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ListBox5)
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 367)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(365, 112)
        Me.Panel1.TabIndex = 6
        '
        'ListBox5
        '
        Me.ListBox5.Dock = System.Windows.Forms.DockStyle.Right
        Me.ListBox5.FormattingEnabled = True
        Me.ListBox5.ItemHeight = 12
        Me.ListBox5.Location = New System.Drawing.Point(293, 0)
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.Size = New System.Drawing.Size(72, 112)
        Me.ListBox5.TabIndex = 5
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(0, 0)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(365, 112)
        Me.ListBox1.TabIndex = 4
        '
        'FileListBox1
        '
        Me.FileListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileListBox1.FormattingEnabled = True
        Me.FileListBox1.Location = New System.Drawing.Point(0, 0)
        Me.FileListBox1.Name = "FileListBox1"
        Me.FileListBox1.Pattern = "*.*"
        Me.FileListBox1.Size = New System.Drawing.Size(422, 244)
        Me.FileListBox1.TabIndex = 0
        '
        'ListBox4
        '
        Me.ListBox4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.ItemHeight = 12
        Me.ListBox4.Location = New System.Drawing.Point(0, 255)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(422, 112)
        Me.ListBox4.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ListBox6)
        Me.Panel2.Controls.Add(Me.ListBox3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 367)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(422, 112)
        Me.Panel2.TabIndex = 7
        '
        'ListBox6
        '
        Me.ListBox6.Dock = System.Windows.Forms.DockStyle.Right
        Me.ListBox6.FormattingEnabled = True
        Me.ListBox6.ItemHeight = 12
        Me.ListBox6.Location = New System.Drawing.Point(350, 0)
        Me.ListBox6.Name = "ListBox6"
        Me.ListBox6.Size = New System.Drawing.Size(72, 112)
        Me.ListBox6.TabIndex = 6
        '
        'ListBox3
        '
        Me.ListBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.ItemHeight = 12
        Me.ListBox3.Location = New System.Drawing.Point(0, 0)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(422, 112)
        Me.ListBox3.TabIndex = 5
        '
        'FileListBox2
        '
        Me.FileListBox2.FormattingEnabled = True
        Me.FileListBox2.Location = New System.Drawing.Point(126, 149)
        Me.FileListBox2.Name = "FileListBox2"
        Me.FileListBox2.Pattern = "*.*"
        Me.FileListBox2.Size = New System.Drawing.Size(128, 52)
        Me.FileListBox2.TabIndex = 8
        '
        'TP2
        '
        Me.TP2.Controls.Add(Me.PBASE)
        Me.TP2.Controls.Add(Me.VSBASE)
        Me.TP2.Location = New System.Drawing.Point(4, 22)
        Me.TP2.Name = "TP2"
        Me.TP2.Padding = New System.Windows.Forms.Padding(3)
        Me.TP2.Size = New System.Drawing.Size(801, 487)
        Me.TP2.TabIndex = 1
        Me.TP2.Text = "Images"
        Me.TP2.UseVisualStyleBackColor = True
        '
        'PBASE
        '
        Me.PBASE.AllowDrop = True
        Me.PBASE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PBASE.Location = New System.Drawing.Point(3, 3)
        Me.PBASE.Name = "PBASE"
        Me.PBASE.Size = New System.Drawing.Size(775, 481)
        Me.PBASE.TabIndex = 4
        '
        'VSBASE
        '
        Me.VSBASE.Controls.Add(Me.VSB)
        Me.VSBASE.Controls.Add(Me.VSBSW2)
        Me.VSBASE.Controls.Add(Me.VSBSW1)
        Me.VSBASE.Dock = System.Windows.Forms.DockStyle.Right
        Me.VSBASE.Location = New System.Drawing.Point(778, 3)
        Me.VSBASE.Name = "VSBASE"
        Me.VSBASE.Size = New System.Drawing.Size(20, 481)
        Me.VSBASE.TabIndex = 3
        Me.VSBASE.Visible = False
        '
        'VSB
        '
        Me.VSB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VSB.Location = New System.Drawing.Point(0, 30)
        Me.VSB.Name = "VSB"
        Me.VSB.Size = New System.Drawing.Size(20, 421)
        Me.VSB.TabIndex = 2
        '
        'VSBSW2
        '
        Me.VSBSW2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.VSBSW2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.VSBSW2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VSBSW2.Location = New System.Drawing.Point(0, 451)
        Me.VSBSW2.Name = "VSBSW2"
        Me.VSBSW2.Size = New System.Drawing.Size(20, 30)
        Me.VSBSW2.TabIndex = 1
        Me.VSBSW2.Text = "▼▼"
        Me.VSBSW2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.VSBSW2.UseVisualStyleBackColor = False
        '
        'VSBSW1
        '
        Me.VSBSW1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.VSBSW1.Dock = System.Windows.Forms.DockStyle.Top
        Me.VSBSW1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VSBSW1.Location = New System.Drawing.Point(0, 0)
        Me.VSBSW1.Name = "VSBSW1"
        Me.VSBSW1.Size = New System.Drawing.Size(20, 30)
        Me.VSBSW1.TabIndex = 0
        Me.VSBSW1.Text = "▲▲"
        Me.VSBSW1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.VSBSW1.UseVisualStyleBackColor = False
        '
        'TP3
        '
        Me.TP3.Controls.Add(Me.BUFF)
        Me.TP3.Location = New System.Drawing.Point(4, 22)
        Me.TP3.Name = "TP3"
        Me.TP3.Padding = New System.Windows.Forms.Padding(3)
        Me.TP3.Size = New System.Drawing.Size(801, 487)
        Me.TP3.TabIndex = 2
        Me.TP3.Text = "Files"
        Me.TP3.UseVisualStyleBackColor = True
        '
        'BUFF
        '
        Me.BUFF.AllowUserToAddRows = False
        Me.BUFF.AllowUserToDeleteRows = False
        Me.BUFF.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BUFF.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.BUFF.ColumnHeadersHeight = 20
        Me.BUFF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.BUFF.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C00, Me.C01, Me.C02, Me.C03, Me.C04, Me.C05, Me.C06, Me.C07, Me.C08, Me.C09, Me.C10, Me.C11, Me.C12, Me.C13, Me.C14, Me.C15, Me.C16, Me.C17})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BUFF.DefaultCellStyle = DataGridViewCellStyle9
        Me.BUFF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BUFF.Location = New System.Drawing.Point(3, 3)
        Me.BUFF.Name = "BUFF"
        Me.BUFF.ReadOnly = True
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BUFF.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.BUFF.RowHeadersVisible = False
        Me.BUFF.RowHeadersWidth = 50
        Me.BUFF.RowTemplate.Height = 21
        Me.BUFF.Size = New System.Drawing.Size(795, 481)
        Me.BUFF.TabIndex = 1
        '
        'C00
        '
        Me.C00.HeaderText = "SEL"
        Me.C00.Name = "C00"
        Me.C00.ReadOnly = True
        Me.C00.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C00.Width = 50
        '
        'C01
        '
        Me.C01.HeaderText = "INO"
        Me.C01.Name = "C01"
        Me.C01.ReadOnly = True
        Me.C01.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C01.Width = 50
        '
        'C02
        '
        Me.C02.HeaderText = "BLK"
        Me.C02.Name = "C02"
        Me.C02.ReadOnly = True
        Me.C02.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C02.Width = 45
        '
        'C03
        '
        Me.C03.HeaderText = "FileName"
        Me.C03.Name = "C03"
        Me.C03.ReadOnly = True
        '
        'C04
        '
        Me.C04.HeaderText = "更新日時"
        Me.C04.Name = "C04"
        Me.C04.ReadOnly = True
        Me.C04.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C04.Width = 120
        '
        'C05
        '
        DataGridViewCellStyle8.Format = "N0"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.C05.DefaultCellStyle = DataGridViewCellStyle8
        Me.C05.HeaderText = "Size(B)"
        Me.C05.Name = "C05"
        Me.C05.ReadOnly = True
        Me.C05.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C05.Width = 65
        '
        'C06
        '
        Me.C06.HeaderText = "Xsize"
        Me.C06.Name = "C06"
        Me.C06.ReadOnly = True
        Me.C06.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C06.Width = 50
        '
        'C07
        '
        Me.C07.HeaderText = "Ysize"
        Me.C07.Name = "C07"
        Me.C07.ReadOnly = True
        Me.C07.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C07.Width = 50
        '
        'C08
        '
        Me.C08.HeaderText = "選択"
        Me.C08.Name = "C08"
        Me.C08.ReadOnly = True
        Me.C08.Width = 40
        '
        'C09
        '
        Me.C09.HeaderText = "CRC"
        Me.C09.Name = "C09"
        Me.C09.ReadOnly = True
        Me.C09.Width = 50
        '
        'C10
        '
        Me.C10.HeaderText = "CODE"
        Me.C10.Name = "C10"
        Me.C10.ReadOnly = True
        Me.C10.Width = 50
        '
        'C11
        '
        Me.C11.HeaderText = "CCODE"
        Me.C11.Name = "C11"
        Me.C11.ReadOnly = True
        '
        'C12
        '
        Me.C12.HeaderText = "CDIR"
        Me.C12.Name = "C12"
        Me.C12.ReadOnly = True
        '
        'C13
        '
        Me.C13.HeaderText = "SDIR"
        Me.C13.Name = "C13"
        Me.C13.ReadOnly = True
        '
        'C14
        '
        Me.C14.HeaderText = "CPAT"
        Me.C14.Name = "C14"
        Me.C14.ReadOnly = True
        '
        'C15
        '
        Me.C15.HeaderText = "SPC"
        Me.C15.Name = "C15"
        Me.C15.ReadOnly = True
        '
        'C16
        '
        Me.C16.HeaderText = "PATH"
        Me.C16.Name = "C16"
        Me.C16.ReadOnly = True
        Me.C16.Width = 50
        '
        'C17
        '
        Me.C17.HeaderText = "OLD"
        Me.C17.Name = "C17"
        Me.C17.ReadOnly = True
        Me.C17.Width = 50
        '
        'MenuListB
        '
        Me.MenuListB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルコピーToolStripMenuItem, Me.ファイル貼付ToolStripMenuItem, Me.ファイル削除ToolStripMenuItem, Me.ファイル名変更ToolStripMenuItem, Me.画像表示ToolStripMenuItem})
        Me.MenuListB.Name = "MenuListB"
        Me.MenuListB.Size = New System.Drawing.Size(161, 114)
        '
        'ファイルコピーToolStripMenuItem
        '
        Me.ファイルコピーToolStripMenuItem.Name = "ファイルコピーToolStripMenuItem"
        Me.ファイルコピーToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ファイルコピーToolStripMenuItem.Text = "ファイルコピー"
        '
        'ファイル貼付ToolStripMenuItem
        '
        Me.ファイル貼付ToolStripMenuItem.Name = "ファイル貼付ToolStripMenuItem"
        Me.ファイル貼付ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ファイル貼付ToolStripMenuItem.Text = "ファイル貼付"
        '
        'ファイル削除ToolStripMenuItem
        '
        Me.ファイル削除ToolStripMenuItem.Name = "ファイル削除ToolStripMenuItem"
        Me.ファイル削除ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ファイル削除ToolStripMenuItem.Text = "ファイル削除"
        '
        'ファイル名変更ToolStripMenuItem
        '
        Me.ファイル名変更ToolStripMenuItem.Name = "ファイル名変更ToolStripMenuItem"
        Me.ファイル名変更ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ファイル名変更ToolStripMenuItem.Text = "ファイル名変更"
        '
        '画像表示ToolStripMenuItem
        '
        Me.画像表示ToolStripMenuItem.Name = "画像表示ToolStripMenuItem"
        Me.画像表示ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.画像表示ToolStripMenuItem.Text = "画像表示"
        '
        'BKBUFF
        '
        Me.BKBUFF.AllowUserToAddRows = False
        Me.BKBUFF.AllowUserToDeleteRows = False
        Me.BKBUFF.AllowUserToResizeRows = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BKBUFF.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.BKBUFF.ColumnHeadersHeight = 20
        Me.BKBUFF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.BKBUFF.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.Column1})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BKBUFF.DefaultCellStyle = DataGridViewCellStyle15
        Me.BKBUFF.Location = New System.Drawing.Point(4, 421)
        Me.BKBUFF.Name = "BKBUFF"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BKBUFF.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.BKBUFF.RowHeadersVisible = False
        Me.BKBUFF.RowHeadersWidth = 50
        Me.BKBUFF.RowTemplate.Height = 21
        Me.BKBUFF.Size = New System.Drawing.Size(793, 73)
        Me.BKBUFF.TabIndex = 1
        Me.BKBUFF.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "SEL"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "INO"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.Width = 50
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "BLK"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.Width = 45
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "FileName"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "更新日時"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.Width = 120
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle14.Format = "N0"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn6.HeaderText = "Size(B)"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.Width = 65
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Xsize"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.Width = 50
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Ysize"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.Width = 50
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "選択"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 40
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "CRC"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 50
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "CODE"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Width = 50
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "CCODE"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "CDIR"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "SDIR"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "CPAT"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "SPC"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "PATH"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "OLD"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 50
        '
        'BLKTBL
        '
        Me.BLKTBL.AllowUserToAddRows = False
        Me.BLKTBL.AllowUserToDeleteRows = False
        Me.BLKTBL.AllowUserToResizeColumns = False
        Me.BLKTBL.AllowUserToResizeRows = False
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BLKTBL.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.BLKTBL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.BLKTBL.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.B00, Me.B01, Me.B02, Me.B03, Me.B04, Me.B5, Me.B06, Me.B07, Me.B08, Me.B09, Me.B10})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BLKTBL.DefaultCellStyle = DataGridViewCellStyle6
        Me.BLKTBL.Location = New System.Drawing.Point(4, 341)
        Me.BLKTBL.Name = "BLKTBL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BLKTBL.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.BLKTBL.RowHeadersVisible = False
        Me.BLKTBL.RowTemplate.Height = 21
        Me.BLKTBL.Size = New System.Drawing.Size(456, 74)
        Me.BLKTBL.TabIndex = 33
        Me.BLKTBL.Visible = False
        '
        'B00
        '
        Me.B00.HeaderText = "B00"
        Me.B00.Name = "B00"
        Me.B00.Width = 40
        '
        'B01
        '
        Me.B01.HeaderText = "B01"
        Me.B01.Name = "B01"
        Me.B01.Width = 40
        '
        'B02
        '
        Me.B02.HeaderText = "B02"
        Me.B02.Name = "B02"
        Me.B02.Width = 40
        '
        'B03
        '
        Me.B03.HeaderText = "B03"
        Me.B03.Name = "B03"
        Me.B03.Width = 40
        '
        'B04
        '
        Me.B04.HeaderText = "B04"
        Me.B04.Name = "B04"
        Me.B04.Width = 40
        '
        'B5
        '
        Me.B5.HeaderText = "B05"
        Me.B5.Name = "B5"
        Me.B5.Width = 40
        '
        'B06
        '
        Me.B06.HeaderText = "B06"
        Me.B06.Name = "B06"
        Me.B06.Width = 40
        '
        'B07
        '
        Me.B07.HeaderText = "B07"
        Me.B07.Name = "B07"
        Me.B07.Width = 40
        '
        'B08
        '
        Me.B08.HeaderText = "B08"
        Me.B08.Name = "B08"
        Me.B08.Width = 40
        '
        'B09
        '
        Me.B09.HeaderText = "B09"
        Me.B09.Name = "B09"
        Me.B09.Width = 40
        '
        'B10
        '
        Me.B10.HeaderText = "B10"
        Me.B10.Name = "B10"
        Me.B10.Width = 40
        '
        'BBTBL
        '
        Me.BBTBL.AllowUserToAddRows = False
        Me.BBTBL.AllowUserToDeleteRows = False
        Me.BBTBL.AllowUserToResizeRows = False
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BBTBL.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.BBTBL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.BBTBL.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.T00, Me.T01, Me.T02, Me.T03})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BBTBL.DefaultCellStyle = DataGridViewCellStyle12
        Me.BBTBL.Location = New System.Drawing.Point(552, 341)
        Me.BBTBL.MultiSelect = False
        Me.BBTBL.Name = "BBTBL"
        Me.BBTBL.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BBTBL.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.BBTBL.RowHeadersWidth = 50
        Me.BBTBL.RowTemplate.Height = 21
        Me.BBTBL.Size = New System.Drawing.Size(245, 74)
        Me.BBTBL.TabIndex = 34
        Me.BBTBL.TabStop = False
        Me.BBTBL.Visible = False
        '
        'T00
        '
        Me.T00.HeaderText = "SEL"
        Me.T00.Name = "T00"
        Me.T00.ReadOnly = True
        Me.T00.Width = 50
        '
        'T01
        '
        Me.T01.HeaderText = "BLK"
        Me.T01.Name = "T01"
        Me.T01.ReadOnly = True
        Me.T01.Width = 50
        '
        'T02
        '
        Me.T02.HeaderText = "BUF行"
        Me.T02.Name = "T02"
        Me.T02.ReadOnly = True
        Me.T02.Width = 50
        '
        'T03
        '
        Me.T03.HeaderText = "CNT"
        Me.T03.Name = "T03"
        Me.T03.ReadOnly = True
        Me.T03.Width = 40
        '
        'PICIN2
        '
        Me.PICIN2.Location = New System.Drawing.Point(780, 54)
        Me.PICIN2.Name = "PICIN2"
        Me.PICIN2.Size = New System.Drawing.Size(17, 15)
        Me.PICIN2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PICIN2.TabIndex = 39
        Me.PICIN2.TabStop = False
        Me.PICIN2.Visible = False
        '
        'PICIN
        '
        Me.PICIN.Location = New System.Drawing.Point(780, 96)
        Me.PICIN.Name = "PICIN"
        Me.PICIN.Size = New System.Drawing.Size(17, 15)
        Me.PICIN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PICIN.TabIndex = 37
        Me.PICIN.TabStop = False
        Me.PICIN.Visible = False
        '
        'MENU1
        '
        Me.MENU1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.FormatToolStripMenuItem, Me.編集ToolStripMenuItem, Me.戻りToolStripMenuItem, Me.HELPToolStripMenuItem})
        Me.MENU1.Location = New System.Drawing.Point(0, 0)
        Me.MENU1.Name = "MENU1"
        Me.MENU1.Size = New System.Drawing.Size(809, 26)
        Me.MENU1.TabIndex = 39
        Me.MENU1.Text = "MENU1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Dir構成isb読込ToolStripMenuItem, Me.Dir構成isb保存ToolStripMenuItem, Me.ToolStripSeparator4, Me.強制PAT作成読込ToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(68, 22)
        Me.ファイルToolStripMenuItem.Text = "ファイル"
        '
        'Dir構成isb読込ToolStripMenuItem
        '
        Me.Dir構成isb読込ToolStripMenuItem.Name = "Dir構成isb読込ToolStripMenuItem"
        Me.Dir構成isb読込ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.Dir構成isb読込ToolStripMenuItem.Text = "Dir構成(isb)読込"
        '
        'Dir構成isb保存ToolStripMenuItem
        '
        Me.Dir構成isb保存ToolStripMenuItem.Name = "Dir構成isb保存ToolStripMenuItem"
        Me.Dir構成isb保存ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.Dir構成isb保存ToolStripMenuItem.Text = "Dir構成(isb)保存"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(167, 6)
        '
        '強制PAT作成読込ToolStripMenuItem
        '
        Me.強制PAT作成読込ToolStripMenuItem.Name = "強制PAT作成読込ToolStripMenuItem"
        Me.強制PAT作成読込ToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.強制PAT作成読込ToolStripMenuItem.Text = "強制PAT作成読込"
        '
        'FormatToolStripMenuItem
        '
        Me.FormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.Format切替ToolStripMenuItem, Me.Format作成ToolStripMenuItem, Me.Format読込ToolStripMenuItem})
        Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
        Me.FormatToolStripMenuItem.Size = New System.Drawing.Size(63, 22)
        Me.FormatToolStripMenuItem.Text = "Format"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem2.Text = "□64"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem3.Text = "□96"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(143, 22)
        Me.ToolStripMenuItem4.Text = "□128"
        '
        'Format切替ToolStripMenuItem
        '
        Me.Format切替ToolStripMenuItem.Name = "Format切替ToolStripMenuItem"
        Me.Format切替ToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Format切替ToolStripMenuItem.Text = "Format切替"
        '
        'Format作成ToolStripMenuItem
        '
        Me.Format作成ToolStripMenuItem.Name = "Format作成ToolStripMenuItem"
        Me.Format作成ToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Format作成ToolStripMenuItem.Text = "Format作成"
        '
        'Format読込ToolStripMenuItem
        '
        Me.Format読込ToolStripMenuItem.Name = "Format読込ToolStripMenuItem"
        Me.Format読込ToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Format読込ToolStripMenuItem.Text = "Format読込"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.画像ToolStripMenuItem, Me.フォルダToolStripMenuItem, Me.ファイルToolStripMenuItem1})
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.編集ToolStripMenuItem.Text = "編集"
        '
        '画像ToolStripMenuItem
        '
        Me.画像ToolStripMenuItem.Name = "画像ToolStripMenuItem"
        Me.画像ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.画像ToolStripMenuItem.Text = "画像"
        '
        'フォルダToolStripMenuItem
        '
        Me.フォルダToolStripMenuItem.Name = "フォルダToolStripMenuItem"
        Me.フォルダToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.フォルダToolStripMenuItem.Text = "フォルダ"
        '
        'ファイルToolStripMenuItem1
        '
        Me.ファイルToolStripMenuItem1.Name = "ファイルToolStripMenuItem1"
        Me.ファイルToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.ファイルToolStripMenuItem1.Text = "ファイル"
        '
        '戻りToolStripMenuItem
        '
        Me.戻りToolStripMenuItem.Name = "戻りToolStripMenuItem"
        Me.戻りToolStripMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.戻りToolStripMenuItem.Text = "戻り"
        '
        'HELPToolStripMenuItem
        '
        Me.HELPToolStripMenuItem.Name = "HELPToolStripMenuItem"
        Me.HELPToolStripMenuItem.Size = New System.Drawing.Size(50, 22)
        Me.HELPToolStripMenuItem.Text = "HELP"
        '
        'MenuPIC
        '
        Me.MenuPIC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BLK登録ToolStripMenuItem, Me.BLK解除ToolStripMenuItem, Me.ToolStripSeparator1, Me.全選択ToolStripMenuItem, Me.選択解除ToolStripMenuItem, Me.再選択ToolStripMenuItem, Me.選択画像仮置き追加ToolStripMenuItem, Me.選択画像表示ToolStripMenuItem, Me.ToolStripSeparator5, Me.ToolStripSeparator6, Me.選択画像削除ToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripSeparator7, Me.右90回転ToolStripMenuItem, Me.左90回転ToolStripMenuItem, Me.左右反転ToolStripMenuItem, Me.上下反転ToolStripMenuItem, Me.ToolStripSeparator3, Me.名前変更ToolStripMenuItem, Me.名前連番変更ToolStripMenuItem, Me.類似画BLK登録ToolStripMenuItem, Me.同一画像削除ToolStripMenuItem, Me.強制PAT作成読込ToolStripMenuItem1, Me.ToolStripSeparator8, Me.画像編集ToolStripMenuItem, Me.リンク変換ToolStripMenuItem})
        Me.MenuPIC.Name = "MenuPIC"
        Me.MenuPIC.Size = New System.Drawing.Size(185, 464)
        '
        'BLK登録ToolStripMenuItem
        '
        Me.BLK登録ToolStripMenuItem.Name = "BLK登録ToolStripMenuItem"
        Me.BLK登録ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.BLK登録ToolStripMenuItem.Text = "BLK登録"
        '
        'BLK解除ToolStripMenuItem
        '
        Me.BLK解除ToolStripMenuItem.Name = "BLK解除ToolStripMenuItem"
        Me.BLK解除ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.BLK解除ToolStripMenuItem.Text = "BLK解除"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(181, 6)
        '
        '全選択ToolStripMenuItem
        '
        Me.全選択ToolStripMenuItem.Name = "全選択ToolStripMenuItem"
        Me.全選択ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.全選択ToolStripMenuItem.Text = "全選択"
        '
        '選択解除ToolStripMenuItem
        '
        Me.選択解除ToolStripMenuItem.Name = "選択解除ToolStripMenuItem"
        Me.選択解除ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.選択解除ToolStripMenuItem.Text = "選択解除"
        '
        '再選択ToolStripMenuItem
        '
        Me.再選択ToolStripMenuItem.Name = "再選択ToolStripMenuItem"
        Me.再選択ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.再選択ToolStripMenuItem.Text = "再選択"
        '
        '選択画像仮置き追加ToolStripMenuItem
        '
        Me.選択画像仮置き追加ToolStripMenuItem.Name = "選択画像仮置き追加ToolStripMenuItem"
        Me.選択画像仮置き追加ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.選択画像仮置き追加ToolStripMenuItem.Text = "選択画像仮置き追加"
        '
        '選択画像表示ToolStripMenuItem
        '
        Me.選択画像表示ToolStripMenuItem.Name = "選択画像表示ToolStripMenuItem"
        Me.選択画像表示ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.選択画像表示ToolStripMenuItem.Text = "選択画像表示"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(181, 6)
        '
        '選択画像削除ToolStripMenuItem
        '
        Me.選択画像削除ToolStripMenuItem.Name = "選択画像削除ToolStripMenuItem"
        Me.選択画像削除ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.選択画像削除ToolStripMenuItem.Text = "選択画像削除"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(181, 6)
        '
        '右90回転ToolStripMenuItem
        '
        Me.右90回転ToolStripMenuItem.Name = "右90回転ToolStripMenuItem"
        Me.右90回転ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.右90回転ToolStripMenuItem.Text = "右90°回転"
        '
        '左90回転ToolStripMenuItem
        '
        Me.左90回転ToolStripMenuItem.Name = "左90回転ToolStripMenuItem"
        Me.左90回転ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.左90回転ToolStripMenuItem.Text = "左90°回転"
        '
        '左右反転ToolStripMenuItem
        '
        Me.左右反転ToolStripMenuItem.Name = "左右反転ToolStripMenuItem"
        Me.左右反転ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.左右反転ToolStripMenuItem.Text = "左右反転"
        '
        '上下反転ToolStripMenuItem
        '
        Me.上下反転ToolStripMenuItem.Name = "上下反転ToolStripMenuItem"
        Me.上下反転ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.上下反転ToolStripMenuItem.Text = "上下反転"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(181, 6)
        '
        '名前変更ToolStripMenuItem
        '
        Me.名前変更ToolStripMenuItem.Name = "名前変更ToolStripMenuItem"
        Me.名前変更ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.名前変更ToolStripMenuItem.Text = "名前変更"
        '
        '名前連番変更ToolStripMenuItem
        '
        Me.名前連番変更ToolStripMenuItem.Name = "名前連番変更ToolStripMenuItem"
        Me.名前連番変更ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.名前連番変更ToolStripMenuItem.Text = "名前連番変更"
        '
        '類似画BLK登録ToolStripMenuItem
        '
        Me.類似画BLK登録ToolStripMenuItem.Name = "類似画BLK登録ToolStripMenuItem"
        Me.類似画BLK登録ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.類似画BLK登録ToolStripMenuItem.Text = "同一画BLK登録"
        '
        '同一画像削除ToolStripMenuItem
        '
        Me.同一画像削除ToolStripMenuItem.Name = "同一画像削除ToolStripMenuItem"
        Me.同一画像削除ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.同一画像削除ToolStripMenuItem.Text = "同一画像選択"
        '
        '強制PAT作成読込ToolStripMenuItem1
        '
        Me.強制PAT作成読込ToolStripMenuItem1.Name = "強制PAT作成読込ToolStripMenuItem1"
        Me.強制PAT作成読込ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.強制PAT作成読込ToolStripMenuItem1.Text = "強制PAT作成読込"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(181, 6)
        '
        '画像編集ToolStripMenuItem
        '
        Me.画像編集ToolStripMenuItem.Name = "画像編集ToolStripMenuItem"
        Me.画像編集ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.画像編集ToolStripMenuItem.Text = "画像編集"
        '
        'リンク変換ToolStripMenuItem
        '
        Me.リンク変換ToolStripMenuItem.Name = "リンク変換ToolStripMenuItem"
        Me.リンク変換ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.リンク変換ToolStripMenuItem.Text = "リンク変換"
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'STDSP1
        '
        Me.STDSP1.Name = "STDSP1"
        Me.STDSP1.Size = New System.Drawing.Size(55, 18)
        Me.STDSP1.Text = "STDSP1"
        '
        'STDSP2
        '
        Me.STDSP2.Name = "STDSP2"
        Me.STDSP2.Size = New System.Drawing.Size(55, 18)
        Me.STDSP2.Text = "STDSP2"
        '
        'STDSP3
        '
        Me.STDSP3.Name = "STDSP3"
        Me.STDSP3.Size = New System.Drawing.Size(55, 18)
        Me.STDSP3.Text = "STDSP3"
        '
        'STDSP
        '
        Me.STDSP.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.STDSP1, Me.STDSP2, Me.STDSP3, Me.STDSP4, Me.STDSP5})
        Me.STDSP.Location = New System.Drawing.Point(0, 539)
        Me.STDSP.Name = "STDSP"
        Me.STDSP.Size = New System.Drawing.Size(809, 23)
        Me.STDSP.TabIndex = 38
        Me.STDSP.Text = "STDSP"
        '
        'STDSP4
        '
        Me.STDSP4.Name = "STDSP4"
        Me.STDSP4.Size = New System.Drawing.Size(55, 18)
        Me.STDSP4.Text = "STDSP4"
        '
        'STDSP5
        '
        Me.STDSP5.Name = "STDSP5"
        Me.STDSP5.Size = New System.Drawing.Size(55, 18)
        Me.STDSP5.Text = "STDSP5"
        '
        'PROCBAR
        '
        Me.PROCBAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PROCBAR.Location = New System.Drawing.Point(0, 500)
        Me.PROCBAR.Name = "PROCBAR"
        Me.PROCBAR.Size = New System.Drawing.Size(984, 20)
        Me.PROCBAR.TabIndex = 48
        Me.PROCBAR.Visible = False
        '
        'SBTNS
        '
        Me.SBTNS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SBTNS.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.SBTNS.Controls.Add(Me.SBTN5)
        Me.SBTNS.Controls.Add(Me.SBTN4)
        Me.SBTNS.Controls.Add(Me.SBTN3)
        Me.SBTNS.Controls.Add(Me.SBTN2)
        Me.SBTNS.Controls.Add(Me.SBTN1)
        Me.SBTNS.Location = New System.Drawing.Point(633, 0)
        Me.SBTNS.Name = "SBTNS"
        Me.SBTNS.Size = New System.Drawing.Size(118, 24)
        Me.SBTNS.TabIndex = 49
        Me.SBTNS.Visible = False
        '
        'SBTN5
        '
        Me.SBTN5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SBTN5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SBTN5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SBTN5.Location = New System.Drawing.Point(68, 2)
        Me.SBTN5.Name = "SBTN5"
        Me.SBTN5.Size = New System.Drawing.Size(19, 20)
        Me.SBTN5.TabIndex = 4
        Me.SBTN5.Text = "仮"
        Me.SBTN5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SBTN5.UseVisualStyleBackColor = False
        '
        'SBTN4
        '
        Me.SBTN4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SBTN4.Enabled = False
        Me.SBTN4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SBTN4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SBTN4.Location = New System.Drawing.Point(88, 2)
        Me.SBTN4.Name = "SBTN4"
        Me.SBTN4.Size = New System.Drawing.Size(19, 20)
        Me.SBTN4.TabIndex = 3
        Me.SBTN4.Text = "索"
        Me.SBTN4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SBTN4.UseVisualStyleBackColor = False
        '
        'SBTN3
        '
        Me.SBTN3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SBTN3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SBTN3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SBTN3.Location = New System.Drawing.Point(48, 2)
        Me.SBTN3.Name = "SBTN3"
        Me.SBTN3.Size = New System.Drawing.Size(19, 20)
        Me.SBTN3.TabIndex = 2
        Me.SBTN3.Text = "情"
        Me.SBTN3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SBTN3.UseVisualStyleBackColor = False
        '
        'SBTN2
        '
        Me.SBTN2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SBTN2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SBTN2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SBTN2.Location = New System.Drawing.Point(28, 2)
        Me.SBTN2.Name = "SBTN2"
        Me.SBTN2.Size = New System.Drawing.Size(19, 20)
        Me.SBTN2.TabIndex = 1
        Me.SBTN2.Text = "窓"
        Me.SBTN2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SBTN2.UseVisualStyleBackColor = False
        '
        'SBTN1
        '
        Me.SBTN1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SBTN1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SBTN1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SBTN1.Location = New System.Drawing.Point(8, 2)
        Me.SBTN1.Name = "SBTN1"
        Me.SBTN1.Size = New System.Drawing.Size(19, 20)
        Me.SBTN1.TabIndex = 0
        Me.SBTN1.Text = "窓"
        Me.SBTN1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SBTN1.UseVisualStyleBackColor = False
        '
        'BLKOUT
        '
        Me.BLKOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BLKOUT.Location = New System.Drawing.Point(709, 24)
        Me.BLKOUT.Name = "BLKOUT"
        Me.BLKOUT.Size = New System.Drawing.Size(50, 22)
        Me.BLKOUT.TabIndex = 51
        Me.BLKOUT.Text = "B-OUT"
        Me.BLKOUT.UseVisualStyleBackColor = True
        '
        'BLKIN
        '
        Me.BLKIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BLKIN.Location = New System.Drawing.Point(758, 24)
        Me.BLKIN.Name = "BLKIN"
        Me.BLKIN.Size = New System.Drawing.Size(50, 22)
        Me.BLKIN.TabIndex = 50
        Me.BLKIN.Text = "B-IN"
        Me.BLKIN.UseVisualStyleBackColor = True
        '
        'フォルダ警告
        '
        Me.フォルダ警告.AutoSize = True
        Me.フォルダ警告.BackColor = System.Drawing.Color.LightCoral
        Me.フォルダ警告.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.フォルダ警告.Location = New System.Drawing.Point(74, 90)
        Me.フォルダ警告.Name = "フォルダ警告"
        Me.フォルダ警告.Size = New System.Drawing.Size(267, 96)
        Me.フォルダ警告.TabIndex = 52
        Me.フォルダ警告.Text = "　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　このフォルダは、すでに他窓マルチ　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　フォルダ(MDIR)で指定されてます。　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　この窓では指定できません。　　　　　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　他のフォルダを指定して下さい。　　　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　"
        Me.フォルダ警告.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '窓2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(809, 562)
        Me.Controls.Add(Me.PROCBAR)
        Me.Controls.Add(Me.BLKOUT)
        Me.Controls.Add(Me.BLKIN)
        Me.Controls.Add(Me.SBTNS)
        Me.Controls.Add(Me.処理中)
        Me.Controls.Add(Me.SORTPNL)
        Me.Controls.Add(Me.CBOXPNL)
        Me.Controls.Add(Me.連動SW)
        Me.Controls.Add(Me.TC)
        Me.Controls.Add(Me.MENU1)
        Me.Controls.Add(Me.STDSP)
        Me.Controls.Add(Me.PICIN2)
        Me.Controls.Add(Me.PICIN)
        Me.Controls.Add(Me.BKBUFF)
        Me.Controls.Add(Me.BBTBL)
        Me.Controls.Add(Me.BLKTBL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "窓2"
        Me.Text = "窓2"
        Me.処理中.ResumeLayout(False)
        CType(Me.処理中PIC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SORTPNL.ResumeLayout(False)
        Me.CBOXPNL.ResumeLayout(False)
        Me.TC.ResumeLayout(False)
        Me.TP1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.MenuDirB.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TP2.ResumeLayout(False)
        Me.VSBASE.ResumeLayout(False)
        Me.TP3.ResumeLayout(False)
        CType(Me.BUFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuListB.ResumeLayout(False)
        CType(Me.BKBUFF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLKTBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BBTBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICIN2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MENU1.ResumeLayout(False)
        Me.MENU1.PerformLayout()
        Me.MenuPIC.ResumeLayout(False)
        Me.STDSP.ResumeLayout(False)
        Me.STDSP.PerformLayout()
        Me.SBTNS.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
