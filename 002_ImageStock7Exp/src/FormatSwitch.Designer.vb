<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Format入替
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Format入替))
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.C1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TX3 = New System.Windows.Forms.TextBox
        Me.TX2 = New System.Windows.Forms.TextBox
        Me.TX1 = New System.Windows.Forms.TextBox
        Me.PIC6 = New System.Windows.Forms.PictureBox
        Me.PIC5 = New System.Windows.Forms.PictureBox
        Me.PIC4 = New System.Windows.Forms.PictureBox
        Me.PIC3 = New System.Windows.Forms.PictureBox
        Me.PIC2 = New System.Windows.Forms.PictureBox
        Me.PIC1 = New System.Windows.Forms.PictureBox
        Me.PNL = New System.Windows.Forms.PictureBox
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PIC6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PNL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeColumns = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.ColumnHeadersVisible = False
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C1, Me.C2})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV.Location = New System.Drawing.Point(264, 2)
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersVisible = False
        Me.DGV.RowTemplate.Height = 19
        Me.DGV.RowTemplate.ReadOnly = True
        Me.DGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DGV.Size = New System.Drawing.Size(219, 260)
        Me.DGV.TabIndex = 2
        '
        'C1
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.C1.DefaultCellStyle = DataGridViewCellStyle2
        Me.C1.HeaderText = "No"
        Me.C1.Name = "C1"
        Me.C1.Width = 50
        '
        'C2
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.C2.DefaultCellStyle = DataGridViewCellStyle3
        Me.C2.HeaderText = "NAME"
        Me.C2.Name = "C2"
        Me.C2.Width = 150
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(374, 267)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 47)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "決定"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(264, 267)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(108, 47)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "キャンセル"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TX3)
        Me.Panel1.Controls.Add(Me.TX2)
        Me.Panel1.Controls.Add(Me.TX1)
        Me.Panel1.Controls.Add(Me.PIC6)
        Me.Panel1.Controls.Add(Me.PIC5)
        Me.Panel1.Controls.Add(Me.PIC4)
        Me.Panel1.Controls.Add(Me.PIC3)
        Me.Panel1.Controls.Add(Me.PIC2)
        Me.Panel1.Controls.Add(Me.PIC1)
        Me.Panel1.Controls.Add(Me.PNL)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(260, 260)
        Me.Panel1.TabIndex = 5
        '
        'TX3
        '
        Me.TX3.BackColor = System.Drawing.Color.White
        Me.TX3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TX3.Location = New System.Drawing.Point(160, 232)
        Me.TX3.Multiline = True
        Me.TX3.Name = "TX3"
        Me.TX3.ReadOnly = True
        Me.TX3.Size = New System.Drawing.Size(70, 17)
        Me.TX3.TabIndex = 9
        Me.TX3.TabStop = False
        Me.TX3.Text = "0000×0000"
        Me.TX3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TX2
        '
        Me.TX2.BackColor = System.Drawing.Color.White
        Me.TX2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TX2.Location = New System.Drawing.Point(84, 232)
        Me.TX2.Multiline = True
        Me.TX2.Name = "TX2"
        Me.TX2.ReadOnly = True
        Me.TX2.Size = New System.Drawing.Size(70, 17)
        Me.TX2.TabIndex = 8
        Me.TX2.TabStop = False
        Me.TX2.Text = "FileName"
        Me.TX2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TX1
        '
        Me.TX1.BackColor = System.Drawing.Color.White
        Me.TX1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TX1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TX1.Location = New System.Drawing.Point(8, 232)
        Me.TX1.Multiline = True
        Me.TX1.Name = "TX1"
        Me.TX1.ReadOnly = True
        Me.TX1.Size = New System.Drawing.Size(70, 17)
        Me.TX1.TabIndex = 7
        Me.TX1.TabStop = False
        Me.TX1.Text = "No"
        Me.TX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PIC6
        '
        Me.PIC6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC6.Image = CType(resources.GetObject("PIC6.Image"), System.Drawing.Image)
        Me.PIC6.Location = New System.Drawing.Point(187, 155)
        Me.PIC6.Name = "PIC6"
        Me.PIC6.Size = New System.Drawing.Size(68, 70)
        Me.PIC6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC6.TabIndex = 6
        Me.PIC6.TabStop = False
        '
        'PIC5
        '
        Me.PIC5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC5.Image = CType(resources.GetObject("PIC5.Image"), System.Drawing.Image)
        Me.PIC5.Location = New System.Drawing.Point(113, 155)
        Me.PIC5.Name = "PIC5"
        Me.PIC5.Size = New System.Drawing.Size(68, 70)
        Me.PIC5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC5.TabIndex = 5
        Me.PIC5.TabStop = False
        '
        'PIC4
        '
        Me.PIC4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC4.Image = CType(resources.GetObject("PIC4.Image"), System.Drawing.Image)
        Me.PIC4.Location = New System.Drawing.Point(187, 79)
        Me.PIC4.Name = "PIC4"
        Me.PIC4.Size = New System.Drawing.Size(68, 70)
        Me.PIC4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC4.TabIndex = 4
        Me.PIC4.TabStop = False
        '
        'PIC3
        '
        Me.PIC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC3.Image = CType(resources.GetObject("PIC3.Image"), System.Drawing.Image)
        Me.PIC3.Location = New System.Drawing.Point(113, 79)
        Me.PIC3.Name = "PIC3"
        Me.PIC3.Size = New System.Drawing.Size(68, 70)
        Me.PIC3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC3.TabIndex = 3
        Me.PIC3.TabStop = False
        '
        'PIC2
        '
        Me.PIC2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC2.Image = CType(resources.GetObject("PIC2.Image"), System.Drawing.Image)
        Me.PIC2.Location = New System.Drawing.Point(187, 3)
        Me.PIC2.Name = "PIC2"
        Me.PIC2.Size = New System.Drawing.Size(68, 70)
        Me.PIC2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC2.TabIndex = 2
        Me.PIC2.TabStop = False
        '
        'PIC1
        '
        Me.PIC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC1.Image = CType(resources.GetObject("PIC1.Image"), System.Drawing.Image)
        Me.PIC1.Location = New System.Drawing.Point(113, 3)
        Me.PIC1.Name = "PIC1"
        Me.PIC1.Size = New System.Drawing.Size(68, 70)
        Me.PIC1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC1.TabIndex = 1
        Me.PIC1.TabStop = False
        '
        'PNL
        '
        Me.PNL.BackColor = System.Drawing.Color.LightGray
        Me.PNL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL.Location = New System.Drawing.Point(1, 1)
        Me.PNL.Name = "PNL"
        Me.PNL.Size = New System.Drawing.Size(128, 128)
        Me.PNL.TabIndex = 0
        Me.PNL.TabStop = False
        '
        'Format入替
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 317)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DGV)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Format入替"
        Me.Text = "Format切替"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PIC6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents C1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PNL As System.Windows.Forms.PictureBox
    Friend WithEvents PIC4 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC3 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC2 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC1 As System.Windows.Forms.PictureBox
    Friend WithEvents TX2 As System.Windows.Forms.TextBox
    Friend WithEvents TX1 As System.Windows.Forms.TextBox
    Friend WithEvents PIC6 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC5 As System.Windows.Forms.PictureBox
    Friend WithEvents TX3 As System.Windows.Forms.TextBox
End Class
