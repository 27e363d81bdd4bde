<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 情報表示
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(情報表示))
        Me.SC = New System.Windows.Forms.SplitContainer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SC1 = New System.Windows.Forms.SplitContainer
        Me.PNL11 = New System.Windows.Forms.Panel
        Me.TX11 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.PNL10 = New System.Windows.Forms.Panel
        Me.TX10 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.PNL7 = New System.Windows.Forms.Panel
        Me.TX7 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PNL6 = New System.Windows.Forms.Panel
        Me.TX6 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.PNL9 = New System.Windows.Forms.Panel
        Me.TX9 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.PNL8 = New System.Windows.Forms.Panel
        Me.TX8 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.PNL5 = New System.Windows.Forms.Panel
        Me.TX5 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.PNL4 = New System.Windows.Forms.Panel
        Me.TX4 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.PNL3 = New System.Windows.Forms.Panel
        Me.TX3 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.PNL2 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.TX2 = New System.Windows.Forms.TextBox
        Me.PNL1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TX1 = New System.Windows.Forms.TextBox
        Me.PIC1 = New System.Windows.Forms.PictureBox
        Me.PIC0 = New System.Windows.Forms.PictureBox
        Me.PNL12 = New System.Windows.Forms.Panel
        Me.TX12 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.SC.Panel1.SuspendLayout()
        Me.SC.Panel2.SuspendLayout()
        Me.SC.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SC1.Panel1.SuspendLayout()
        Me.SC1.Panel2.SuspendLayout()
        Me.SC1.SuspendLayout()
        Me.PNL11.SuspendLayout()
        Me.PNL10.SuspendLayout()
        Me.PNL7.SuspendLayout()
        Me.PNL6.SuspendLayout()
        Me.PNL9.SuspendLayout()
        Me.PNL8.SuspendLayout()
        Me.PNL5.SuspendLayout()
        Me.PNL4.SuspendLayout()
        Me.PNL3.SuspendLayout()
        Me.PNL2.SuspendLayout()
        Me.PNL1.SuspendLayout()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL12.SuspendLayout()
        Me.SuspendLayout()
        '
        'SC
        '
        Me.SC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SC.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SC.Location = New System.Drawing.Point(0, 0)
        Me.SC.Name = "SC"
        Me.SC.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SC.Panel1
        '
        Me.SC.Panel1.Controls.Add(Me.Panel1)
        Me.SC.Panel1MinSize = 104
        '
        'SC.Panel2
        '
        Me.SC.Panel2.BackColor = System.Drawing.Color.White
        Me.SC.Panel2.Controls.Add(Me.PIC1)
        Me.SC.Panel2.Controls.Add(Me.PIC0)
        Me.SC.Size = New System.Drawing.Size(284, 362)
        Me.SC.SplitterDistance = 104
        Me.SC.SplitterWidth = 1
        Me.SC.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SC1)
        Me.Panel1.Controls.Add(Me.PNL9)
        Me.Panel1.Controls.Add(Me.PNL8)
        Me.Panel1.Controls.Add(Me.PNL5)
        Me.Panel1.Controls.Add(Me.PNL4)
        Me.Panel1.Controls.Add(Me.PNL3)
        Me.Panel1.Controls.Add(Me.PNL2)
        Me.Panel1.Controls.Add(Me.PNL1)
        Me.Panel1.Controls.Add(Me.PNL12)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(282, 102)
        Me.Panel1.TabIndex = 1
        '
        'SC1
        '
        Me.SC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SC1.Location = New System.Drawing.Point(0, 60)
        Me.SC1.Name = "SC1"
        '
        'SC1.Panel1
        '
        Me.SC1.Panel1.Controls.Add(Me.PNL11)
        Me.SC1.Panel1.Controls.Add(Me.PNL10)
        '
        'SC1.Panel2
        '
        Me.SC1.Panel2.Controls.Add(Me.PNL7)
        Me.SC1.Panel2.Controls.Add(Me.PNL6)
        Me.SC1.Size = New System.Drawing.Size(282, 42)
        Me.SC1.SplitterDistance = 141
        Me.SC1.SplitterWidth = 1
        Me.SC1.TabIndex = 20
        '
        'PNL11
        '
        Me.PNL11.Controls.Add(Me.TX11)
        Me.PNL11.Controls.Add(Me.Label11)
        Me.PNL11.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL11.Location = New System.Drawing.Point(0, 20)
        Me.PNL11.Name = "PNL11"
        Me.PNL11.Size = New System.Drawing.Size(139, 20)
        Me.PNL11.TabIndex = 20
        '
        'TX11
        '
        Me.TX11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX11.Location = New System.Drawing.Point(33, 0)
        Me.TX11.Name = "TX11"
        Me.TX11.Size = New System.Drawing.Size(170, 19)
        Me.TX11.TabIndex = 5
        Me.TX11.Text = "Catalog"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(3, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Cpat"
        '
        'PNL10
        '
        Me.PNL10.Controls.Add(Me.TX10)
        Me.PNL10.Controls.Add(Me.Label10)
        Me.PNL10.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL10.Location = New System.Drawing.Point(0, 0)
        Me.PNL10.Name = "PNL10"
        Me.PNL10.Size = New System.Drawing.Size(139, 20)
        Me.PNL10.TabIndex = 19
        '
        'TX10
        '
        Me.TX10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX10.Location = New System.Drawing.Point(33, 0)
        Me.TX10.Name = "TX10"
        Me.TX10.Size = New System.Drawing.Size(170, 19)
        Me.TX10.TabIndex = 5
        Me.TX10.Text = "Catalog"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "CCode"
        '
        'PNL7
        '
        Me.PNL7.Controls.Add(Me.TX7)
        Me.PNL7.Controls.Add(Me.Label3)
        Me.PNL7.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL7.Location = New System.Drawing.Point(0, 20)
        Me.PNL7.Name = "PNL7"
        Me.PNL7.Size = New System.Drawing.Size(138, 20)
        Me.PNL7.TabIndex = 16
        '
        'TX7
        '
        Me.TX7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX7.Location = New System.Drawing.Point(27, 0)
        Me.TX7.Name = "TX7"
        Me.TX7.Size = New System.Drawing.Size(170, 19)
        Me.TX7.TabIndex = 5
        Me.TX7.Text = "Catalog"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Cdir"
        '
        'PNL6
        '
        Me.PNL6.Controls.Add(Me.TX6)
        Me.PNL6.Controls.Add(Me.Label2)
        Me.PNL6.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL6.Location = New System.Drawing.Point(0, 0)
        Me.PNL6.Name = "PNL6"
        Me.PNL6.Size = New System.Drawing.Size(138, 20)
        Me.PNL6.TabIndex = 15
        '
        'TX6
        '
        Me.TX6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX6.Location = New System.Drawing.Point(27, 0)
        Me.TX6.Name = "TX6"
        Me.TX6.Size = New System.Drawing.Size(170, 19)
        Me.TX6.TabIndex = 5
        Me.TX6.Text = "Sorth INO Link"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Sdir"
        '
        'PNL9
        '
        Me.PNL9.Controls.Add(Me.TX9)
        Me.PNL9.Controls.Add(Me.Label5)
        Me.PNL9.Location = New System.Drawing.Point(190, 20)
        Me.PNL9.Name = "PNL9"
        Me.PNL9.Size = New System.Drawing.Size(88, 19)
        Me.PNL9.TabIndex = 18
        '
        'TX9
        '
        Me.TX9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX9.Location = New System.Drawing.Point(33, 0)
        Me.TX9.Name = "TX9"
        Me.TX9.Size = New System.Drawing.Size(50, 19)
        Me.TX9.TabIndex = 5
        Me.TX9.Text = "FFFFFF"
        Me.TX9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 11)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Code"
        '
        'PNL8
        '
        Me.PNL8.Controls.Add(Me.TX8)
        Me.PNL8.Controls.Add(Me.Label4)
        Me.PNL8.Location = New System.Drawing.Point(155, 40)
        Me.PNL8.Name = "PNL8"
        Me.PNL8.Size = New System.Drawing.Size(70, 19)
        Me.PNL8.TabIndex = 17
        '
        'TX8
        '
        Me.TX8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX8.Location = New System.Drawing.Point(27, 0)
        Me.TX8.Name = "TX8"
        Me.TX8.Size = New System.Drawing.Size(40, 19)
        Me.TX8.TabIndex = 5
        Me.TX8.Text = "FFFF"
        Me.TX8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 11)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "CRC"
        '
        'PNL5
        '
        Me.PNL5.Controls.Add(Me.TX5)
        Me.PNL5.Controls.Add(Me.Label9)
        Me.PNL5.Location = New System.Drawing.Point(0, 40)
        Me.PNL5.Name = "PNL5"
        Me.PNL5.Size = New System.Drawing.Size(155, 19)
        Me.PNL5.TabIndex = 14
        '
        'TX5
        '
        Me.TX5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX5.Location = New System.Drawing.Point(27, 0)
        Me.TX5.Name = "TX5"
        Me.TX5.Size = New System.Drawing.Size(127, 19)
        Me.TX5.TabIndex = 5
        Me.TX5.Text = "YYYY/MM/DD HH;MM;SS"
        Me.TX5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "更新"
        '
        'PNL4
        '
        Me.PNL4.Controls.Add(Me.TX4)
        Me.PNL4.Controls.Add(Me.Label8)
        Me.PNL4.Location = New System.Drawing.Point(98, 20)
        Me.PNL4.Name = "PNL4"
        Me.PNL4.Size = New System.Drawing.Size(94, 19)
        Me.PNL4.TabIndex = 13
        '
        'TX4
        '
        Me.TX4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX4.Location = New System.Drawing.Point(27, 0)
        Me.TX4.Name = "TX4"
        Me.TX4.Size = New System.Drawing.Size(65, 19)
        Me.TX4.TabIndex = 5
        Me.TX4.Text = "100KB"
        Me.TX4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "容量"
        '
        'PNL3
        '
        Me.PNL3.Controls.Add(Me.TX3)
        Me.PNL3.Controls.Add(Me.Label7)
        Me.PNL3.Location = New System.Drawing.Point(0, 20)
        Me.PNL3.Name = "PNL3"
        Me.PNL3.Size = New System.Drawing.Size(95, 19)
        Me.PNL3.TabIndex = 12
        '
        'TX3
        '
        Me.TX3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX3.Location = New System.Drawing.Point(27, 0)
        Me.TX3.Name = "TX3"
        Me.TX3.Size = New System.Drawing.Size(65, 19)
        Me.TX3.TabIndex = 5
        Me.TX3.Text = "0000×0000"
        Me.TX3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Size"
        '
        'PNL2
        '
        Me.PNL2.Controls.Add(Me.Label6)
        Me.PNL2.Controls.Add(Me.TX2)
        Me.PNL2.Location = New System.Drawing.Point(79, 0)
        Me.PNL2.Name = "PNL2"
        Me.PNL2.Size = New System.Drawing.Size(200, 19)
        Me.PNL2.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "名"
        '
        'TX2
        '
        Me.TX2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX2.Location = New System.Drawing.Point(27, 0)
        Me.TX2.Name = "TX2"
        Me.TX2.Size = New System.Drawing.Size(170, 19)
        Me.TX2.TabIndex = 5
        Me.TX2.Text = "ImageFileName"
        '
        'PNL1
        '
        Me.PNL1.Controls.Add(Me.Label1)
        Me.PNL1.Controls.Add(Me.TX1)
        Me.PNL1.Location = New System.Drawing.Point(0, 0)
        Me.PNL1.Name = "PNL1"
        Me.PNL1.Size = New System.Drawing.Size(80, 19)
        Me.PNL1.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "INO"
        '
        'TX1
        '
        Me.TX1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX1.Location = New System.Drawing.Point(27, 0)
        Me.TX1.Name = "TX1"
        Me.TX1.Size = New System.Drawing.Size(49, 19)
        Me.TX1.TabIndex = 5
        Me.TX1.Text = "0000000"
        Me.TX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PIC1
        '
        Me.PIC1.BackColor = System.Drawing.Color.White
        Me.PIC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PIC1.Location = New System.Drawing.Point(0, 0)
        Me.PIC1.Name = "PIC1"
        Me.PIC1.Size = New System.Drawing.Size(282, 255)
        Me.PIC1.TabIndex = 1
        Me.PIC1.TabStop = False
        '
        'PIC0
        '
        Me.PIC0.Location = New System.Drawing.Point(71, 88)
        Me.PIC0.Name = "PIC0"
        Me.PIC0.Size = New System.Drawing.Size(46, 48)
        Me.PIC0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PIC0.TabIndex = 0
        Me.PIC0.TabStop = False
        Me.PIC0.Visible = False
        '
        'PNL12
        '
        Me.PNL12.Controls.Add(Me.TX12)
        Me.PNL12.Controls.Add(Me.Label12)
        Me.PNL12.Location = New System.Drawing.Point(225, 40)
        Me.PNL12.Name = "PNL12"
        Me.PNL12.Size = New System.Drawing.Size(54, 19)
        Me.PNL12.TabIndex = 21
        '
        'TX12
        '
        Me.TX12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX12.Location = New System.Drawing.Point(27, 0)
        Me.TX12.Name = "TX12"
        Me.TX12.Size = New System.Drawing.Size(25, 19)
        Me.TX12.TabIndex = 5
        Me.TX12.Text = "0"
        Me.TX12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 11)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "DNO"
        '
        '情報表示
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 362)
        Me.Controls.Add(Me.SC)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "情報表示"
        Me.Text = "情報表示"
        Me.SC.Panel1.ResumeLayout(False)
        Me.SC.Panel2.ResumeLayout(False)
        Me.SC.Panel2.PerformLayout()
        Me.SC.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SC1.Panel1.ResumeLayout(False)
        Me.SC1.Panel2.ResumeLayout(False)
        Me.SC1.ResumeLayout(False)
        Me.PNL11.ResumeLayout(False)
        Me.PNL11.PerformLayout()
        Me.PNL10.ResumeLayout(False)
        Me.PNL10.PerformLayout()
        Me.PNL7.ResumeLayout(False)
        Me.PNL7.PerformLayout()
        Me.PNL6.ResumeLayout(False)
        Me.PNL6.PerformLayout()
        Me.PNL9.ResumeLayout(False)
        Me.PNL9.PerformLayout()
        Me.PNL8.ResumeLayout(False)
        Me.PNL8.PerformLayout()
        Me.PNL5.ResumeLayout(False)
        Me.PNL5.PerformLayout()
        Me.PNL4.ResumeLayout(False)
        Me.PNL4.PerformLayout()
        Me.PNL3.ResumeLayout(False)
        Me.PNL3.PerformLayout()
        Me.PNL2.ResumeLayout(False)
        Me.PNL2.PerformLayout()
        Me.PNL1.ResumeLayout(False)
        Me.PNL1.PerformLayout()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL12.ResumeLayout(False)
        Me.PNL12.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SC As System.Windows.Forms.SplitContainer
    Friend WithEvents PNL5 As System.Windows.Forms.Panel
    Friend WithEvents TX5 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PNL4 As System.Windows.Forms.Panel
    Friend WithEvents TX4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PNL3 As System.Windows.Forms.Panel
    Friend WithEvents TX3 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PNL2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TX2 As System.Windows.Forms.TextBox
    Friend WithEvents PNL1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TX1 As System.Windows.Forms.TextBox
    Friend WithEvents PIC0 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC1 As System.Windows.Forms.PictureBox
    Friend WithEvents PNL6 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TX6 As System.Windows.Forms.TextBox
    Friend WithEvents PNL7 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TX7 As System.Windows.Forms.TextBox
    Friend WithEvents PNL8 As System.Windows.Forms.Panel
    Friend WithEvents TX8 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PNL9 As System.Windows.Forms.Panel
    Friend WithEvents TX9 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PNL10 As System.Windows.Forms.Panel
    Friend WithEvents TX10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SC1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PNL11 As System.Windows.Forms.Panel
    Friend WithEvents TX11 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PNL12 As System.Windows.Forms.Panel
    Friend WithEvents TX12 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label

End Class
