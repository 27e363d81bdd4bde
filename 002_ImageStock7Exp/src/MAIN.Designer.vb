<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MAIN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MAIN))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SW_CLOSE = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.EDITBUFF = New System.Windows.Forms.DataGridView
        Me.C00 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C01 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C02 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C03 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C04 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C05 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C06 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C07 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C08 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C09 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.C17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1.SuspendLayout()
        CType(Me.SW_CLOSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EDITBUFF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("HGP創英角ﾎﾟｯﾌﾟ体", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.Location = New System.Drawing.Point(1, 1)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 40)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "窓"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "ISv7"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("HG創英角ﾎﾟｯﾌﾟ体", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New System.Drawing.Point(1, 41)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(40, 40)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "窓"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Font = New System.Drawing.Font("HG創英角ﾎﾟｯﾌﾟ体", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button4.Location = New System.Drawing.Point(1, 81)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(40, 40)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "情"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Font = New System.Drawing.Font("HG創英角ﾎﾟｯﾌﾟ体", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button5.Location = New System.Drawing.Point(1, 121)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(40, 40)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "索"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSlateGray
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Location = New System.Drawing.Point(1, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(42, 163)
        Me.Panel1.TabIndex = 6
        '
        'SW_CLOSE
        '
        Me.SW_CLOSE.BackgroundImage = CType(resources.GetObject("SW_CLOSE.BackgroundImage"), System.Drawing.Image)
        Me.SW_CLOSE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SW_CLOSE.Location = New System.Drawing.Point(30, 4)
        Me.SW_CLOSE.Name = "SW_CLOSE"
        Me.SW_CLOSE.Size = New System.Drawing.Size(12, 12)
        Me.SW_CLOSE.TabIndex = 7
        Me.SW_CLOSE.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("HG創英角ﾎﾟｯﾌﾟ体", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(2, 220)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 40)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "設"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.Font = New System.Drawing.Font("HG創英角ﾎﾟｯﾌﾟ体", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button6.Location = New System.Drawing.Point(2, 180)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(40, 40)
        Me.Button6.TabIndex = 9
        Me.Button6.Text = "仮"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'EDITBUFF
        '
        Me.EDITBUFF.AllowUserToAddRows = False
        Me.EDITBUFF.AllowUserToDeleteRows = False
        Me.EDITBUFF.AllowUserToResizeRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EDITBUFF.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.EDITBUFF.ColumnHeadersHeight = 20
        Me.EDITBUFF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.EDITBUFF.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C00, Me.C01, Me.C02, Me.C03, Me.C04, Me.C05, Me.C06, Me.C07, Me.C08, Me.C09, Me.C10, Me.C11, Me.C12, Me.C13, Me.C14, Me.C15, Me.C16, Me.C17})
        Me.EDITBUFF.Location = New System.Drawing.Point(49, 4)
        Me.EDITBUFF.Name = "EDITBUFF"
        Me.EDITBUFF.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EDITBUFF.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.EDITBUFF.RowHeadersVisible = False
        Me.EDITBUFF.RowHeadersWidth = 50
        Me.EDITBUFF.RowTemplate.Height = 21
        Me.EDITBUFF.Size = New System.Drawing.Size(1039, 254)
        Me.EDITBUFF.TabIndex = 10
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
        'MAIN
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Desktop
        Me.ClientSize = New System.Drawing.Size(44, 270)
        Me.ControlBox = False
        Me.Controls.Add(Me.EDITBUFF)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.SW_CLOSE)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(44, 270)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(44, 270)
        Me.Name = "MAIN"
        Me.Opacity = 0
        Me.Text = "ImageStock"
        Me.Panel1.ResumeLayout(False)
        CType(Me.SW_CLOSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EDITBUFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SW_CLOSE As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents EDITBUFF As System.Windows.Forms.DataGridView
    Friend WithEvents C00 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C04 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C05 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C06 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C07 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C08 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C09 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C17 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
