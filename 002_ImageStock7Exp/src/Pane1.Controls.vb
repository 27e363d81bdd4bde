' Declares the control fields of the form 窓1 as Friend WithEvents members, with no construction,
' layout or event handlers in this part. A field holds Nothing until something assigns it an
' instance. Because each field is WithEvents, any Handles clause that names it is reattached
' automatically when a new instance is assigned, and detached when the field is set to Nothing.
' Friend access lets any code in the same assembly read or replace these controls directly.
Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    Friend WithEvents 処理中 As System.Windows.Forms.Panel
    Friend WithEvents 処理中PIC As System.Windows.Forms.PictureBox
    Friend WithEvents BBTBL As System.Windows.Forms.DataGridView
    Friend WithEvents T00 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents T01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents T02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents T03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BLKTBL As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Eleven text-box column fields follow in sequence, and the sixth is spelled B5 without the
    ''' leading zero that the others use, so code must refer to it by that exact name.
    ''' </summary>
    Friend WithEvents B00 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B04 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B06 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B07 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B08 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B09 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SORTPNL As System.Windows.Forms.Panel
    Friend WithEvents SBTNS As System.Windows.Forms.Panel
    ''' <summary>
    ''' The buttons are declared from SBTN4 down to SBTN1; declaration order has no effect on tab
    ''' order or placement, which come from each control's TabIndex and layout properties.
    ''' </summary>
    Friend WithEvents SBTN4 As System.Windows.Forms.Button
    Friend WithEvents SBTN3 As System.Windows.Forms.Button
    Friend WithEvents SBTN2 As System.Windows.Forms.Button
    Friend WithEvents SBTN1 As System.Windows.Forms.Button
    Friend WithEvents 連動SW As System.Windows.Forms.Button
    Friend WithEvents TC As System.Windows.Forms.TabControl
    Friend WithEvents TP1 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' These three list boxes come from the Microsoft.VisualBasic.Compatibility assembly rather
    ''' than Windows Forms, so the project must keep a reference to that library for the form to
    ''' compile.
    ''' </summary>
    Friend WithEvents DirListBox1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Friend WithEvents DriveListBox1 As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Friend WithEvents FileListBox1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Friend WithEvents TP2 As System.Windows.Forms.TabPage
    Friend WithEvents PBASE As System.Windows.Forms.Panel
    Friend WithEvents VSBASE As System.Windows.Forms.Panel
    ''' <summary>
    ''' With the standard VScrollBar, the largest Value a user can reach by scrolling is Maximum
    ''' minus LargeChange plus one; for example, the defaults of Maximum 100 and LargeChange 10 stop
    ''' at 91.
    ''' </summary>
    Friend WithEvents VSB As System.Windows.Forms.VScrollBar
    Friend WithEvents VSBSW2 As System.Windows.Forms.Button
    Friend WithEvents VSBSW1 As System.Windows.Forms.Button
    Friend WithEvents TP3 As System.Windows.Forms.TabPage
    Friend WithEvents MENU1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Dir構成isb読込ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Dir構成isb保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Format切替ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Format作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents STDSP As System.Windows.Forms.StatusStrip
    Friend WithEvents STDSP1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents STDSP2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents STDSP3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuPIC As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BLK登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BLK解除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択解除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択画像表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択画像削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread only after Enabled is True or Start is
    ''' called, so its handler can touch these controls without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuListB As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ファイルコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル貼付ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル名変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 画像表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This timer runs independently of Timer1, with its own Interval and Enabled state.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
