' Holds the shared state of a designer-generated Windows Forms form: designer controls (list
' boxes, panels, grid columns, a label), fixed-size control arrays, integer flags, counters and
' coordinates, colours, directory fields and an integer table. The constructor runs
' InitializeComponent, which creates the designer controls. The control arrays start with every
' slot Nothing until other code fills them, Integer fields start at zero and String slots at
' Nothing. Public members can be read and changed from outside the form, so their values are not
' owned by this class alone.
Imports Microsoft.VisualBasic.Compatibility.VB6
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    'フォームをクリーンアップするために Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these Friend WithEvents lets handlers in the partial class attach with Handles
    ''' clauses; assigning a new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ListBox6 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' The seventeen numbered DataGridViewTextBoxColumn fields are separate from the C-prefixed set
    ''' below, so code that looks up columns must use the right family of names.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The C-prefixed columns run from C01 to C17 with no C08, which makes sixteen fields, so a
    ''' loop that builds these names from consecutive numbers would hit a name that does not exist.
    ''' </summary>
    Friend WithEvents C01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C04 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C05 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C06 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C07 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C09 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents フォルダ警告 As System.Windows.Forms.Label

    Public DBGF As Integer
    Public 連動無効F As Integer
    Public MDIRF As Integer

    ''' <summary>
    ''' VB array bounds are inclusive, so each of these declarations has 402 slots, indexed 0 to
    ''' 401, and each slot holds Nothing until a control is created and assigned.
    ''' </summary>
    Public PICB(401) As System.Windows.Forms.Panel
    Public PICA(401) As System.Windows.Forms.Panel
    ''' <summary>
    ''' PIC is declared with upper bound 402, giving 403 slots, one more than the panel and text box
    ''' arrays, so index 402 exists only here.
    ''' </summary>
    Public PIC(402) As PictureBox
    Public TXNO(401) As TextBox
    Public TXNA(401) As TextBox
    Public TXSZ(401) As TextBox

    Public WDRGNO As Integer
    Public WMDRAG As Integer
    Public WMDCOPY As Integer
    Public WMDROP As Integer

    Private PNLXC As Integer
    Private PNLYC As Integer
    Private PNLCNT As Integer
    Private PNLW As Integer
    Private PNLH As Integer

    Public BLKCNT As Integer

    Private BUFFSEL As Integer

    Private PICC As Integer
    Private TXNOC As Integer
    Private TXNAC As Integer
    Private TXSZC As Integer

    Private WINSTF As Integer
    Private IMGC1 As Integer
    Private TROWC As Integer

    Private VSBSF As Integer
    Private VSBAK As Integer
    Private VSBCF As Integer

    ''' <summary>
    ''' Alpha 100 out of 255 makes both colours about 39% opaque; COL is near-white and COL2 is red
    ''' with the same transparency.
    ''' </summary>
    Private COL As Color = Color.FromArgb(100, 250, 250, 250)
    Private COL2 As Color = Color.FromArgb(100, 250, 10, 10)

    Private BLKXC As Integer
    Private BLKYC As Integer

    Public BLKINF As Integer
    Public BLKOUTF As Integer

    Private WPBASEX As Integer
    Private WPBASEY As Integer

    Public CADR1 As Integer
    Public CADR2 As Integer
    Public BADR1 As Integer
    Public BADR2 As Integer
    Public ADR1 As Integer
    Public ADR2 As Integer

    Private BBTBLBAK As Integer

    Public RESIZEF As Integer
    Private SORTPF As Integer

    Private BK1 As Integer
    Private BK2 As Integer
    Private BK3 As Integer
    Private BK4 As Integer
    Public ISBF As Integer

    Private CATALOGF As Integer

    Public BBTBLADR As Integer

    'dir情報
    Public DIRTYPE As Integer
    Public DIRICOUNT As Integer
    Public DIRFCOUNT As Integer
    Public DIRLCOUNT As Integer
    Public DIRISBF As Integer
    Public DIRISDF As Integer

    ''' <summary>
    ''' These six fields have the same names as the DIR fields above plus a W prefix and are kept as
    ''' separate storage, so writing one set does not change the other.
    ''' </summary>
    Public WDIRTYPE As Integer
    Public WDIRICOUNT As Integer
    Public WDIRFCOUNT As Integer
    Public WDIRLCOUNT As Integer
    Public WDIRISBF As Integer
    Public WDIRISDF As Integer

    ''' <summary>
    ''' Upper bound 5 gives six string slots, indexed 0 to 5, all Nothing until assigned.
    ''' </summary>
    Public DIROLD(5) As String

    'MBUFF
    Public MBUFF(100, 3) As Integer
    Public MBCT As Integer

    Public MBNO As Integer
    Private DLBF As Integer

    ''' <summary>
    ''' InitializeComponent must run before any designer control field is used; until it runs those
    ''' fields are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
