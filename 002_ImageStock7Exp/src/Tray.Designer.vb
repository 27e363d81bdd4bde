<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 仮置きトレイ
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(仮置きトレイ))
        Me.Menu1 = New System.Windows.Forms.MenuStrip
        Me.仮置き画削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全画削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.窓1画削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.窓2画削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.選択画削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.STDSP1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.STDSP2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SC = New System.Windows.Forms.SplitContainer
        Me.VSB1 = New System.Windows.Forms.VScrollBar
        Me.VSB2 = New System.Windows.Forms.VScrollBar
        Me.DGV1 = New System.Windows.Forms.DataGridView
        Me.DGV2 = New System.Windows.Forms.DataGridView
        Me.PICIN = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.C11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C21 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C22 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C23 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C24 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C25 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Menu1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SC.Panel1.SuspendLayout()
        Me.SC.Panel2.SuspendLayout()
        Me.SC.SuspendLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Menu1
        '
        Me.Menu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.仮置き画削除ToolStripMenuItem, Me.FormatToolStripMenuItem})
        Me.Menu1.Location = New System.Drawing.Point(0, 0)
        Me.Menu1.Name = "Menu1"
        Me.Menu1.Size = New System.Drawing.Size(502, 26)
        Me.Menu1.TabIndex = 0
        Me.Menu1.Text = "MenuStrip1"
        '
        '仮置き画削除ToolStripMenuItem
        '
        Me.仮置き画削除ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.全画削除ToolStripMenuItem, Me.窓1画削除ToolStripMenuItem, Me.窓2画削除ToolStripMenuItem, Me.選択画削除ToolStripMenuItem})
        Me.仮置き画削除ToolStripMenuItem.Name = "仮置き画削除ToolStripMenuItem"
        Me.仮置き画削除ToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.仮置き画削除ToolStripMenuItem.Text = "仮置き画削除"
        '
        '全画削除ToolStripMenuItem
        '
        Me.全画削除ToolStripMenuItem.Name = "全画削除ToolStripMenuItem"
        Me.全画削除ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.全画削除ToolStripMenuItem.Text = "全画削除"
        '
        '窓1画削除ToolStripMenuItem
        '
        Me.窓1画削除ToolStripMenuItem.Name = "窓1画削除ToolStripMenuItem"
        Me.窓1画削除ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.窓1画削除ToolStripMenuItem.Text = "窓1画削除"
        '
        '窓2画削除ToolStripMenuItem
        '
        Me.窓2画削除ToolStripMenuItem.Name = "窓2画削除ToolStripMenuItem"
        Me.窓2画削除ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.窓2画削除ToolStripMenuItem.Text = "窓2画削除"
        '
        '選択画削除ToolStripMenuItem
        '
        Me.選択画削除ToolStripMenuItem.Name = "選択画削除ToolStripMenuItem"
        Me.選択画削除ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.選択画削除ToolStripMenuItem.Text = "選択画削除"
        '
        'FormatToolStripMenuItem
        '
        Me.FormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
        Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
        Me.FormatToolStripMenuItem.Size = New System.Drawing.Size(63, 22)
        Me.FormatToolStripMenuItem.Text = "Format"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem2.Text = "□64×64"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem3.Text = "□96×96"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem4.Text = "□128×128"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.STDSP1, Me.STDSP2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 284)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(502, 23)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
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
        'SC
        '
        Me.SC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SC.Location = New System.Drawing.Point(0, 26)
        Me.SC.Name = "SC"
        '
        'SC.Panel1
        '
        Me.SC.Panel1.BackgroundImage = CType(resources.GetObject("SC.Panel1.BackgroundImage"), System.Drawing.Image)
        Me.SC.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SC.Panel1.Controls.Add(Me.VSB1)
        '
        'SC.Panel2
        '
        Me.SC.Panel2.BackgroundImage = CType(resources.GetObject("SC.Panel2.BackgroundImage"), System.Drawing.Image)
        Me.SC.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SC.Panel2.Controls.Add(Me.VSB2)
        Me.SC.Size = New System.Drawing.Size(372, 189)
        Me.SC.SplitterDistance = 187
        Me.SC.SplitterWidth = 1
        Me.SC.TabIndex = 2
        '
        'VSB1
        '
        Me.VSB1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VSB1.Location = New System.Drawing.Point(173, 0)
        Me.VSB1.Name = "VSB1"
        Me.VSB1.Size = New System.Drawing.Size(12, 187)
        Me.VSB1.TabIndex = 0
        Me.VSB1.Visible = False
        '
        'VSB2
        '
        Me.VSB2.Dock = System.Windows.Forms.DockStyle.Right
        Me.VSB2.Location = New System.Drawing.Point(170, 0)
        Me.VSB2.Name = "VSB2"
        Me.VSB2.Size = New System.Drawing.Size(12, 187)
        Me.VSB2.TabIndex = 1
        Me.VSB2.Visible = False
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C11, Me.C12, Me.C13, Me.C14, Me.C15})
        Me.DGV1.Location = New System.Drawing.Point(0, 221)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.RowTemplate.Height = 21
        Me.DGV1.Size = New System.Drawing.Size(287, 312)
        Me.DGV1.TabIndex = 3
        '
        'DGV2
        '
        Me.DGV2.AllowUserToAddRows = False
        Me.DGV2.AllowUserToDeleteRows = False
        Me.DGV2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C21, Me.C22, Me.C23, Me.C24, Me.C25})
        Me.DGV2.Location = New System.Drawing.Point(293, 221)
        Me.DGV2.Name = "DGV2"
        Me.DGV2.RowTemplate.Height = 21
        Me.DGV2.Size = New System.Drawing.Size(287, 312)
        Me.DGV2.TabIndex = 4
        '
        'PICIN
        '
        Me.PICIN.Location = New System.Drawing.Point(582, 38)
        Me.PICIN.Name = "PICIN"
        Me.PICIN.Size = New System.Drawing.Size(17, 15)
        Me.PICIN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PICIN.TabIndex = 38
        Me.PICIN.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'C11
        '
        Me.C11.HeaderText = "NAME"
        Me.C11.Name = "C11"
        Me.C11.Width = 50
        '
        'C12
        '
        Me.C12.HeaderText = "TYPE"
        Me.C12.Name = "C12"
        Me.C12.Width = 50
        '
        'C13
        '
        Me.C13.HeaderText = "LINK"
        Me.C13.Name = "C13"
        '
        'C14
        '
        Me.C14.HeaderText = "選択"
        Me.C14.Name = "C14"
        Me.C14.Width = 40
        '
        'C15
        '
        Me.C15.HeaderText = "MDIR"
        Me.C15.Name = "C15"
        Me.C15.Width = 50
        '
        'C21
        '
        Me.C21.HeaderText = "NAME"
        Me.C21.Name = "C21"
        Me.C21.Width = 50
        '
        'C22
        '
        Me.C22.HeaderText = "TYPE"
        Me.C22.Name = "C22"
        Me.C22.Width = 50
        '
        'C23
        '
        Me.C23.HeaderText = "LINK"
        Me.C23.Name = "C23"
        '
        'C24
        '
        Me.C24.HeaderText = "選択"
        Me.C24.Name = "C24"
        Me.C24.Width = 40
        '
        'C25
        '
        Me.C25.HeaderText = "MDIR"
        Me.C25.Name = "C25"
        Me.C25.Width = 50
        '
        '仮置きトレイ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(502, 307)
        Me.Controls.Add(Me.SC)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Menu1)
        Me.Controls.Add(Me.DGV1)
        Me.Controls.Add(Me.DGV2)
        Me.Controls.Add(Me.PICIN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.Menu1
        Me.Name = "仮置きトレイ"
        Me.Text = "仮置きトレイ"
        Me.Menu1.ResumeLayout(False)
        Me.Menu1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SC.Panel1.ResumeLayout(False)
        Me.SC.Panel2.ResumeLayout(False)
        Me.SC.ResumeLayout(False)
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 仮置き画削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents STDSP1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents STDSP2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SC As System.Windows.Forms.SplitContainer
    Friend WithEvents DGV1 As System.Windows.Forms.DataGridView
    Friend WithEvents DGV2 As System.Windows.Forms.DataGridView
    Friend WithEvents PICIN As System.Windows.Forms.PictureBox
    Friend WithEvents VSB1 As System.Windows.Forms.VScrollBar
    Friend WithEvents VSB2 As System.Windows.Forms.VScrollBar
    Friend WithEvents 全画削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 窓1画削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 窓2画削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択画削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents C11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C25 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
