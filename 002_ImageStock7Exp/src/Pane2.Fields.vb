' A partial Windows Forms form class that declares the controls the form works with and the state
' it carries between operations, and whose constructor runs InitializeComponent. The state
' includes integer flags, counters and selection addresses, two translucent colours, and parallel
' arrays of panels, picture boxes and text boxes. The other parts of the class read and write
' these fields, so they are shared by every method of the form rather than passed between calls.
' Every Integer field starts at 0 and every array element and control field starts as Nothing, so
' code must assign them before it uses them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for components owned by the form; it remains Nothing until some code assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events; the handlers
    ''' attach only when a control is assigned to its field.
    ''' </summary>
    Friend WithEvents フォルダマルチ選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ListBox6 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' This list box comes from the Visual Basic 6 compatibility library, so the project needs a
    ''' reference to that assembly for this declaration to compile.
    ''' </summary>
    Friend WithEvents FileListBox2 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    ''' <summary>
    ''' C00 through C17 are eighteen text columns, declared apart from the seventeen numbered
    ''' DataGridViewTextBoxColumn fields and Column1 that follow.
    ''' </summary>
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
    Friend WithEvents フォルダ警告 As System.Windows.Forms.Label

    ''' <summary>
    ''' Visual Basic sets each of these Integer fields to 0 when the form is created, so each flag
    ''' starts out cleared until a method sets it.
    ''' </summary>
    Public WSYSF As Integer                     '222222222222222222222222222222222222222222222222222  MDI子へクエリーされない
    Public 窓NO As Integer
    Public DBGF As Integer                   '<< 11:: AQ1 :  1:デバッグ中
    Public 連動無効F As Integer
    Public MDIRF As Integer
    '-----------------------------------------------------------------------------------
    Public PICB(401) As Panel                          '##画像BASE
    Public PICA(401) As Panel                          '##画像ebase
    ''' <summary>
    ''' PIC has an upper bound of 402, giving 403 slots. A loop bounded by UBound(PIC) therefore
    ''' runs one index past the end of the 402-slot arrays beside it.
    ''' </summary>
    Public PIC(402) As PictureBox                      '##画像
    Public TXNO(401) As TextBox
    Public TXNA(401) As TextBox
    Public TXSZ(401) As TextBox
    ''' <summary>
    ''' These public fields can be read and set from outside the form as well as by its own methods.
    ''' </summary>
    Public WDRGNO As Integer                         '<< 25:: AQ1 : DRAG元     / W1:BOTHSUB
    Public WMDRAG As Integer
    Public WMDCOPY As Integer
    Public WMDROP As Integer
    ''' <summary>
    ''' The PNL fields are private, so only the methods of this class can change them.
    ''' </summary>
    Private PNLXC As Integer
    Private PNLYC As Integer
    Private PNLCNT As Integer
    Private PNLW As Integer
    Private PNLH As Integer
    Public IMGCNT As Integer                         '画像個数
    Public BLKCNT As Integer                         'BLKチェック数
    Private BUFFSEL As Integer                      '(> FURSEL) REG選択バッファ
    Private PICC As Integer                         '(> REGCNT / ALLCLR / DRAWSUB) 画像コントロール数
    Private TXNOC As Integer                        '(> /)
    Private TXNAC As Integer                        '(> REGCNT / ALLCLR / DRAWSUB) 画像コントロール数
    Private TXSZC As Integer                        '(> REGCNT / ALLCLR / DRAWSUB) 画像コントロール数
    Private WINSTF As Integer
    Private IMGC1 As Integer
    Private TROWC As Integer
    Public 並FLG As Integer
    Private VSBSF As Integer
    Private VSBAK As Integer
    Private VSBCF As Integer
    Public INSEL As Integer                         '選択移動中
    ''' <summary>
    ''' FromArgb takes alpha first: 100 of 255 is about 39 percent opaque, with RGB 250,250,250
    ''' giving a faint near-white. COL2 uses the same alpha with red. Both are set before the
    ''' constructor body runs.
    ''' </summary>
    Private COL As System.Drawing.Color = System.Drawing.Color.FromArgb(100, 250, 250, 250)
    Private COL2 As System.Drawing.Color = System.Drawing.Color.FromArgb(100, 250, 10, 10)
    Private BLKXC As Integer
    Private BLKYC As Integer
    Public BLKINF As Integer
    Public BLKOUTF As Integer
    Private WPBASEX As Integer
    Private WPBASEY As Integer
    ''' <summary>
    ''' CADR, BADR and ADR each form a pair of range addresses; all six start at 0, so a selection
    ''' range reads as 0 to 0 until it is set.
    ''' </summary>
    Public CADR1 As Integer                         '選択レンジアドレス(TEMP)
    Public CADR2 As Integer
    Public BADR1 As Integer                         '選択レンジアドレス(TEMP)
    Public BADR2 As Integer
    Public ADR1 As Integer                         '選択レンジアドレス(TEMP)
    Public ADR2 As Integer
    Private BBTBLBAK As Integer                     '再表示チェック用
    Public RESIZEF As Integer
    Public TABP As Integer                          'TPNO
    Private SORTPF As Integer
    Public BKBUFFC As Integer
    Private BK1 As Integer
    Private BK2 As Integer
    Private BK3 As Integer
    Private BK4 As Integer
    Public ISBF As Integer
    Private CATALOGF As Integer
    Public 復帰F1 As Integer                           'TP2->TP1 復帰
    Public 復帰F2 As Integer                           'TP2->TP3 復帰
    Public BLKEND As Integer
    Public DATA変更F As Integer                      '変更あり  (松で削除寸法直しで入力したとき)
    Public BBTBLADR As Integer                     'BBTBLアドレス

    ''' <summary>
    ''' The W-prefixed fields below mirror the six folder fields above them one for one, so the two
    ''' groups can be held side by side.
    ''' </summary>
    Public DSPSW As Integer                         '表示完了
    Public DIRTYPE As Integer                           'フォルダ構造
    Public DIRICOUNT As Integer                      'DirI数(親のみカウント)
    Public DIRFCOUNT As Integer                      'DirF数_全体
    Public DIRLCOUNT As Integer                      'DirF_DirLBOX数
    Public DIRISBF As Integer                       'DirI.ISB存在F
    Public DIRISDF As Integer                       'DirI==SData.SDir
    Public WDIRTYPE As Integer                           'フォルダ構造
    Public WDIRICOUNT As Integer                      'DirI数(親のみカウント)
    Public WDIRFCOUNT As Integer                      'DirF数_全体
    Public WDIRLCOUNT As Integer                      'DirF_DirLBOX数
    Public WDIRISBF As Integer                       'DirI.ISB存在F
    Public WDIRISDF As Integer                       'DirI==SData.SDir
    ''' <summary>
    ''' An upper bound of 5 gives six strings, indices 0 to 5, each Nothing until assigned.
    ''' </summary>
    Public DIROLD(5) As String                       '戻りDir
    ''' <summary>
    ''' A two-dimensional array with bounds 100 and 3 gives 101 rows of 4 columns, which is 404
    ''' Integers, all starting at 0.
    ''' </summary>
    Public MBUFF(100, 3) As Integer                '<< 16:: AQ1 : (2)
    Public MBCT As Integer
    Public MBNO As Integer
    Private DLBF As Integer

    ''' <summary>
    ''' InitializeComponent runs as the constructor's only statement, after the field initializers
    ''' above, so the colours already hold their values by the time it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
