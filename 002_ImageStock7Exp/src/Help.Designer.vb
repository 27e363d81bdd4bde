<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Help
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
        Me.HDGV = New System.Windows.Forms.DataGridView
        Me.H00 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H01 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.HDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HDGV
        '
        Me.HDGV.AllowUserToAddRows = False
        Me.HDGV.AllowUserToDeleteRows = False
        Me.HDGV.AllowUserToResizeRows = False
        Me.HDGV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.HDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.H00, Me.H01})
        Me.HDGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HDGV.Location = New System.Drawing.Point(0, 0)
        Me.HDGV.Name = "HDGV"
        Me.HDGV.ReadOnly = True
        Me.HDGV.RowHeadersVisible = False
        Me.HDGV.RowTemplate.Height = 21
        Me.HDGV.Size = New System.Drawing.Size(400, 480)
        Me.HDGV.TabIndex = 0
        '
        'H00
        '
        Me.H00.HeaderText = "メニュー"
        Me.H00.Name = "H00"
        Me.H00.ReadOnly = True
        '
        'H01
        '
        Me.H01.HeaderText = "項目"
        Me.H01.Name = "H01"
        Me.H01.ReadOnly = True
        '
        'Help
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 480)
        Me.Controls.Add(Me.HDGV)
        Me.Name = "Help"
        Me.Text = "HELP"
        CType(Me.HDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HDGV As System.Windows.Forms.DataGridView
    Friend WithEvents H00 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H01 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
