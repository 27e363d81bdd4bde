Partial Class IPEMAIN
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IPEMAIN))
        Me.MENU1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Base枠FitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Pat移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.作成ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC6 = New System.Windows.Forms.PictureBox
        Me.MENU2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BASE新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC1新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC2新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC3新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC4新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC5新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC6新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX1新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX2新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX3新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BASE削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC1削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC2削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC3削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC4削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC5削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC6削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX1削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX2削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX3削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.標準設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BASEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC1標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC2標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC3標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC4標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC5標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PIC6標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX1標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX2標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX3標準値設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Base枠FitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TX3 = New System.Windows.Forms.TextBox
        Me.TX2 = New System.Windows.Forms.TextBox
        Me.TX1 = New System.Windows.Forms.TextBox
        Me.PIC5 = New System.Windows.Forms.PictureBox
        Me.PIC4 = New System.Windows.Forms.PictureBox
        Me.PIC3 = New System.Windows.Forms.PictureBox
        Me.PIC2 = New System.Windows.Forms.PictureBox
        Me.PIC1 = New System.Windows.Forms.PictureBox
        Me.BASE = New System.Windows.Forms.PictureBox
        Me.登録 = New System.Windows.Forms.Button
        Me.CHKBTN = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.TXPNO = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TXPNAME = New System.Windows.Forms.TextBox
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.SEL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FLAG = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TNAME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TNO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SX = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SY = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.X = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Y = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CBOX = New System.Windows.Forms.ComboBox
        Me.CBOXP = New System.Windows.Forms.Label
        Me.SC = New System.Windows.Forms.SplitContainer
        Me.MENU1.SuspendLayout()
        CType(Me.PIC6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MENU2.SuspendLayout()
        CType(Me.PIC5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BASE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SC.Panel1.SuspendLayout()
        Me.SC.Panel2.SuspendLayout()
        Me.SC.SuspendLayout()
        Me.SuspendLayout()
        '
        'MENU1
        '
        Me.MENU1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.Base枠FitToolStripMenuItem1, Me.Pat移動ToolStripMenuItem, Me.作成ToolStripMenuItem1})
        Me.MENU1.Location = New System.Drawing.Point(0, 0)
        Me.MENU1.Name = "MENU1"
        Me.MENU1.Size = New System.Drawing.Size(699, 26)
        Me.MENU1.TabIndex = 0
        Me.MENU1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem, Me.SaveToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(40, 22)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'Base枠FitToolStripMenuItem1
        '
        Me.Base枠FitToolStripMenuItem1.Name = "Base枠FitToolStripMenuItem1"
        Me.Base枠FitToolStripMenuItem1.Size = New System.Drawing.Size(75, 22)
        Me.Base枠FitToolStripMenuItem1.Text = "Base枠Fit"
        '
        'Pat移動ToolStripMenuItem
        '
        Me.Pat移動ToolStripMenuItem.Name = "Pat移動ToolStripMenuItem"
        Me.Pat移動ToolStripMenuItem.Size = New System.Drawing.Size(63, 22)
        Me.Pat移動ToolStripMenuItem.Text = "Pat移動"
        '
        '作成ToolStripMenuItem1
        '
        Me.作成ToolStripMenuItem1.Name = "作成ToolStripMenuItem1"
        Me.作成ToolStripMenuItem1.Size = New System.Drawing.Size(75, 22)
        Me.作成ToolStripMenuItem1.Text = "作成Menu"
        '
        'PIC6
        '
        Me.PIC6.BackColor = System.Drawing.Color.SkyBlue
        Me.PIC6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PIC6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC6.ContextMenuStrip = Me.MENU2
        Me.PIC6.Image = CType(resources.GetObject("PIC6.Image"), System.Drawing.Image)
        Me.PIC6.Location = New System.Drawing.Point(5, 5)
        Me.PIC6.Name = "PIC6"
        Me.PIC6.Size = New System.Drawing.Size(160, 160)
        Me.PIC6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC6.TabIndex = 9
        Me.PIC6.TabStop = False
        '
        'MENU2
        '
        Me.MENU2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.作成ToolStripMenuItem, Me.削除ToolStripMenuItem, Me.標準設定ToolStripMenuItem, Me.Base枠FitToolStripMenuItem})
        Me.MENU2.Name = "MENU2"
        Me.MENU2.Size = New System.Drawing.Size(132, 92)
        '
        '作成ToolStripMenuItem
        '
        Me.作成ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BASE新規作成ToolStripMenuItem, Me.PIC1新規作成ToolStripMenuItem, Me.PIC2新規作成ToolStripMenuItem, Me.PIC3新規作成ToolStripMenuItem, Me.PIC4新規作成ToolStripMenuItem, Me.PIC5新規作成ToolStripMenuItem, Me.PIC6新規作成ToolStripMenuItem, Me.TX1新規作成ToolStripMenuItem, Me.TX2新規作成ToolStripMenuItem, Me.TX3新規作成ToolStripMenuItem})
        Me.作成ToolStripMenuItem.Name = "作成ToolStripMenuItem"
        Me.作成ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.作成ToolStripMenuItem.Text = "作成"
        '
        'BASE新規作成ToolStripMenuItem
        '
        Me.BASE新規作成ToolStripMenuItem.Name = "BASE新規作成ToolStripMenuItem"
        Me.BASE新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.BASE新規作成ToolStripMenuItem.Text = "BASE新規作成"
        '
        'PIC1新規作成ToolStripMenuItem
        '
        Me.PIC1新規作成ToolStripMenuItem.Name = "PIC1新規作成ToolStripMenuItem"
        Me.PIC1新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PIC1新規作成ToolStripMenuItem.Text = "PIC1新規作成"
        '
        'PIC2新規作成ToolStripMenuItem
        '
        Me.PIC2新規作成ToolStripMenuItem.Name = "PIC2新規作成ToolStripMenuItem"
        Me.PIC2新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PIC2新規作成ToolStripMenuItem.Text = "PIC2新規作成"
        '
        'PIC3新規作成ToolStripMenuItem
        '
        Me.PIC3新規作成ToolStripMenuItem.Name = "PIC3新規作成ToolStripMenuItem"
        Me.PIC3新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PIC3新規作成ToolStripMenuItem.Text = "PIC3新規作成"
        '
        'PIC4新規作成ToolStripMenuItem
        '
        Me.PIC4新規作成ToolStripMenuItem.Name = "PIC4新規作成ToolStripMenuItem"
        Me.PIC4新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PIC4新規作成ToolStripMenuItem.Text = "PIC4新規作成"
        '
        'PIC5新規作成ToolStripMenuItem
        '
        Me.PIC5新規作成ToolStripMenuItem.Name = "PIC5新規作成ToolStripMenuItem"
        Me.PIC5新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PIC5新規作成ToolStripMenuItem.Text = "PIC5新規作成"
        '
        'PIC6新規作成ToolStripMenuItem
        '
        Me.PIC6新規作成ToolStripMenuItem.Name = "PIC6新規作成ToolStripMenuItem"
        Me.PIC6新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PIC6新規作成ToolStripMenuItem.Text = "PIC6新規作成"
        '
        'TX1新規作成ToolStripMenuItem
        '
        Me.TX1新規作成ToolStripMenuItem.Name = "TX1新規作成ToolStripMenuItem"
        Me.TX1新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.TX1新規作成ToolStripMenuItem.Text = "TX1新規作成"
        '
        'TX2新規作成ToolStripMenuItem
        '
        Me.TX2新規作成ToolStripMenuItem.Name = "TX2新規作成ToolStripMenuItem"
        Me.TX2新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.TX2新規作成ToolStripMenuItem.Text = "TX2新規作成"
        '
        'TX3新規作成ToolStripMenuItem
        '
        Me.TX3新規作成ToolStripMenuItem.Name = "TX3新規作成ToolStripMenuItem"
        Me.TX3新規作成ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.TX3新規作成ToolStripMenuItem.Text = "TX3新規作成"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BASE削除ToolStripMenuItem, Me.PIC1削除ToolStripMenuItem, Me.PIC2削除ToolStripMenuItem, Me.PIC3削除ToolStripMenuItem, Me.PIC4削除ToolStripMenuItem, Me.PIC5削除ToolStripMenuItem, Me.PIC6削除ToolStripMenuItem, Me.TX1削除ToolStripMenuItem, Me.TX2削除ToolStripMenuItem, Me.TX3削除ToolStripMenuItem})
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.削除ToolStripMenuItem.Text = "削除"
        '
        'BASE削除ToolStripMenuItem
        '
        Me.BASE削除ToolStripMenuItem.Name = "BASE削除ToolStripMenuItem"
        Me.BASE削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.BASE削除ToolStripMenuItem.Text = "BASE削除"
        '
        'PIC1削除ToolStripMenuItem
        '
        Me.PIC1削除ToolStripMenuItem.Name = "PIC1削除ToolStripMenuItem"
        Me.PIC1削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.PIC1削除ToolStripMenuItem.Text = "PIC1削除"
        '
        'PIC2削除ToolStripMenuItem
        '
        Me.PIC2削除ToolStripMenuItem.Name = "PIC2削除ToolStripMenuItem"
        Me.PIC2削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.PIC2削除ToolStripMenuItem.Text = "PIC2削除"
        '
        'PIC3削除ToolStripMenuItem
        '
        Me.PIC3削除ToolStripMenuItem.Name = "PIC3削除ToolStripMenuItem"
        Me.PIC3削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.PIC3削除ToolStripMenuItem.Text = "PIC3削除"
        '
        'PIC4削除ToolStripMenuItem
        '
        Me.PIC4削除ToolStripMenuItem.Name = "PIC4削除ToolStripMenuItem"
        Me.PIC4削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.PIC4削除ToolStripMenuItem.Text = "PIC4削除"
        '
        'PIC5削除ToolStripMenuItem
        '
        Me.PIC5削除ToolStripMenuItem.Name = "PIC5削除ToolStripMenuItem"
        Me.PIC5削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.PIC5削除ToolStripMenuItem.Text = "PIC5削除"
        '
        'PIC6削除ToolStripMenuItem
        '
        Me.PIC6削除ToolStripMenuItem.Name = "PIC6削除ToolStripMenuItem"
        Me.PIC6削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.PIC6削除ToolStripMenuItem.Text = "PIC6削除"
        '
        'TX1削除ToolStripMenuItem
        '
        Me.TX1削除ToolStripMenuItem.Name = "TX1削除ToolStripMenuItem"
        Me.TX1削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.TX1削除ToolStripMenuItem.Text = "TX1削除"
        '
        'TX2削除ToolStripMenuItem
        '
        Me.TX2削除ToolStripMenuItem.Name = "TX2削除ToolStripMenuItem"
        Me.TX2削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.TX2削除ToolStripMenuItem.Text = "TX2削除"
        '
        'TX3削除ToolStripMenuItem
        '
        Me.TX3削除ToolStripMenuItem.Name = "TX3削除ToolStripMenuItem"
        Me.TX3削除ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.TX3削除ToolStripMenuItem.Text = "TX3削除"
        '
        '標準設定ToolStripMenuItem
        '
        Me.標準設定ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BASEToolStripMenuItem, Me.PIC1標準値設定ToolStripMenuItem, Me.PIC2標準値設定ToolStripMenuItem, Me.PIC3標準値設定ToolStripMenuItem, Me.PIC4標準値設定ToolStripMenuItem, Me.PIC5標準値設定ToolStripMenuItem, Me.PIC6標準値設定ToolStripMenuItem, Me.TX1標準値設定ToolStripMenuItem, Me.TX2標準値設定ToolStripMenuItem, Me.TX3標準値設定ToolStripMenuItem})
        Me.標準設定ToolStripMenuItem.Name = "標準設定ToolStripMenuItem"
        Me.標準設定ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.標準設定ToolStripMenuItem.Text = "標準設定"
        '
        'BASEToolStripMenuItem
        '
        Me.BASEToolStripMenuItem.Name = "BASEToolStripMenuItem"
        Me.BASEToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.BASEToolStripMenuItem.Text = "BASE標準値設定"
        '
        'PIC1標準値設定ToolStripMenuItem
        '
        Me.PIC1標準値設定ToolStripMenuItem.Name = "PIC1標準値設定ToolStripMenuItem"
        Me.PIC1標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.PIC1標準値設定ToolStripMenuItem.Text = "PIC1標準値設定"
        '
        'PIC2標準値設定ToolStripMenuItem
        '
        Me.PIC2標準値設定ToolStripMenuItem.Name = "PIC2標準値設定ToolStripMenuItem"
        Me.PIC2標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.PIC2標準値設定ToolStripMenuItem.Text = "PIC2標準値設定"
        '
        'PIC3標準値設定ToolStripMenuItem
        '
        Me.PIC3標準値設定ToolStripMenuItem.Name = "PIC3標準値設定ToolStripMenuItem"
        Me.PIC3標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.PIC3標準値設定ToolStripMenuItem.Text = "PIC3標準値設定"
        '
        'PIC4標準値設定ToolStripMenuItem
        '
        Me.PIC4標準値設定ToolStripMenuItem.Name = "PIC4標準値設定ToolStripMenuItem"
        Me.PIC4標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.PIC4標準値設定ToolStripMenuItem.Text = "PIC4標準値設定"
        '
        'PIC5標準値設定ToolStripMenuItem
        '
        Me.PIC5標準値設定ToolStripMenuItem.Name = "PIC5標準値設定ToolStripMenuItem"
        Me.PIC5標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.PIC5標準値設定ToolStripMenuItem.Text = "PIC5標準値設定"
        '
        'PIC6標準値設定ToolStripMenuItem
        '
        Me.PIC6標準値設定ToolStripMenuItem.Name = "PIC6標準値設定ToolStripMenuItem"
        Me.PIC6標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.PIC6標準値設定ToolStripMenuItem.Text = "PIC6標準値設定"
        '
        'TX1標準値設定ToolStripMenuItem
        '
        Me.TX1標準値設定ToolStripMenuItem.Name = "TX1標準値設定ToolStripMenuItem"
        Me.TX1標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.TX1標準値設定ToolStripMenuItem.Text = "TX1標準値設定"
        '
        'TX2標準値設定ToolStripMenuItem
        '
        Me.TX2標準値設定ToolStripMenuItem.Name = "TX2標準値設定ToolStripMenuItem"
        Me.TX2標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.TX2標準値設定ToolStripMenuItem.Text = "TX2標準値設定"
        '
        'TX3標準値設定ToolStripMenuItem
        '
        Me.TX3標準値設定ToolStripMenuItem.Name = "TX3標準値設定ToolStripMenuItem"
        Me.TX3標準値設定ToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.TX3標準値設定ToolStripMenuItem.Text = "TX3標準値設定"
        '
        'Base枠FitToolStripMenuItem
        '
        Me.Base枠FitToolStripMenuItem.Name = "Base枠FitToolStripMenuItem"
        Me.Base枠FitToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.Base枠FitToolStripMenuItem.Text = "Base枠Fit"
        '
        'TX3
        '
        Me.TX3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX3.ContextMenuStrip = Me.MENU2
        Me.TX3.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.TX3.Location = New System.Drawing.Point(156, 279)
        Me.TX3.Multiline = True
        Me.TX3.Name = "TX3"
        Me.TX3.ReadOnly = True
        Me.TX3.Size = New System.Drawing.Size(88, 20)
        Me.TX3.TabIndex = 8
        Me.TX3.TabStop = False
        Me.TX3.Text = "00000×00000"
        Me.TX3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TX2
        '
        Me.TX2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX2.ContextMenuStrip = Me.MENU2
        Me.TX2.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.TX2.Location = New System.Drawing.Point(65, 279)
        Me.TX2.Multiline = True
        Me.TX2.Name = "TX2"
        Me.TX2.ReadOnly = True
        Me.TX2.Size = New System.Drawing.Size(88, 20)
        Me.TX2.TabIndex = 7
        Me.TX2.TabStop = False
        Me.TX2.Text = "ImageFileName"
        Me.TX2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TX1
        '
        Me.TX1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX1.ContextMenuStrip = Me.MENU2
        Me.TX1.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.TX1.Location = New System.Drawing.Point(5, 279)
        Me.TX1.Multiline = True
        Me.TX1.Name = "TX1"
        Me.TX1.ReadOnly = True
        Me.TX1.Size = New System.Drawing.Size(54, 20)
        Me.TX1.TabIndex = 6
        Me.TX1.TabStop = False
        Me.TX1.Text = "INO0000"
        Me.TX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PIC5
        '
        Me.PIC5.BackColor = System.Drawing.Color.SkyBlue
        Me.PIC5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PIC5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC5.ContextMenuStrip = Me.MENU2
        Me.PIC5.Image = CType(resources.GetObject("PIC5.Image"), System.Drawing.Image)
        Me.PIC5.Location = New System.Drawing.Point(5, 5)
        Me.PIC5.Name = "PIC5"
        Me.PIC5.Size = New System.Drawing.Size(180, 180)
        Me.PIC5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC5.TabIndex = 5
        Me.PIC5.TabStop = False
        '
        'PIC4
        '
        Me.PIC4.BackColor = System.Drawing.Color.SkyBlue
        Me.PIC4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PIC4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC4.ContextMenuStrip = Me.MENU2
        Me.PIC4.Image = CType(resources.GetObject("PIC4.Image"), System.Drawing.Image)
        Me.PIC4.Location = New System.Drawing.Point(5, 5)
        Me.PIC4.Name = "PIC4"
        Me.PIC4.Size = New System.Drawing.Size(200, 200)
        Me.PIC4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC4.TabIndex = 4
        Me.PIC4.TabStop = False
        '
        'PIC3
        '
        Me.PIC3.BackColor = System.Drawing.Color.SkyBlue
        Me.PIC3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PIC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC3.ContextMenuStrip = Me.MENU2
        Me.PIC3.Image = CType(resources.GetObject("PIC3.Image"), System.Drawing.Image)
        Me.PIC3.Location = New System.Drawing.Point(5, 5)
        Me.PIC3.Name = "PIC3"
        Me.PIC3.Size = New System.Drawing.Size(220, 220)
        Me.PIC3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC3.TabIndex = 3
        Me.PIC3.TabStop = False
        '
        'PIC2
        '
        Me.PIC2.BackColor = System.Drawing.Color.SkyBlue
        Me.PIC2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PIC2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC2.ContextMenuStrip = Me.MENU2
        Me.PIC2.Image = CType(resources.GetObject("PIC2.Image"), System.Drawing.Image)
        Me.PIC2.Location = New System.Drawing.Point(5, 5)
        Me.PIC2.Name = "PIC2"
        Me.PIC2.Size = New System.Drawing.Size(240, 240)
        Me.PIC2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC2.TabIndex = 2
        Me.PIC2.TabStop = False
        '
        'PIC1
        '
        Me.PIC1.BackColor = System.Drawing.Color.SkyBlue
        Me.PIC1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PIC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC1.ContextMenuStrip = Me.MENU2
        Me.PIC1.Image = CType(resources.GetObject("PIC1.Image"), System.Drawing.Image)
        Me.PIC1.Location = New System.Drawing.Point(5, 5)
        Me.PIC1.Name = "PIC1"
        Me.PIC1.Size = New System.Drawing.Size(256, 256)
        Me.PIC1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC1.TabIndex = 1
        Me.PIC1.TabStop = False
        '
        'BASE
        '
        Me.BASE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BASE.ContextMenuStrip = Me.MENU2
        Me.BASE.Location = New System.Drawing.Point(0, 0)
        Me.BASE.Name = "BASE"
        Me.BASE.Size = New System.Drawing.Size(266, 266)
        Me.BASE.TabIndex = 0
        Me.BASE.TabStop = False
        '
        '登録
        '
        Me.登録.Location = New System.Drawing.Point(250, 1)
        Me.登録.Name = "登録"
        Me.登録.Size = New System.Drawing.Size(97, 62)
        Me.登録.TabIndex = 8
        Me.登録.Text = "登録"
        Me.登録.UseVisualStyleBackColor = True
        '
        'CHKBTN
        '
        Me.CHKBTN.BackColor = System.Drawing.Color.DeepPink
        Me.CHKBTN.Location = New System.Drawing.Point(162, 0)
        Me.CHKBTN.Name = "CHKBTN"
        Me.CHKBTN.Size = New System.Drawing.Size(85, 64)
        Me.CHKBTN.TabIndex = 7
        Me.CHKBTN.TabStop = False
        Me.CHKBTN.Text = "構成チェック"
        Me.CHKBTN.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TXPNO)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TXPNAME)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(157, 63)
        Me.Panel1.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Name"
        '
        'TXPNO
        '
        Me.TXPNO.Location = New System.Drawing.Point(37, 2)
        Me.TXPNO.Name = "TXPNO"
        Me.TXPNO.ReadOnly = True
        Me.TXPNO.Size = New System.Drawing.Size(36, 19)
        Me.TXPNO.TabIndex = 1
        Me.TXPNO.TabStop = False
        Me.TXPNO.Text = "000"
        Me.TXPNO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "PNO"
        '
        'TXPNAME
        '
        Me.TXPNAME.Location = New System.Drawing.Point(3, 39)
        Me.TXPNAME.Name = "TXPNAME"
        Me.TXPNAME.Size = New System.Drawing.Size(147, 19)
        Me.TXPNAME.TabIndex = 3
        Me.TXPNAME.TabStop = False
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SEL, Me.FLAG, Me.TNAME, Me.TNO, Me.SX, Me.SY, Me.X, Me.Y})
        Me.DGV.ContextMenuStrip = Me.MENU2
        Me.DGV.Location = New System.Drawing.Point(0, 70)
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersVisible = False
        Me.DGV.RowTemplate.Height = 21
        Me.DGV.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DGV.ShowCellToolTips = False
        Me.DGV.ShowEditingIcon = False
        Me.DGV.Size = New System.Drawing.Size(350, 234)
        Me.DGV.TabIndex = 0
        Me.DGV.TabStop = False
        '
        'SEL
        '
        Me.SEL.HeaderText = "SEL"
        Me.SEL.Name = "SEL"
        Me.SEL.Width = 35
        '
        'FLAG
        '
        Me.FLAG.HeaderText = "Flag"
        Me.FLAG.Name = "FLAG"
        Me.FLAG.Width = 35
        '
        'TNAME
        '
        Me.TNAME.HeaderText = "TypeName"
        Me.TNAME.Name = "TNAME"
        Me.TNAME.Width = 80
        '
        'TNO
        '
        Me.TNO.HeaderText = "TNO"
        Me.TNO.Name = "TNO"
        Me.TNO.Width = 41
        '
        'SX
        '
        Me.SX.HeaderText = "SXpos"
        Me.SX.Name = "SX"
        Me.SX.Width = 40
        '
        'SY
        '
        Me.SY.HeaderText = "SYpos"
        Me.SY.Name = "SY"
        Me.SY.Width = 40
        '
        'X
        '
        Me.X.HeaderText = "Xsize"
        Me.X.Name = "X"
        Me.X.Width = 40
        '
        'Y
        '
        Me.Y.HeaderText = "Ysize"
        Me.Y.Name = "Y"
        Me.Y.Width = 40
        '
        'CBOX
        '
        Me.CBOX.FormattingEnabled = True
        Me.CBOX.Location = New System.Drawing.Point(510, 2)
        Me.CBOX.MaxDropDownItems = 20
        Me.CBOX.Name = "CBOX"
        Me.CBOX.Size = New System.Drawing.Size(185, 20)
        Me.CBOX.TabIndex = 0
        Me.CBOX.TabStop = False
        '
        'CBOXP
        '
        Me.CBOXP.AutoSize = True
        Me.CBOXP.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.CBOXP.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CBOXP.Location = New System.Drawing.Point(678, 5)
        Me.CBOXP.Name = "CBOXP"
        Me.CBOXP.Size = New System.Drawing.Size(14, 12)
        Me.CBOXP.TabIndex = 2
        Me.CBOXP.Text = "V"
        '
        'SC
        '
        Me.SC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SC.Location = New System.Drawing.Point(0, 26)
        Me.SC.Name = "SC"
        '
        'SC.Panel1
        '
        Me.SC.Panel1.Controls.Add(Me.TX3)
        Me.SC.Panel1.Controls.Add(Me.PIC6)
        Me.SC.Panel1.Controls.Add(Me.TX2)
        Me.SC.Panel1.Controls.Add(Me.BASE)
        Me.SC.Panel1.Controls.Add(Me.TX1)
        Me.SC.Panel1.Controls.Add(Me.PIC1)
        Me.SC.Panel1.Controls.Add(Me.PIC2)
        Me.SC.Panel1.Controls.Add(Me.PIC5)
        Me.SC.Panel1.Controls.Add(Me.PIC3)
        Me.SC.Panel1.Controls.Add(Me.PIC4)
        '
        'SC.Panel2
        '
        Me.SC.Panel2.Controls.Add(Me.登録)
        Me.SC.Panel2.Controls.Add(Me.DGV)
        Me.SC.Panel2.Controls.Add(Me.CHKBTN)
        Me.SC.Panel2.Controls.Add(Me.Panel1)
        Me.SC.Size = New System.Drawing.Size(699, 306)
        Me.SC.SplitterDistance = 343
        Me.SC.TabIndex = 3
        '
        'IPEMAIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(699, 332)
        Me.Controls.Add(Me.SC)
        Me.Controls.Add(Me.CBOXP)
        Me.Controls.Add(Me.CBOX)
        Me.Controls.Add(Me.MENU1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MENU1
        Me.Name = "IPEMAIN"
        Me.Text = "ImagePatternEdite7"
        Me.MENU1.ResumeLayout(False)
        Me.MENU1.PerformLayout()
        CType(Me.PIC6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MENU2.ResumeLayout(False)
        CType(Me.PIC5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BASE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC.Panel1.ResumeLayout(False)
        Me.SC.Panel1.PerformLayout()
        Me.SC.Panel2.ResumeLayout(False)
        Me.SC.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
