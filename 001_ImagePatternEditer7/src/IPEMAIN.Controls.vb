Partial Class IPEMAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field is declared WithEvents, so a handler naming one in a Handles clause is attached
    ''' when a control is assigned to the field and detached when it is reassigned; until assigned,
    ''' each field is Nothing.
    ''' </summary>
    Friend WithEvents MENU1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly, not only
    ''' this form.
    ''' </summary>
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' BASE and the six PIC fields share the PictureBox type, so one handler can serve several of
    ''' them by listing each in its Handles clause.
    ''' </summary>
    Friend WithEvents BASE As System.Windows.Forms.PictureBox
    Friend WithEvents PIC1 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC2 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC3 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC5 As System.Windows.Forms.PictureBox
    Friend WithEvents PIC4 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The order of these declarations has no effect on layout or tab order.
    ''' </summary>
    Friend WithEvents TX2 As System.Windows.Forms.TextBox
    Friend WithEvents TX1 As System.Windows.Forms.TextBox
    Friend WithEvents TX3 As System.Windows.Forms.TextBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents PIC6 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A ContextMenuStrip shows on right-click only for controls whose ContextMenuStrip property
    ''' refers to it, or when its Show method is called.
    ''' </summary>
    Friend WithEvents MENU2 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Every field from here to the end is a ToolStripMenuItem, which can be both a clickable entry
    ''' and, through its DropDownItems collection, the parent of a submenu.
    ''' </summary>
    Friend WithEvents 作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 標準設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BASE新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC1新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC2新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC3新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC4新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC5新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC6新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TX1新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TX2新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TX3新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BASE削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC1削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC2削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC3削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC4削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC5削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC6削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
