' Sets up the main form on load and keeps the layered controls on the canvas in step with a
' ten-row grid that lists them. Initialization builds the grid with row 0 for the base, rows 1–6
' for PIC1–PIC6 and rows 7–9 for TX1–TX3, reads the text file through PATLOAD, and then draws the
' screen. SYSF stays 1 until that work is done. Clicking an item brings it to the front, stores
' its number in ITEMF (which equals its grid row), and moves the grid cursor to that row. The
' right panel keeps a fixed width, and PIC1 can be dragged with the left button, with its position
' written to grid columns 4 and 5.
Imports System.Data.OleDb


Partial Public Class IPEMAIN
    Inherits System.Windows.Forms.Form

    Private Sub IPEMAIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PRGDIR = My.Application.Info.DirectoryPath.ToString
        PROTECT = 0

        '## 変数 初期設定 ##
        初期設定()

    End Sub

#Region "初期設定 メニューより作成　2024.03.25"

    ''' <summary>
    ''' The order matters: the grid rows must exist before the base-row values below are written,
    ''' and SYSF returns to 0 only at the end, just before 画面表示.
    ''' </summary>
    Public Sub 初期設定()
        IDGVF = 0 'DGV1行選択変更フラグ 0;
        ITEMF = 0

        SYSF = 1

        SELNO = 1

        ' PWIDTH is the width to the right of the splitter at start-up, and the resize and
        ' splitter handlers keep it constant. SYSX and SYSY record the start-up size, which
        ' becomes the form's minimum. Example: a width of 1200 with the splitter at 900 gives
        ' PWIDTH 300.
        PWIDTH = Me.Width - SC.SplitterDistance
        SYSX = Me.Width
        SYSY = Me.Height

        DBBUF初期設定() 'Buf初期設定 2024.03.30

        DGV初期設定() '2024.03.25

        'テキストファイル読み込み
        PATLOAD()

        SYSF = 1 '初期設定中　1

        '登録ボタンオフ 
        登録F = 0
        登録.Enabled = False
        登録.BackColor = Color.WhiteSmoke

        ' Each of PIC1–PIC6 must already hold a bitmap at this point. White pixels in each image
        ' are made transparent.
        Dim BMP1 As Bitmap = CType(PIC1.Image, Bitmap)
        BMP1.MakeTransparent(Color.White)

        Dim BMP2 As Bitmap = CType(PIC2.Image, Bitmap)
        BMP2.MakeTransparent(Color.White)

        Dim BMP3 As Bitmap = CType(PIC3.Image, Bitmap)
        BMP3.MakeTransparent(Color.White)

        Dim BMP4 As Bitmap = CType(PIC4.Image, Bitmap)
        BMP4.MakeTransparent(Color.White)

        Dim BMP5 As Bitmap = CType(PIC5.Image, Bitmap)
        BMP5.MakeTransparent(Color.White)

        Dim BMP6 As Bitmap = CType(PIC6.Image, Bitmap)
        BMP6.MakeTransparent(Color.White)

        ' Row 0 is the base. Its column 1 is fixed at 1 and its columns 4 and 5 at 0, all
        ' read-only, replacing the zeros DGV初期設定 wrote. Columns 6 and 7 get 265 but stay editable.
        DGV(1, 0).Value = 1
        DGV(1, 0).ReadOnly = True

        DGV(4, 0).Value = 0
        DGV(4, 0).ReadOnly = True
        DGV(5, 0).Value = 0
        DGV(5, 0).ReadOnly = True
        DGV(6, 0).Value = 265
        DGV(7, 0).Value = 265

        BASE新規作成ToolStripMenuItem.Enabled = False


        SYSF = 0

        '画面表示
        画面表示()

    End Sub
#End Region

