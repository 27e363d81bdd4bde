<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 設定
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(設定))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TEXT6 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TEXT5 = New System.Windows.Forms.TextBox
        Me.TEXT4 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TEXT3 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TEXT2 = New System.Windows.Forms.TextBox
        Me.BTN1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TEXT1 = New System.Windows.Forms.TextBox
        Me.設定MENU1 = New System.Windows.Forms.MenuStrip
        Me.DB構成CHK実行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DBImageFileCHKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.空ImageNoCHK実行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.PTEXT5 = New System.Windows.Forms.TextBox
        Me.PTEXT4 = New System.Windows.Forms.TextBox
        Me.PTEXT3 = New System.Windows.Forms.TextBox
        Me.PTEXT2 = New System.Windows.Forms.TextBox
        Me.PTEXT1 = New System.Windows.Forms.TextBox
        Me.新規DB作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        Me.設定MENU1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TEXT6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TEXT5)
        Me.GroupBox1.Controls.Add(Me.TEXT4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TEXT3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TEXT2)
        Me.GroupBox1.Controls.Add(Me.BTN1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TEXT1)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(645, 155)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "DB Select"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 127)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Stock Dir"
        '
        'TEXT6
        '
        Me.TEXT6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXT6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TEXT6.Location = New System.Drawing.Point(59, 125)
        Me.TEXT6.Name = "TEXT6"
        Me.TEXT6.ReadOnly = True
        Me.TEXT6.Size = New System.Drawing.Size(580, 19)
        Me.TEXT6.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "LIST Dir"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "IMG Dir"
        '
        'TEXT5
        '
        Me.TEXT5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXT5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TEXT5.Location = New System.Drawing.Point(59, 105)
        Me.TEXT5.Name = "TEXT5"
        Me.TEXT5.ReadOnly = True
        Me.TEXT5.Size = New System.Drawing.Size(580, 19)
        Me.TEXT5.TabIndex = 7
        '
        'TEXT4
        '
        Me.TEXT4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXT4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TEXT4.Location = New System.Drawing.Point(59, 85)
        Me.TEXT4.Name = "TEXT4"
        Me.TEXT4.ReadOnly = True
        Me.TEXT4.Size = New System.Drawing.Size(580, 19)
        Me.TEXT4.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "DB Dir"
        '
        'TEXT3
        '
        Me.TEXT3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TEXT3.Location = New System.Drawing.Point(59, 65)
        Me.TEXT3.Name = "TEXT3"
        Me.TEXT3.ReadOnly = True
        Me.TEXT3.Size = New System.Drawing.Size(580, 19)
        Me.TEXT3.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "PRG Dir"
        '
        'TEXT2
        '
        Me.TEXT2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TEXT2.Location = New System.Drawing.Point(59, 45)
        Me.TEXT2.Name = "TEXT2"
        Me.TEXT2.ReadOnly = True
        Me.TEXT2.Size = New System.Drawing.Size(580, 19)
        Me.TEXT2.TabIndex = 3
        '
        'BTN1
        '
        Me.BTN1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN1.Location = New System.Drawing.Point(608, 17)
        Me.BTN1.Name = "BTN1"
        Me.BTN1.Size = New System.Drawing.Size(31, 19)
        Me.BTN1.TabIndex = 2
        Me.BTN1.Text = "Dir"
        Me.BTN1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "SYS Dir"
        '
        'TEXT1
        '
        Me.TEXT1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXT1.Location = New System.Drawing.Point(57, 18)
        Me.TEXT1.Name = "TEXT1"
        Me.TEXT1.ReadOnly = True
        Me.TEXT1.Size = New System.Drawing.Size(545, 19)
        Me.TEXT1.TabIndex = 0
        '
        '設定MENU1
        '
        Me.設定MENU1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DB構成CHK実行ToolStripMenuItem, Me.DBImageFileCHKToolStripMenuItem, Me.新規DB作成ToolStripMenuItem})
        Me.設定MENU1.Location = New System.Drawing.Point(0, 0)
        Me.設定MENU1.Name = "設定MENU1"
        Me.設定MENU1.Size = New System.Drawing.Size(673, 24)
        Me.設定MENU1.TabIndex = 1
        Me.設定MENU1.Text = "MenuStrip1"
        '
        'DB構成CHK実行ToolStripMenuItem
        '
        Me.DB構成CHK実行ToolStripMenuItem.Name = "DB構成CHK実行ToolStripMenuItem"
        Me.DB構成CHK実行ToolStripMenuItem.Size = New System.Drawing.Size(104, 20)
        Me.DB構成CHK実行ToolStripMenuItem.Text = "DB構成CHK実行"
        '
        'DBImageFileCHKToolStripMenuItem
        '
        Me.DBImageFileCHKToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.空ImageNoCHK実行ToolStripMenuItem})
        Me.DBImageFileCHKToolStripMenuItem.Name = "DBImageFileCHKToolStripMenuItem"
        Me.DBImageFileCHKToolStripMenuItem.Size = New System.Drawing.Size(109, 20)
        Me.DBImageFileCHKToolStripMenuItem.Text = "DB ImageFileCHK"
        '
        '空ImageNoCHK実行ToolStripMenuItem
        '
        Me.空ImageNoCHK実行ToolStripMenuItem.Name = "空ImageNoCHK実行ToolStripMenuItem"
        Me.空ImageNoCHK実行ToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.空ImageNoCHK実行ToolStripMenuItem.Text = "空ImageNoCHK実行"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.PTEXT5)
        Me.GroupBox2.Controls.Add(Me.PTEXT4)
        Me.GroupBox2.Controls.Add(Me.PTEXT3)
        Me.GroupBox2.Controls.Add(Me.PTEXT2)
        Me.GroupBox2.Controls.Add(Me.PTEXT1)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 189)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(644, 59)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ParamName"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(569, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(18, 12)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "P5"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(443, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 12)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "P4"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(321, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 12)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "P3"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(195, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(18, 12)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "P2"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(67, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 12)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "P1"
        '
        'PTEXT5
        '
        Me.PTEXT5.Location = New System.Drawing.Point(518, 30)
        Me.PTEXT5.Name = "PTEXT5"
        Me.PTEXT5.Size = New System.Drawing.Size(120, 19)
        Me.PTEXT5.TabIndex = 4
        '
        'PTEXT4
        '
        Me.PTEXT4.Location = New System.Drawing.Point(392, 30)
        Me.PTEXT4.Name = "PTEXT4"
        Me.PTEXT4.Size = New System.Drawing.Size(120, 19)
        Me.PTEXT4.TabIndex = 3
        '
        'PTEXT3
        '
        Me.PTEXT3.Location = New System.Drawing.Point(266, 30)
        Me.PTEXT3.Name = "PTEXT3"
        Me.PTEXT3.Size = New System.Drawing.Size(120, 19)
        Me.PTEXT3.TabIndex = 2
        '
        'PTEXT2
        '
        Me.PTEXT2.Location = New System.Drawing.Point(140, 30)
        Me.PTEXT2.Name = "PTEXT2"
        Me.PTEXT2.Size = New System.Drawing.Size(120, 19)
        Me.PTEXT2.TabIndex = 1
        '
        'PTEXT1
        '
        Me.PTEXT1.Location = New System.Drawing.Point(14, 30)
        Me.PTEXT1.Name = "PTEXT1"
        Me.PTEXT1.Size = New System.Drawing.Size(120, 19)
        Me.PTEXT1.TabIndex = 0
        '
        '新規DB作成ToolStripMenuItem
        '
        Me.新規DB作成ToolStripMenuItem.Name = "新規DB作成ToolStripMenuItem"
        Me.新規DB作成ToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.新規DB作成ToolStripMenuItem.Text = "新規DB作成"
        '
        '設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 302)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.設定MENU1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.設定MENU1
        Me.Name = "設定"
        Me.Text = "設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.設定MENU1.ResumeLayout(False)
        Me.設定MENU1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents 設定MENU1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TEXT1 As System.Windows.Forms.TextBox
    Friend WithEvents DB構成CHK実行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TEXT3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TEXT2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TEXT5 As System.Windows.Forms.TextBox
    Friend WithEvents TEXT4 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TEXT6 As System.Windows.Forms.TextBox
    Friend WithEvents DBImageFileCHKToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 空ImageNoCHK実行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PTEXT3 As System.Windows.Forms.TextBox
    Friend WithEvents PTEXT2 As System.Windows.Forms.TextBox
    Friend WithEvents PTEXT1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PTEXT5 As System.Windows.Forms.TextBox
    Friend WithEvents PTEXT4 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents 新規DB作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
