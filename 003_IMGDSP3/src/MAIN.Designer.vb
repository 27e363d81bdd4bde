<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MAIN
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MAIN))
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.PIC0 = New System.Windows.Forms.PictureBox
        Me.PIC1 = New System.Windows.Forms.PictureBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.LB1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PIC3 = New System.Windows.Forms.PictureBox
        Me.PIC2 = New System.Windows.Forms.PictureBox
        Me.AUTOSW = New System.Windows.Forms.Button
        Me.BTN1 = New System.Windows.Forms.Button
        Me.BTN2 = New System.Windows.Forms.Button
        Me.BTN3 = New System.Windows.Forms.Button
        Me.BTN4 = New System.Windows.Forms.Button
        Me.BTN5 = New System.Windows.Forms.Button
        Me.HSB = New System.Windows.Forms.HScrollBar
        Me.VSB = New System.Windows.Forms.VScrollBar
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BTN6 = New System.Windows.Forms.Button
        Me.MENU1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.スライドT0secToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.スライドT05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.スライドt10secToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.スライドT20secToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.スライドT30secToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PIC0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PIC3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MENU1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(182, 178)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(72, 64)
        Me.ListBox1.TabIndex = 1
        Me.ListBox1.Visible = False
        '
        'PIC0
        '
        Me.PIC0.Location = New System.Drawing.Point(0, 27)
        Me.PIC0.Name = "PIC0"
        Me.PIC0.Size = New System.Drawing.Size(150, 150)
        Me.PIC0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PIC0.TabIndex = 2
        Me.PIC0.TabStop = False
        Me.PIC0.Visible = False
        '
        'PIC1
        '
        Me.PIC1.Location = New System.Drawing.Point(0, 0)
        Me.PIC1.Name = "PIC1"
        Me.PIC1.Size = New System.Drawing.Size(215, 199)
        Me.PIC1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PIC1.TabIndex = 3
        Me.PIC1.TabStop = False
        Me.PIC1.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LB1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 333)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(389, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'LB1
        '
        Me.LB1.Name = "LB1"
        Me.LB1.Size = New System.Drawing.Size(0, 17)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PIC3)
        Me.Panel1.Controls.Add(Me.PIC2)
        Me.Panel1.Controls.Add(Me.PIC1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(370, 312)
        Me.Panel1.TabIndex = 6
        '
        'PIC3
        '
        Me.PIC3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PIC3.BackColor = System.Drawing.Color.Transparent
        Me.PIC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC3.Location = New System.Drawing.Point(3, 3)
        Me.PIC3.Name = "PIC3"
        Me.PIC3.Size = New System.Drawing.Size(89, 77)
        Me.PIC3.TabIndex = 5
        Me.PIC3.TabStop = False
        Me.PIC3.Visible = False
        '
        'PIC2
        '
        Me.PIC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PIC2.Location = New System.Drawing.Point(0, 0)
        Me.PIC2.Name = "PIC2"
        Me.PIC2.Size = New System.Drawing.Size(370, 312)
        Me.PIC2.TabIndex = 4
        Me.PIC2.TabStop = False
        '
        'AUTOSW
        '
        Me.AUTOSW.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AUTOSW.BackColor = System.Drawing.Color.LightGray
        Me.AUTOSW.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AUTOSW.Location = New System.Drawing.Point(320, 336)
        Me.AUTOSW.Name = "AUTOSW"
        Me.AUTOSW.Size = New System.Drawing.Size(50, 20)
        Me.AUTOSW.TabIndex = 7
        Me.AUTOSW.Text = "全表示"
        Me.AUTOSW.UseVisualStyleBackColor = False
        '
        'BTN1
        '
        Me.BTN1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN1.Location = New System.Drawing.Point(240, 338)
        Me.BTN1.Name = "BTN1"
        Me.BTN1.Size = New System.Drawing.Size(23, 18)
        Me.BTN1.TabIndex = 8
        Me.BTN1.Text = "■"
        Me.BTN1.UseVisualStyleBackColor = True
        '
        'BTN2
        '
        Me.BTN2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN2.Location = New System.Drawing.Point(264, 338)
        Me.BTN2.Name = "BTN2"
        Me.BTN2.Size = New System.Drawing.Size(23, 18)
        Me.BTN2.TabIndex = 9
        Me.BTN2.Text = ">"
        Me.BTN2.UseVisualStyleBackColor = True
        '
        'BTN3
        '
        Me.BTN3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN3.Location = New System.Drawing.Point(216, 338)
        Me.BTN3.Name = "BTN3"
        Me.BTN3.Size = New System.Drawing.Size(23, 18)
        Me.BTN3.TabIndex = 10
        Me.BTN3.Text = "<"
        Me.BTN3.UseVisualStyleBackColor = True
        '
        'BTN4
        '
        Me.BTN4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN4.Location = New System.Drawing.Point(288, 338)
        Me.BTN4.Name = "BTN4"
        Me.BTN4.Size = New System.Drawing.Size(30, 18)
        Me.BTN4.TabIndex = 11
        Me.BTN4.Text = ">>"
        Me.BTN4.UseVisualStyleBackColor = True
        '
        'BTN5
        '
        Me.BTN5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN5.Location = New System.Drawing.Point(185, 338)
        Me.BTN5.Name = "BTN5"
        Me.BTN5.Size = New System.Drawing.Size(30, 18)
        Me.BTN5.TabIndex = 12
        Me.BTN5.Text = "<<"
        Me.BTN5.UseVisualStyleBackColor = True
        '
        'HSB
        '
        Me.HSB.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HSB.Location = New System.Drawing.Point(0, 321)
        Me.HSB.Name = "HSB"
        Me.HSB.Size = New System.Drawing.Size(389, 12)
        Me.HSB.TabIndex = 13
        '
        'VSB
        '
        Me.VSB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VSB.Location = New System.Drawing.Point(377, 0)
        Me.VSB.Name = "VSB"
        Me.VSB.Size = New System.Drawing.Size(12, 320)
        Me.VSB.TabIndex = 14
        '
        'BTN6
        '
        Me.BTN6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN6.BackgroundImage = CType(resources.GetObject("BTN6.BackgroundImage"), System.Drawing.Image)
        Me.BTN6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BTN6.Location = New System.Drawing.Point(164, 338)
        Me.BTN6.Name = "BTN6"
        Me.BTN6.Size = New System.Drawing.Size(20, 17)
        Me.BTN6.TabIndex = 15
        Me.BTN6.UseVisualStyleBackColor = True
        '
        'MENU1
        '
        Me.MENU1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.スライドT0secToolStripMenuItem, Me.スライドT05ToolStripMenuItem, Me.スライドt10secToolStripMenuItem, Me.スライドT20secToolStripMenuItem, Me.スライドT30secToolStripMenuItem})
        Me.MENU1.Name = "MENU1"
        Me.MENU1.Size = New System.Drawing.Size(159, 114)
        '
        'スライドT0secToolStripMenuItem
        '
        Me.スライドT0secToolStripMenuItem.Name = "スライドT0secToolStripMenuItem"
        Me.スライドT0secToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.スライドT0secToolStripMenuItem.Text = "スライド(T=0sec)"
        '
        'スライドT05ToolStripMenuItem
        '
        Me.スライドT05ToolStripMenuItem.Name = "スライドT05ToolStripMenuItem"
        Me.スライドT05ToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.スライドT05ToolStripMenuItem.Text = "スライド(T=0.5sec)"
        '
        'スライドt10secToolStripMenuItem
        '
        Me.スライドt10secToolStripMenuItem.Name = "スライドt10secToolStripMenuItem"
        Me.スライドt10secToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.スライドt10secToolStripMenuItem.Text = "スライド(T=1.0sec)"
        '
        'スライドT20secToolStripMenuItem
        '
        Me.スライドT20secToolStripMenuItem.Name = "スライドT20secToolStripMenuItem"
        Me.スライドT20secToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.スライドT20secToolStripMenuItem.Text = "スライド(T=2.0sec)"
        '
        'スライドT30secToolStripMenuItem
        '
        Me.スライドT30secToolStripMenuItem.Name = "スライドT30secToolStripMenuItem"
        Me.スライドT30secToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.スライドT30secToolStripMenuItem.Text = "スライド(T=3.0sec)"
        '
        'Timer2
        '
        Me.Timer2.Interval = 20
        '
        'MAIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 355)
        Me.Controls.Add(Me.BTN6)
        Me.Controls.Add(Me.VSB)
        Me.Controls.Add(Me.HSB)
        Me.Controls.Add(Me.BTN5)
        Me.Controls.Add(Me.BTN4)
        Me.Controls.Add(Me.BTN3)
        Me.Controls.Add(Me.BTN2)
        Me.Controls.Add(Me.BTN1)
        Me.Controls.Add(Me.AUTOSW)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PIC0)
        Me.Controls.Add(Me.ListBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MAIN"
        Me.Text = "ImgDsp3.1(FWork3.5)"
        CType(Me.PIC0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PIC3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MENU1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents PIC0 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents AUTOSW As System.Windows.Forms.Button
    Friend WithEvents BTN1 As System.Windows.Forms.Button
    Friend WithEvents BTN2 As System.Windows.Forms.Button
    Friend WithEvents BTN3 As System.Windows.Forms.Button
    Friend WithEvents BTN4 As System.Windows.Forms.Button
    Friend WithEvents BTN5 As System.Windows.Forms.Button
    Friend WithEvents LB1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PIC2 As System.Windows.Forms.PictureBox
    Friend WithEvents HSB As System.Windows.Forms.HScrollBar
    Friend WithEvents VSB As System.Windows.Forms.VScrollBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BTN6 As System.Windows.Forms.Button
    Friend WithEvents MENU1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents スライドT0secToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents スライドT05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents スライドt10secToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents スライドT20secToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents スライドT30secToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PIC3 As System.Windows.Forms.PictureBox

End Class