#Region "DGV  初期設定  2024.03.25"
    ''' <summary>
    ''' Assumes an empty grid that has the named columns. The ten added rows get indexes 0–9,
    ''' matching the ITEMF numbers the SELECT_ methods set.
    ''' </summary>
    Public Sub DGV初期設定()
        Dim I As Integer

        For I = 0 To 9 Step 1
            DGV.Rows.Add()
            DGV.Rows(I).HeaderCell.Value = I.ToString
        Next

        'DGV列詳細設定
        DGV.Columns("SEL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGV.Columns("FLAG").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGV.Columns("TNAME").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV.Columns("TNO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGV.Columns("SX").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DGV.Columns("SY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DGV.Columns("X").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DGV.Columns("Y").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        '## BASE ##
        DGV.Item(2, 0).Value = "Base"
        '## PIC1～PIC6 ##
        DGV.Item(2, 1).Value = "PIC1"
        DGV.Item(2, 2).Value = "PIC2"
        DGV.Item(2, 3).Value = "PIC3"
        DGV.Item(2, 4).Value = "PIC4"
        DGV.Item(2, 5).Value = "PIC5"
        DGV.Item(2, 6).Value = "PIC6"
        '## TEXT ##
        DGV.Item(2, 7).Value = "TX1(INO)"
        DGV.Item(2, 8).Value = "TX2(FName)"
        DGV.Item(2, 9).Value = "TX3(Size)"

        'DGV項目表示順
        DGV.Item(3, 0).Value = 0
        DGV.Item(3, 1).Value = 1
        DGV.Item(3, 2).Value = 1
        DGV.Item(3, 3).Value = 1
        DGV.Item(3, 4).Value = 1
        DGV.Item(3, 5).Value = 1
        DGV.Item(3, 6).Value = 1
        DGV.Item(3, 7).Value = 2
        DGV.Item(3, 8).Value = 3
        DGV.Item(3, 9).Value = 4

        '初期設定
        For I = 0 To 9 Step 1

            DGV.Item(0, I).Value = I
            DGV.Item(1, I).Value = 0

            DGV.Item(4, I).Value = 0
            DGV.Item(5, I).Value = 0
            DGV.Item(6, I).Value = 0
            DGV.Item(7, I).Value = 0

            '読み取り専用設定
            DGV.Item(0, I).ReadOnly = True
            DGV.Item(2, I).ReadOnly = True
            DGV.Item(3, I).ReadOnly = True
        Next

    End Sub
#End Region

#Region "主画面　リサイズ　移動"
    ''' <summary>
    ''' Keeps the right panel at PWIDTH. With PWIDTH 300, widening the form to 1400 moves the
    ''' splitter to 1100. Shrinking below the start-up size is undone by resetting Width or Height,
    ''' which raises Resize again.
    ''' </summary>
    Private Sub IPEMAIN_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        If Me.WindowState <> FormWindowState.Minimized Then  'メインウィンドウが最小化でない

            '拡張リサイズ
            ' Below the minimum width the splitter is set by the Resize that restoring the width
            ' raises; set here it would be out of range and throw.
            If PWIDTH > 0 And Me.Width >= SYSX Then
                SC.SplitterDistance = Me.Width - PWIDTH
            End If

            If Me.Width < SYSX Then
                Me.Width = SYSX
            End If
            If Me.Height < SYSY Then
                Me.Height = SYSY
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any splitter drag is undone by putting the splitter back at Width − PWIDTH, so the user
    ''' cannot change the panel's width while PWIDTH is positive.
    ''' </summary>
    Private Sub SC_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SC.SplitterMoved
        If PWIDTH > 0 Then
            SC.SplitterDistance = Me.Width - PWIDTH
        End If
    End Sub

#End Region

#Region "PICTUREBOX　SELECT"

    ''' <summary>
    ''' Each click handler follows the same order: bring the item forward and set ITEMF, move the
    ''' grid cursor to the item's row with IDGVF at 1 only during that assignment, then redraw. The
    ''' base click leaves the mouse cursor unchanged, while the others switch it to SizeAll.
    ''' </summary>
    Private Sub BASE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BASE.Click

        SELECT_BASE()
        IDGVF = 1 '行移動ON
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0 '行移動OFF
        画面表示()

    End Sub

    Private Sub PIC1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC1.Click

        SELECT_PIC1()
        IDGVF = 1 '行移動ON
        DGV.CurrentCell = DGV.Item(0, 1)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()

    End Sub

    Private Sub PIC2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC2.Click

        SELECT_PIC2()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 2)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()

    End Sub

    Private Sub PIC3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC3.Click
        SELECT_PIC3()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 3)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()
    End Sub

    Private Sub PIC4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC4.Click
        SELECT_PIC4()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 4)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()
    End Sub

    Private Sub PIC5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC5.Click
        SELECT_PIC5()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 5)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()
    End Sub

    Private Sub PIC6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC6.Click
        SELECT_PIC6()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 6)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()
    End Sub

    Private Sub TX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX1.Click
        SELECT_TX1()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 7)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()
    End Sub

    Private Sub TX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX2.Click
        SELECT_TX2()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 8)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()
    End Sub

    Private Sub TX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX3.Click
        SELECT_TX3()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 9)
        IDGVF = 0 '行移動OFF
        Me.Cursor = Cursors.SizeAll ' 2024.02.26
        画面表示()
    End Sub

    ''' <summary>
    ''' The base goes behind everything because all nine other controls are brought forward in turn.
    ''' Later ones end up on top, so TX3 is topmost.
    ''' </summary>
    Public Sub SELECT_BASE() 'Base選択>>TOP

        BASE.Select() '2024.02.18
        PIC1.BringToFront()
        PIC2.BringToFront()
        PIC3.BringToFront()
        PIC4.BringToFront()
        PIC5.BringToFront()
        PIC6.BringToFront()
        TX1.BringToFront()
        TX2.BringToFront()
        TX3.BringToFront()
        ITEMF = 0 'base
    End Sub


    ''' <summary>
    ''' Each SELECT_ method raises only its own control, and its ITEMF value of 1–9 equals the
    ''' item's grid row.
    ''' </summary>
    Public Sub SELECT_PIC1()
        PIC1.Select() '2024.02.18
        PIC1.BringToFront()
        ITEMF = 1 'PIC1
    End Sub

    Public Sub SELECT_PIC2()
        PIC2.Select()
        PIC2.BringToFront()
        ITEMF = 2 'PIC2
    End Sub

    Public Sub SELECT_PIC3()
        PIC3.Select()
        PIC3.BringToFront()
        ITEMF = 3 'PIC3
    End Sub

    Public Sub SELECT_PIC4()
        PIC4.Select()
        PIC4.BringToFront()
        ITEMF = 4 'PIC4
    End Sub

    Public Sub SELECT_PIC5()
        PIC5.Select()
        PIC5.BringToFront()
        ITEMF = 5 'PIC5
    End Sub

    Public Sub SELECT_PIC6()
        PIC6.Select()
        PIC6.BringToFront()
        ITEMF = 6 'PIC6
    End Sub

    Public Sub SELECT_TX1()
        TX1.Select()
        TX1.BringToFront()
        ITEMF = 7 'TX1
    End Sub

    Public Sub SELECT_TX2()
        TX2.Select()
        TX2.BringToFront()
        ITEMF = 8 'TX2
    End Sub

    Public Sub SELECT_TX3()
        TX3.Select()
        TX3.BringToFront()
        ITEMF = 9 'TX3
    End Sub

