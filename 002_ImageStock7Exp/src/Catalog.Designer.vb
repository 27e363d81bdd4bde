<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Catalog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Catalog))
        Me.PIC0 = New System.Windows.Forms.PictureBox
        Me.PIC1 = New System.Windows.Forms.PictureBox
        Me.PIC2 = New System.Windows.Forms.PictureBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.PIC3 = New System.Windows.Forms.PictureBox
        Me.PIC4 = New System.Windows.Forms.PictureBox
        Me.TX1 = New System.Windows.Forms.TextBox
        Me.TX2 = New System.Windows.Forms.TextBox
        Me.TX3 = New System.Windows.Forms.TextBox
        Me.PIC5 = New System.Windows.Forms.PictureBox
        CType(Me.PIC0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PIC0
        '
        Me.PIC0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC0.Location = New System.Drawing.Point(462, 1)
        Me.PIC0.Name = "PIC0"
        Me.PIC0.Size = New System.Drawing.Size(90, 88)
        Me.PIC0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PIC0.TabIndex = 0
        Me.PIC0.TabStop = False
        '
        'PIC1
        '
        Me.PIC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC1.Location = New System.Drawing.Point(200, 0)
        Me.PIC1.Name = "PIC1"
        Me.PIC1.Size = New System.Drawing.Size(256, 256)
        Me.PIC1.TabIndex = 1
        Me.PIC1.TabStop = False
        '
        'PIC2
        '
        Me.PIC2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC2.Location = New System.Drawing.Point(1, 1)
        Me.PIC2.Name = "PIC2"
        Me.PIC2.Size = New System.Drawing.Size(64, 64)
        Me.PIC2.TabIndex = 2
        Me.PIC2.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1, 65)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PIC3
        '
        Me.PIC3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC3.Location = New System.Drawing.Point(71, 0)
        Me.PIC3.Name = "PIC3"
        Me.PIC3.Size = New System.Drawing.Size(32, 32)
        Me.PIC3.TabIndex = 4
        Me.PIC3.TabStop = False
        '
        'PIC4
        '
        Me.PIC4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC4.Location = New System.Drawing.Point(109, 0)
        Me.PIC4.Name = "PIC4"
        Me.PIC4.Size = New System.Drawing.Size(32, 32)
        Me.PIC4.TabIndex = 5
        Me.PIC4.TabStop = False
        '
        'TX1
        '
        Me.TX1.Location = New System.Drawing.Point(5, 258)
        Me.TX1.Name = "TX1"
        Me.TX1.Size = New System.Drawing.Size(451, 19)
        Me.TX1.TabIndex = 6
        Me.TX1.Text = "012345678901234567890123456789012345678901234567890123"
        '
        'TX2
        '
        Me.TX2.Location = New System.Drawing.Point(5, 276)
        Me.TX2.Name = "TX2"
        Me.TX2.Size = New System.Drawing.Size(451, 19)
        Me.TX2.TabIndex = 7
        Me.TX2.Text = "012345678901234567890123456789012345678901234567890123"
        '
        'TX3
        '
        Me.TX3.Location = New System.Drawing.Point(5, 296)
        Me.TX3.Name = "TX3"
        Me.TX3.Size = New System.Drawing.Size(451, 19)
        Me.TX3.TabIndex = 8
        Me.TX3.Text = "012345678901234567890123456789012345678901234567890123"
        '
        'PIC5
        '
        Me.PIC5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC5.Location = New System.Drawing.Point(147, 1)
        Me.PIC5.Name = "PIC5"
        Me.PIC5.Size = New System.Drawing.Size(16, 16)
        Me.PIC5.TabIndex = 9
        Me.PIC5.TabStop = False
        '
        'Catalog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(809, 327)
        Me.ControlBox = False
        Me.Controls.Add(Me.PIC5)
        Me.Controls.Add(Me.TX3)
        Me.Controls.Add(Me.TX2)
        Me.Controls.Add(Me.TX1)
        Me.Controls.Add(Me.PIC4)
        Me.Controls.Add(Me.PIC3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PIC2)
        Me.Controls.Add(Me.PIC1)
        Me.Controls.Add(Me.PIC0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Catalog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Catalog"
        CType(Me.PIC0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PIC0 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC1 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PIC3 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC4 As System.Windows.Forms.PictureBox
    Friend WithEvents TX1 As System.Windows.Forms.TextBox
    Friend WithEvents TX2 As System.Windows.Forms.TextBox
    Friend WithEvents TX3 As System.Windows.Forms.TextBox
    Friend WithEvents PIC5 As System.Windows.Forms.PictureBox
End Class
