' Windows Forms window class whose controls are created by InitializeComponent when the form is
' constructed: menu items, grid columns, text boxes, a combo box, buttons, labels and a split
' container. It also keeps public integer and string fields and fixed-size arrays that any code
' holding the form can read or change. Dispose releases the component container before handing off
' to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class IPEMAIN
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets methods with Handles clauses receive the controls' events,
    ''' and assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents TX1削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TX2削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TX3削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BASEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC1標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC2標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC3標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC4標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC5標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC6標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TX1標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TX2標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TX3標準値設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SEL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FLAG As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TXPNO As System.Windows.Forms.TextBox
    Friend WithEvents TXPNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CBOX As System.Windows.Forms.ComboBox
    Friend WithEvents CHKBTN As System.Windows.Forms.Button
    Friend WithEvents CBOXP As System.Windows.Forms.Label
    Friend WithEvents Base枠FitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Base枠FitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Pat移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 作成ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 登録 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SC As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' These fields are Public and start at zero, the Integer default, until something assigns
    ''' them.
    ''' </summary>
    Public PWIDTH As Integer
    Public SYSX As Integer
    Public SYSY As Integer
    Public IDGVF As Integer
    Public ITEMF As Integer
    Public POSX As Integer
    Public POSY As Integer
    ''' <summary>
    ''' A VB array bound is the last index, so DBPNAME and DBPUSEF each hold 201 elements, indices 0
    ''' through 200.
    ''' </summary>
    Public DBPNAME(200) As String
    Public DBPUSEF(200) As Integer
    ''' <summary>
    ''' DBPDT has 2001 rows by 8 columns (0 to 2000, 0 to 7), which is 16008 integers, all zero at
    ''' start. DBDTA has 2001 strings, all Nothing until set.
    ''' </summary>
    Public DBPDT(2000, 7) As Integer
    Public DBDTA(2000) As String
    Public SELNO As Integer
    Public SELNAME As String
    Public CHKF As Integer
    Public PROTECT As Integer
    Public KCODE As Integer

    ''' <summary>
    ''' Control fields stay Nothing until InitializeComponent runs, so it must come first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit dispose, and the Nothing check covers a
            ' form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