#End Region

#Region "Mouse1 PIC1～"

    Private Sub PIC1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseDown

        ' The cursor position is taken relative to the form location with fixed offsets. MouseMove
        ' subtracts the same values, so only the difference between the two readings moves the
        ' picture.
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24

        ' Only a left press (MSBTN 1) starts a drag. A right press gives 2, and any other button
        ' or combination leaves 0.
        MSBTN = 0 '0;なし 1:LDOWN 2:RDOWN

        If e.Button = MouseButtons.Left Then 'LDOWN
            MSBTN = 1
        End If

        If e.Button = MouseButtons.Right Then 'RDOWN
            MSBTN = 2
        End If

        ' POSX and POSY keep PIC1's position at press time, so each move is measured from there
        ' rather than added up step by step.
        POSX = PIC1.Left '現在の座標を取得　2024.02.18
        POSY = PIC1.Top

        ITEMF = 1

    End Sub

    Private Sub PIC1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseMove

        ' Example: pressed at screen point (500,300) with PIC1 at (100,80), and the cursor now at
        ' (520,290). DX is 20 and DY is −10, so PIC1 moves to (120,70), and row 1 columns 4 and 5
        ' show 120 and 70.
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24

            Dim DX As Integer = MSX - MSXOLD
            Dim DY As Integer = MSY - MSYOLD

            PIC1.Left = POSX + DX  '2024.02.18
            DGV.Item(4, 1).Value = PIC1.Left
            PIC1.Top = POSY + DY
            DGV.Item(5, 1).Value = PIC1.Top

        End If
    End Sub

    Private Sub PIC1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseUp

        ' Clearing MSBTN stops later mouse moves from dragging unless the button is pressed again.
        MSBTN = 0

        ITEMF = 1

    End Sub

#End Region

End Class
