' An image viewer form that collects file paths into ListBox1 from the command line, the clipboard
' or a drop, and shows one file at a time zoomed and panned. FLOAD reads the selected file into
' the hidden PIC0, 画面設定 sizes Panel1 and takes its size as the viewport SPX by SPY, and 座標計算(1)
' chooses a fit zoom and centers IX, IY on the image. KZOOM then crops the matching part of PIC0
' onto a fresh bitmap in PIC2, and SCRSET moves the scroll bars to match. Clicks, rubber-band
' drags, scroll bars, resizing and the slideshow timer change SEL, IX, IY or ZOOM and call KZOOM
' again. SYSF is held at 0 while code moves the scroll bars, so their handlers don't render a
' second time.
Imports System.IO    '◆FileStreamで必要◆
Imports System.Collections.Specialized    '◆System.Collections.Specializedの宣言が必要◆

''' <summary>
''' All viewer state lives in these fields and the handlers share it, so SEL, IX, IY and ZOOM have
''' to agree with each other before any call to KZOOM.
''' </summary>
Public Class MAIN

#Region "変数定義"

    ''' <summary>
    ''' Set to 0 when the command line carries any text other than "CLIPBOARD"; otherwise it stays
    ''' at 1, which reads file paths from the clipboard.
    ''' </summary>
    Dim MODE As Integer      '引数モード
    ''' <summary>
    ''' Zero-based index of the shown entry in ListBox1. SELE holds the entry count, so valid values
    ''' run from 0 to SELE - 1.
    ''' </summary>
    Dim SEL As Integer       '表示No()
    Dim SELE As Integer      '最大No()
    Dim DBG As Integer       'デバッグスイッチ
    ''' <summary>
    ''' While this is 0, the scroll bar ValueChanged handlers and PRESIZE do nothing. Code that
    ''' moves the scroll bars itself sets it to 0 first and back to 1 after.
    ''' </summary>
    Dim SYSF As Integer      '処理スイッチ
    ''' <summary>
    ''' Set to 1 while a click zoom runs, so a click arriving before that zoom ends is ignored.
    ''' </summary>
    Dim INPF As Integer      '入力処理中
    ''' <summary>
    ''' Viewport size in pixels, copied from Panel1 by 画面設定 and used as the size of the bitmap that
    ''' KZOOM draws.
    ''' </summary>
    Dim SPX As Integer       'スペースX
    Dim SPY As Integer       'スペースY
    ''' <summary>
    ''' Point of the source image, in its own pixels, that KZOOM puts at the center of the viewport.
    ''' </summary>
    Dim IX As Integer        'イメージセンタX
    Dim IY As Integer        'イメージセンタY
    ''' <summary>
    ''' Left and top of the view in zoomed pixels. The scroll bar values are these plus 5.
    ''' </summary>
    Dim PX As Integer        'ピクチャーセンタX
    Dim PY As Integer        'ピクチャーセンタY
    Dim DX As Integer        '仮想スクリーン移動
    Dim DY As Integer        '仮想スクリーン移動
    ''' <summary>
    ''' Percent that each left click adds to ZOOM and each right click takes away.
    ''' </summary>
    Dim ZADD As Integer      'ズーム変化率
    Dim OSPX As Integer      'リサイズ時用
    Dim OSPY As Integer      'リサイズ時用
    ''' <summary>
    ''' Display scale in percent, where 100 means one screen pixel per image pixel. ZOOME is the
    ''' upper limit that every zoom path clamps to.
    ''' </summary>
    Dim ZOOM As Double       'ズーム率
    Dim ZOOME As Double      'ズーム率
    Dim MSBTN As Integer     'ボタン
    Dim MSPX As Integer      '押されたX座標
    Dim MSPY As Integer      '押されたY座標
    ''' <summary>
    ''' 0 with no drag, and 1 once the pointer has moved more than 10 pixels with the left button
    ''' down. It is 2 right after a drag ends, so the MouseClick that follows that MouseUp is
    ''' skipped.
    ''' </summary>
    Dim DRGF As Integer      'ドラッグスイッチ
    ''' <summary>
    ''' Corners of the finished drag rectangle in form-relative coordinates, ordered so that PX1
    ''' &lt;= PX2 and PY1 &lt;= PY2.
    ''' </summary>
    Dim PX1 As Integer       'ドラッグX1
    Dim PX2 As Integer       'ドラッグX2
    Dim PY1 As Integer       'ドラッグY1
    Dim PY2 As Integer       'ドラッグY2
    ''' <summary>
    ''' Source rectangle, in image pixels, that KZOOM drew last.
    ''' </summary>
    Public W0P1X As Integer  '表示イメージ開始座標
    Public W0P1Y As Integer  '表示イメージ開始座標
    Public W0P2X As Integer  '表示イメージ終了座標
    Public W0P2Y As Integer  '表示イメージ終了座標
    Public W1P1X As Integer  '１区画目開始座標
    Public W1P1Y As Integer  '１区画目開始座標
    Public W1P2X As Integer  '１区画目終了座標
    Public W1P2Y As Integer  '１区画目終了座標
    Public W2P1X As Integer  '２区画目開始座標
    Public W2P1Y As Integer  '２区画目開始座標
    Public W2P2X As Integer  '２区画目終了座標
    Public W2P2Y As Integer  '２区画目終了座標

#End Region

#Region "FORM起動"

    Private Sub MAIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim aStr, SSTR As String

        DBG = 0
        SYSF = 0
        INPF = 0
        MODE = 1       '0：コマンド引数　1：CLIPBOARD
        ZADD = 5       '変化ピクセル
        ZOOM = 100     '標準倍率
        ZOOME = 400    '標準倍率
        SELE = 0
        ListBox1.Items.Clear()
        PIC0.Image = Nothing
        PIC1.Image = Nothing
        ' Making PIC3 a child of PIC2 places the drag rectangle in PIC2's coordinates, on top of
        ' the image.
        PIC2.Controls.Add(Me.PIC3)
        'AllowDrop=True にしてEnter と Drop イベントの処理プログラムを自動生成する
        Panel1.AllowDrop = True

        '初期ファイル読込み
        SSTR = Microsoft.VisualBasic.Command()
        ' Any argument other than "CLIPBOARD" sets MODE to 0, which no case of the Select below
        ' handles, so the list stays empty until files are dropped.
        If Len(Microsoft.VisualBasic.Command()) > 0 Then
            If Microsoft.VisualBasic.Command() = "CLIPBOARD" Then
            Else
                '引数指定
                MODE = 0
            End If
        End If
        Select Case MODE
            Case 1
                ' ========== クリップボードから複数イメージファイルの取得 ==========
                If Clipboard.ContainsFileDropList AndAlso Clipboard.GetFileDropList() IsNot Nothing Then
                    Dim strFileList As StringCollection = _
                        Clipboard.GetFileDropList()
                    Dim aFileName As String
                    Dim enum1 As StringEnumerator
                    ' Each path in the drop list is added as given, with no check that the file
                    ' exists; FLOAD reports the entries it can't read.
                    enum1 = strFileList.GetEnumerator
                    While enum1.MoveNext
                        aFileName = enum1.Current
                        aStr = aFileName
                        ListBox1.Items.Add(aStr)
                    End While
                End If
                ' Under Mono a file list from another process arrives only as text, one path a line;
                ' other text on the clipboard is no file list, so only lines naming a file are taken.
                If ListBox1.Items.Count = 0 AndAlso Clipboard.ContainsText Then
                    ' Splitting on both CR and LF and removing empty entries accepts CRLF, LF or
                    ' CR line ends alike.
                    For Each aStr In Clipboard.GetText().Split(New Char() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                        ' A file URI is turned into a local path before the existence test.
                        If aStr.StartsWith("file://") Then aStr = New Uri(aStr).LocalPath
                        If IO.File.Exists(aStr) Then ListBox1.Items.Add(aStr)
                    Next
                End If
            Case 2
                If Len(Microsoft.VisualBasic.Command()) > 0 Then
                    aStr = Microsoft.VisualBasic.Command()
                    MsgBox("COM=" & aStr & " 処理出来ません")
                End If
        End Select

        If DBG = 1 Then
            ListBox1.Items.Clear()
            ListBox1.Items.Add("D:\download\VB2005\画像管理3\画像管理3\画像管理DATA\Image\風景\アイルランド・Dublin\[0000036]Dublin 020.jpg")
            ListBox1.Items.Add("D:\download\VB2005\画像管理3\画像管理3\画像管理DATA\Image\風景\アイルランド・Dublin\[0000052]Dublin 063.jpg")
            ListBox1.Items.Add("D:\download\VB2005\画像管理3\画像管理3\画像管理DATA\Image\風景\アイルランド・Dublin\[0000053]Dublin 069.jpg")
            ListBox1.Items.Add("D:\download\VB2005\画像管理3\画像管理3\画像管理DATA\Image\風景\アイルランド・Dublin\[0000045]Dublin 031.jpg")
            ListBox1.Items.Add("D:\download\VB2005\画像管理3\画像管理3\画像管理DATA\Image\風景\アイルランド・Dublin\[0000056]Dublin 076.jpg")
            ListBox1.Items.Add("D:\download\VB2005\画像管理3\画像管理3\画像管理DATA\Image\風景\アイルランド・Dublin\[0000057]Dublin 077.jpg")
        End If

        ' SYSF is set to 1 before the first render so the scroll bars respond afterwards. FLOAD
        ' has to run before 座標計算(1), which reads PIC0's size to choose the fit.
        SEL = 0
        SELE = ListBox1.Items.Count
        SYSF = 1
        BTNDSP()
        If SELE > 0 Then
            FLOAD(SEL)
            画面設定()
            座標計算(1)
            KZOOM(IX, IY, ZOOM)
        End If
    End Sub

    ''' <summary>
    ''' Reloads and refits the image at SEL; every caller passes SEL as SELNO. Each navigation
    ''' therefore resets the zoom to fit the viewport and the center to the middle of the image.
    ''' </summary>
    Public Sub DSPZOOM(ByVal SELNO As Integer)
        If ListBox1.Items.Count = 0 Then Exit Sub
        BTNDSP()
        FLOAD(SEL)
        画面設定()
        座標計算(1)
        KZOOM(IX, IY, ZOOM)
    End Sub

    ''' <summary>
    ''' Recomputes the layout only once the user finishes resizing, and not when the panel is 10
    ''' pixels wide or less.
    ''' </summary>
    Private Sub MAIN_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        If SELE > 0 And Panel1.Width > 10 Then
            PRESIZE()
        End If
    End Sub

#End Region

#Region "ボタン処理"
    ''' <summary>
    ''' With one image only AUTOSW is shown, and with more the navigation buttons are shown too.
    ''' With none, everything is hidden including the scroll bars, which 画面設定 shows again.
    ''' </summary>
    Public Sub BTNDSP()
        If SELE > 0 Then
            If SELE = 1 Then
                AUTOSW.Visible = True
                BTN1.Visible = False
                BTN2.Visible = False
                BTN3.Visible = False
                BTN4.Visible = False
                BTN5.Visible = False
                BTN6.Visible = False
            Else
                AUTOSW.Visible = True
                BTN1.Visible = True
                BTN2.Visible = True
                BTN3.Visible = True
                BTN4.Visible = True
                BTN5.Visible = True
                BTN6.Visible = True
            End If
        Else
            AUTOSW.Visible = False
            BTN1.Visible = False
            BTN2.Visible = False
            BTN3.Visible = False
            BTN4.Visible = False
            BTN5.Visible = False
            BTN6.Visible = False
            VSB.Visible = False
            HSB.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Refits the current image to the viewport without reading the file again.
    ''' </summary>
    Private Sub AUTOSW_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AUTOSW.Click
        If SELE > 0 Then
            画面設定()
            座標計算(1)
            KZOOM(IX, IY, ZOOM)
        End If
    End Sub

    Private Sub BTN2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN2.Click
        ' Moves to the next image and stops at the last one; unlike the slideshow, it does not
        ' wrap.
        SEL = SEL + 1
        If SEL >= SELE Then SEL = SELE - 1
        If SELE > 0 Then
            DSPZOOM(SEL)
        End If
    End Sub

    Private Sub BTN3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN3.Click
        ' Steps back one image and stops at the first.
        SEL = SEL - 1
        If SEL < 0 Then SEL = 0
        If SELE > 0 Then
            DSPZOOM(SEL)
        End If
    End Sub

    Private Sub BTN4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN4.Click
        SEL = SELE - 1
        If SELE > 0 Then
            DSPZOOM(SEL)
        End If
    End Sub

    Private Sub BTN5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN5.Click
        SEL = 0
        If SELE > 0 Then
            DSPZOOM(SEL)
        End If
    End Sub

    Private Sub BTN6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN6.Click
        If ListBox1.Items.Count = 0 Then Exit Sub
        ' Opens the menu 90 pixels above the button's top edge and starts polling the pointer, so
        ' the menu closes once the pointer leaves it.
        MENU1.Show(BTN6, 0, -90)
        'MENUタイマー開始
        Timer2.Interval = 500
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs every 500 ms while the menu is open. It closes the menu and stops when the pointer is
    ''' outside MENU1's bounds; otherwise it restarts the wait.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim pos As Point    'マウスポインタの座標をMenu1基準にする
        Dim W As Integer    'Menu1の幅の格納
        Dim H As Integer    'Menu1の高さの格納
        pos = MENU1.PointToClient(Cursor.Position)
        W = MENU1.Size.Width
        H = MENU1.Size.Height
        'XとYが範囲外かチェックする
        If pos.X < 0 Or pos.X > W Or pos.Y < 0 Or pos.Y > H Then
            'マウスポインタはメニュー外にある
            MENU1.Close()
            'タイマーを止める
            Timer2.Enabled = False
        Else
            'マウスポインタはメニュー内にある
            'タイマーを止める
            Timer2.Enabled = False
            'タイマーをリセットするためにIntervalを設定する
            Timer2.Interval = 100
            '次に実行するまでの時間をセット
            Timer2.Interval = 500
            'タイマーを開始
            Timer2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each slideshow item sets the Timer1 interval in milliseconds and starts the timer; BTN1
    ''' stops it.
    ''' </summary>
    Private Sub スライドT0secToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles スライドT0secToolStripMenuItem.Click
        Timer1.Interval = 10
        Timer1.Enabled = True
    End Sub

    Private Sub スライドT05ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles スライドT05ToolStripMenuItem.Click
        Timer1.Interval = 500
        Timer1.Enabled = True
    End Sub

    Private Sub スライドt10secToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles スライドt10secToolStripMenuItem.Click
        Timer1.Interval = 1000
        Timer1.Enabled = True
    End Sub

    Private Sub スライドT20secToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles スライドT20secToolStripMenuItem.Click
        Timer1.Interval = 2000
        Timer1.Enabled = True
    End Sub

    Private Sub スライドT30secToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles スライドT30secToolStripMenuItem.Click
        Timer1.Interval = 3000
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Stops the timer while the next image loads and restarts it afterwards. The interval is then
    ''' counted from the end of each load, and ticks don't pile up behind a slow file.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'インターバル タイマーは、前のタイマーがオフになった後、Interval プロパティによって設定された時間間隔でティックの発生をリセットします。
        Timer1.Enabled = False
        ' Stepping past the last entry wraps to 0: with SELE = 3 and SEL = 2, SEL becomes 3 and
        ' then 0.
        SEL = SEL + 1
        If SEL >= SELE Then
            SEL = 0
        End If
        DSPZOOM(SEL)
        Timer1.Enabled = True
    End Sub

    Private Sub BTN1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN1.Click
        ' Stops the slideshow and leaves the current image on screen.
        Timer1.Enabled = False
    End Sub
#End Region

#Region "画像処理"

    ''' <summary>
    ''' Zooms one ZADD step around the clicked point, keeping that point of the image under the
    ''' pointer. Only a click that is not the end of a drag does this.
    ''' </summary>
    Private Sub PIC2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC2.MouseClick
        Dim DPX1, DPY1 As Integer
        Dim DX, DY, IX1, IY1 As Integer
        Dim ZOOM1 As Double

        MSBTN = 0   'MOUSEボタン押し変数リセット
        If ListBox1.Items.Count = 0 Then Exit Sub
        If INPF = 0 And DRGF = 0 And SELE > 0 Then
            INPF = 1
            If e.Button = Windows.Forms.MouseButtons.Left Then
                MSBTN = 1
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                MSBTN = 2
            End If
            ' The screen position minus the form's location and fixed offsets gives the click
            ' point relative to the viewport.
            MSPX = Cursor.Position.X - Me.Location.X - 4
            MSPY = Cursor.Position.Y - Me.Location.Y - 24
            DPX1 = IX
            DPY1 = IY
            DX = 0
            DY = 0
            IX1 = 0
            IY1 = 0

            ' Distance of the click left of the viewport center, in image pixels. With SPX = 800,
            ' MSPX = 600 and ZOOM = 200, DX = (800 - 1200) / 2 / 2 = -100, so DPX1 = IX + 100 is
            ' the image point under the pointer.
            DX = (SPX - MSPX * 2) / (ZOOM / 100) / 2
            DY = (SPY - MSPY * 2) / (ZOOM / 100) / 2
            DPX1 = DPX1 - DX
            DPY1 = DPY1 - DY
            ZOOM1 = ZOOM
            Select Case MSBTN
                Case 1
                    ZOOM = ZOOM + ZADD
                Case 2
                    ZOOM = ZOOM - ZADD
            End Select
            If ZOOM > ZOOME Then
                ZOOM = ZOOME
            End If
            ' A zoom that would reach 0 or below keeps the previous value: at ZOOM = 5 a right
            ' click gives 0, so ZOOM stays 5.
            If ZOOM <= 0 Then
                ZOOM = ZOOM1
            End If
            ' Scaling the offset by the zoom ratio keeps the clicked point fixed. From ZOOM 200 to
            ' 205 with DX = -100, IX1 = -98 after rounding, so IX moves 2 pixels right.
            IX1 = ZOOM1 / ZOOM * DX
            IY1 = ZOOM1 / ZOOM * DY
            IX = DPX1 + IX1
            IY = DPY1 + IY1

            座標計算(0)
            ' Mode 0 of 座標計算 leaves ZOOM, IX and IY as computed here, so KZOOM renders them
            ' directly.
            KZOOM(IX, IY, ZOOM)
            INPF = 0
        End If
        MSBTN = 0   'MOUSEボタン押し変数リセット
    End Sub

    ''' <summary>
    ''' Records the button and the start point for a possible drag. It also clears DRGF, which ends
    ''' the skip state left by the previous drag.
    ''' </summary>
    Private Sub PIC2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC2.MouseDown
        MSBTN = 0   'MOUSEボタン押し変数リセット
        DRGF = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MSBTN = 2
        End If
        MSPX = Cursor.Position.X - Me.Location.X - 4
        MSPY = Cursor.Position.Y - Me.Location.Y - 24
        ' Shifts the start point by half the difference between PIC2 and the viewport. While PIC2
        ' holds the SPX by SPY bitmap from KZOOM, that shift is zero.
        MSPX = (PIC2.Width - SPX) / 2 + MSPX
        MSPY = (PIC2.Height - SPY) / 2 + MSPY
    End Sub

    ''' <summary>
    ''' While the left button is down, the first move past 10 pixels on either axis only sets DRGF.
    ''' Later moves show PIC3 spanning the start point and the current point.
    ''' </summary>
    Private Sub PIC2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC2.MouseMove
        Dim SSX1, SSY1, SSX2, SSY2 As Integer
        Dim DX, DY As Integer

        If MSBTN = 1 Then
            DX = Cursor.Position.X - Me.Location.X - 4
            DY = Cursor.Position.Y - Me.Location.Y - 24
            Select Case DRGF
                Case 0
                    If System.Math.Abs(MSPX - DX) > 10 Then
                        DRGF = 1
                    End If
                    If System.Math.Abs(MSPY - DY) > 10 Then
                        DRGF = 1
                    End If

                Case 1
                    PIC3.Visible = True
                    PIC3.BringToFront()

                    ' Ordering the corners gives PIC3 a non-negative size whichever way the
                    ' pointer is dragged.
                    If MSPX < DX Then
                        SSX1 = MSPX
                        SSX2 = DX
                    Else
                        SSX1 = DX
                        SSX2 = MSPX
                    End If
                    If MSPY < DY Then
                        SSY1 = MSPY
                        SSY2 = DY
                    Else
                        SSY1 = DY
                        SSY2 = MSPY
                    End If

                    PIC3.Location = New Point(SSX1, SSY1)
                    PIC3.Width = SSX2 - SSX1
                    PIC3.Height = SSY2 - SSY1
            End Select
        End If
    End Sub

    ''' <summary>
    ''' After a drag, zooms so that the selected rectangle fills the viewport. Otherwise it only
    ''' clears the button and drag state, so the MouseClick that follows does zoom.
    ''' </summary>
    Private Sub PIC2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC2.MouseUp
        Dim DPX1, DPY1, DPX2, DPY2 As Integer
        Dim DX, DY As Integer
        Dim ZZOOM1, ZZOOM2 As Double

        If ListBox1.Items.Count = 0 Then Exit Sub
        If DRGF = 1 Then
            DX = Cursor.Position.X - Me.Location.X - 4
            DY = Cursor.Position.Y - Me.Location.Y - 24
            If MSPX < DX Then
                PX1 = MSPX
                PX2 = DX
            Else
                PX1 = DX
                PX2 = MSPX
            End If
            If MSPY < DY Then
                PY1 = MSPY
                PY2 = DY
            Else
                PY1 = DY
                PY2 = MSPY
            End If
            ' Each corner is mapped from viewport to image pixels with the same formula as the
            ' click zoom.
            DPX1 = IX - (SPX - PX1 * 2) / (ZOOM / 100) / 2
            DPY1 = IY - (SPY - PY1 * 2) / (ZOOM / 100) / 2
            DPX2 = IX - (SPX - PX2 * 2) / (ZOOM / 100) / 2
            DPY2 = IY - (SPY - PY2 * 2) / (ZOOM / 100) / 2

            ' Divides SPX by the selection width measured in units of ZOOM screen pixels. At ZOOM
            ' 100, a 400 pixel selection in an 800 pixel viewport gives Int(4) = 4 and ZZOOM1 =
            ' 200. A selection narrower than ZOOM pixels gives Int 0, the Double division gives
            ' infinity, and the cap below sets ZOOME.
            ZZOOM1 = SPX / Int((PX2 - PX1) / ZOOM)
            ZZOOM2 = SPY / Int((PY2 - PY1) / ZOOM)
            ' Taking the smaller ratio keeps the whole selection visible on both axes.
            If ZZOOM1 < ZZOOM2 Then
                ZOOM = ZZOOM1
            Else
                ZOOM = ZZOOM2
            End If
            If ZOOM > ZOOME Then ZOOM = ZOOME

            MSPX = SPX / 2
            MSPY = SPY / 2
            ' The new center is the middle of the selection in image pixels.
            IX = (DPX1 + DPX2) / 2
            IY = (DPY1 + DPY2) / 2
            MSBTN = 0
            画面設定()
            座標計算(0)
            KZOOM(IX, IY, ZOOM)
            PIC3.Visible = False
            ' A DRGF of 2 makes the MouseClick raised after this MouseUp skip its zoom.
            DRGF = 2
            MSBTN = 0   'MOUSEボタン押し変数リセット
        Else
            MSBTN = 0
            DRGF = 0
        End If

    End Sub

    Private Sub PIC2_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC2.MouseHover
        ' Gives PIC2 input focus when the pointer rests on it.
        PIC2.Select()
    End Sub

    '-----ドラッグ＆ドロップ-----   
    Private Sub PIC2_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PIC2.DragEnter
        'コントロール内にドロップされたとき実行される
        'ドロップされたデータの形式を調べ、ファイルのときはコピーとする
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Setting Effect lets the drop proceed so that DragDrop is raised.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub PIC2_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PIC2.DragDrop
        Dim aStr As String
        Dim strD() As String

        Dim aFileName As String
        Dim iFileName As String

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Dropped paths replace the whole list. Folders and non-image files are kept, and
            ' FLOAD reports them when they are reached.
            strD = e.Data.GetData(DataFormats.FileDrop, False)     'この時点で全てのファイル名がstrDに入る
            If strD.Length > 0 Then
                ListBox1.Items.Clear()
                PIC2.Image = Nothing    '画面初期化
                For Each iFileName In strD
                    aFileName = iFileName
                    aStr = aFileName
                    ListBox1.Items.Add(aStr)
                Next
                SEL = 0         '配列番号の初期化
                SELE = ListBox1.Items.Count
                ' DSPZOOM updates the buttons and shows the first dropped file at the fit zoom.
                If SELE > 0 Then DSPZOOM(SEL)
            End If
        End If
    End Sub

    Private Sub Panel1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel1.DragEnter
        'コントロール内にドロップされたとき実行される
        'ドロップされたデータの形式を調べ、ファイルのときはコピーとする
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Does the same as PIC2_DragDrop, so a drop is accepted over the panel as well as over the
    ''' image.
    ''' </summary>
    Private Sub Panel1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel1.DragDrop
        Dim aStr As String
        Dim strD() As String

        Dim aFileName As String
        Dim iFileName As String

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            strD = e.Data.GetData(DataFormats.FileDrop, False)     'この時点で全てのファイル名がstrDに入る
            If strD.Length > 0 Then
                ListBox1.Items.Clear()
                PIC2.Image = Nothing    '画面初期化
                For Each iFileName In strD
                    aFileName = iFileName
                    aStr = aFileName
                    ListBox1.Items.Add(aStr)
                Next
                SEL = 0         '配列番号の初期化
                SELE = ListBox1.Items.Count
                If SELE > 0 Then DSPZOOM(SEL)
            End If
        End If
    End Sub

#End Region

#Region "DLL関連サブルーチン"

    '------PIC0ロード------
    Public Sub FLOAD(ByVal SELNO As Integer)      'MCP
        ' Loads the file at SELNO into the hidden PIC0, which every later render crops from.
        Dim PFS As FileStream

        ' The image is copied, as one read from a stream needs the stream open while it lives.
        ' An entry that can't be read (a folder, no image, gone) is said and shown blank.
        Try
            PFS = New FileStream(ListBox1.Items(SELNO), FileMode.Open, FileAccess.Read)
            Using SIMG As Image = Image.FromStream(PFS)
                PIC0.Image = New Bitmap(SIMG)
            End Using
        Catch ex As Exception
            MsgBox(ListBox1.Items(SELNO) & " 処理出来ません")
            ' A 1 by 1 bitmap keeps PIC0's size nonzero, so the fit divisions in 座標計算 still have a
            ' divisor.
            PIC0.Image = New Bitmap(1, 1)
        End Try
        ' Mono does not auto-size a hidden PictureBox; the fit and scroll math read PIC0's size.
        PIC0.Size = PIC0.Image.Size
        ' The stream is closed only here, after the copy has been made from it.
        If PFS IsNot Nothing Then
            PFS.Close()
            PFS.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Sizes Panel1 from the form size minus fixed margins, takes the panel's size as the viewport
    ''' SPX by SPY, and shows the scroll bars.
    ''' </summary>
    Public Sub 画面設定()       'MCP
        SYSF = 0
        PIC0.Location = New Point(0, 0)
        PIC1.Location = New Point(0, 0)
        PIC2.Location = New Point(0, 0)
        PIC0.SizeMode = PictureBoxSizeMode.AutoSize
        PIC1.SizeMode = PictureBoxSizeMode.AutoSize
        PIC2.SizeMode = PictureBoxSizeMode.AutoSize
        PIC2.Dock = DockStyle.None
        PIC2.BorderStyle = BorderStyle.None
        Panel1.BorderStyle = BorderStyle.FixedSingle
        Panel1.Dock = DockStyle.None
        Panel1.AutoScroll = False
        Panel1.Width = Me.Width - 20
        Panel1.Height = Me.Height - 63
        Panel1.Location = New Point(0, 0)
        SPX = Panel1.Width
        SPY = Panel1.Height
        VSB.Visible = True
        HSB.Visible = True
        SYSF = 1
    End Sub

    ''' <summary>
    ''' Mode 1 picks the largest whole percent at which the entire image fits and centers on the
    ''' image. Mode 0 changes nothing but SYSF.
    ''' </summary>
    Public Sub 座標計算(ByVal MD As Integer)      'MCP
        Dim XZ, YZ As Double

        SYSF = 0    'スクロールバー初期設定

        Select Case MD
            Case 0

            Case 1
                SPX = Panel1.Width
                SPY = Panel1.Height
                ' A 780 by 537 panel and a 1600 by 1200 image give XZ = Int(48.75) = 48 and YZ =
                ' Int(44.75) = 44, so ZOOM becomes 44.
                XZ = Int(SPX / PIC0.Width * 100)
                YZ = Int(SPY / PIC0.Height * 100)
                If XZ < YZ Then
                    ZOOM = XZ
                Else
                    ZOOM = YZ
                End If
                IX = PIC0.Width / 2   'X方向センター
                IY = PIC0.Height / 2  'Y方向センター
        End Select

        SYSF = 1    'スクロールバー初期設定
    End Sub

    ''' <summary>
    ''' Sets the scroll bars' range and position from IX, IY and ZOOM. Every value carries an offset
    ''' of 5, which the ValueChanged handlers subtract again.
    ''' </summary>
    Public Sub SCRSET()         'MCP
        Dim PP, QQ, RR, SS As Integer

        SYSF = 0    'スクロールバー初期設定
        DX = 0
        DY = 0
        PX = 0
        PY = 0
        ' Left edge of the view in zoomed pixels. It is clamped at 0 when the center lies less
        ' than half a viewport from the image's left edge.
        PX = IX * ZOOM / 100 - SPX / 2
        If PX < 0 Then PX = 0
        PY = IY * ZOOM / 100 - SPY / 2
        If PY < 0 Then PY = 0
        ' The value is kept within the current Maximum, because assigning past it raises an
        ' exception; the proper range is set below.
        If PX + 5 <= HSB.Maximum Then
            HSB.Value = PX + 5
        Else
            HSB.Value = HSB.Maximum
        End If
        If PY + 5 <= VSB.Maximum Then
            VSB.Value = PY + 5
        Else
            VSB.Value = VSB.Maximum
        End If
        HSB.LargeChange = SPX   'ページ単位の移動量の設定
        PP = PX * (-1)
        ' PP is never positive, since PX >= 0. QQ is the width of zoomed image from the view's
        ' left edge onward.
        QQ = PIC0.Width * ZOOM / 100 - PX
        RR = 0
        SS = SPX

        If PP < 0 Then
            ' When the rest of the image is narrower than the viewport, the range ends at the
            ' viewport's right edge. Otherwise it ends at the image's zoomed width. With a zoomed
            ' width of 800, PX 10 and SPX 780, QQ = 790 is not below 780, so Maximum = 810 and
            ' Value = 15.
            If QQ < SS Then
                HSB.Maximum = SPX - PP + 10
                HSB.Value = (-1) * PP + 5
            Else
                HSB.Maximum = PIC0.Width * ZOOM / 100 + 10
                HSB.Value = (-1) * PP + 5
            End If
        Else
            If QQ < SS Then
                HSB.Maximum = SPX + 10
                ' Here PX is 0, so the bar sits at its start, at value 5.
                HSB.Value = RR + 5
            Else
                HSB.Maximum = PIC0.Width * ZOOM / 100 + PP + 10
                HSB.Value = RR + 5
            End If
        End If
        ' The vertical bar follows the same rules with heights in place of widths.
        VSB.LargeChange = SPY   'ページ単位の移動量の設定
        PP = PY * (-1)
        QQ = PIC0.Height * ZOOM / 100 - PY
        RR = 0
        SS = SPY

        If PP < 0 Then
            If QQ < SS Then
                VSB.Maximum = SPY - PP + 10
                VSB.Value = (-1) * PP + 5
            Else
                VSB.Maximum = PIC0.Height * ZOOM / 100 + 10
                VSB.Value = (-1) * PP + 5
            End If
        Else
            If QQ < SS Then
                VSB.Maximum = SPY + 10
                VSB.Value = RR + 5
            Else
                VSB.Maximum = PIC0.Height * ZOOM / 100 + PP + 10
                VSB.Value = RR + 5
            End If
        End If
        SYSF = 1    'スクロールバー初期設定
    End Sub

    ''' <summary>
    ''' Turns the bar position back into the image's center row and redraws. Positions where Value +
    ''' LargeChange reaches Maximum are ignored.
    ''' </summary>
    Private Sub VSB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VSB.ValueChanged
        Dim SKIP As Boolean

        SKIP = False
        If VSB.Maximum <= VSB.Value + VSB.LargeChange Then
            SKIP = True
        End If

        If SYSF = 1 And SKIP = False Then
            ' With SYSF at 0, the value changes made by the SCRSET below don't run this handler's
            ' render again.
            SYSF = 0
            PY = VSB.Value - 5
            ' Inverse of SCRSET: a value of 105 with SPY 500 and ZOOM 200 gives PY 100 and IY =
            ' (100 + 250) / 2 = 175.
            IY = (PY + SPY / 2) / (ZOOM / 100)
            KZOOM(IX, IY, ZOOM)
            SCRSET()
            SYSF = 1
        End If
    End Sub

    ''' <summary>
    ''' Does the same as VSB_ValueChanged on the horizontal axis, updating IX.
    ''' </summary>
    Private Sub HSB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HSB.ValueChanged
        Dim SKIP As Boolean

        SKIP = False
        If HSB.Maximum <= HSB.Value + HSB.LargeChange Then
            SKIP = True
        End If

        If SYSF = 1 And SKIP = False Then
            SYSF = 0
            PX = HSB.Value - 5
            IX = (PX + SPX / 2) / (ZOOM / 100)
            KZOOM(IX, IY, ZOOM)
            SCRSET()
            SYSF = 1
        End If
    End Sub

    ''' <summary>
    ''' Rescales ZOOM by the change in viewport size and keeps IX and IY, so the same part of the
    ''' image stays centered.
    ''' </summary>
    Public Sub PRESIZE()
        Dim XZOOM, YZOOM, WZOOM As Double
        If SELE > 0 And SYSF = 1 And Panel1.Width > 10 Then

            OSPX = SPX
            OSPY = SPY
            画面設定()

            MSBTN = 0   'MOUSEボタン押し変数リセット
            MSPX = 0
            MSPY = 0

            XZOOM = SPX * ZOOM / OSPX
            YZOOM = SPY * ZOOM / OSPY
            ' Landscape images follow the width ratio and the rest follow the height ratio.
            ' Widening the viewport from 800 to 1000 at ZOOM 50 gives 62.5.
            If PIC0.Width > PIC0.Height Then

                WZOOM = XZOOM
            Else
                WZOOM = YZOOM
            End If

            ZOOM = WZOOM
            KZOOM(IX, IY, ZOOM)
        End If
    End Sub

    ''' <summary>
    ''' Puts the position and the text after the last "\" or "/" into the title. For entry 3 of 10
    ''' at C:\a\b.jpg, the title is "[3/10]b.jpg". The counter comes from SEL and SELE, and the name
    ''' from SELNO.
    ''' </summary>
    Public Sub TITLEDSP(ByVal SELNO As Integer)       'MCP
        Dim F1name, WW As String
        Dim ZP, I1 As Integer

        If ListBox1.Items.Count > 0 Then
            F1name = ListBox1.Items(SELNO)
            ZP = 0
            For I1 = 1 To Len(F1name)
                If Mid(F1name, I1, 1) = Chr(92) Or Mid(F1name, I1, 1) = "/" Then
                    ZP = I1
                End If
            Next
            If ZP > 0 Then
                WW = Microsoft.VisualBasic.Right(F1name, Len(F1name) - ZP)
            Else
                WW = F1name
            End If
            Me.Text = "[" & SEL + 1 & "/" & SELE & "]" & WW
        End If
    End Sub

    '-------------------------------------------------------
    '   画像表示（条件指定ズーム表示）
    '
    '-------------------------------------------------------
    Public Function KZOOM(ByVal IMG_CX As Integer, ByVal IMG_CY As Integer, ByVal IMG_ZOOM As Double) As Integer
        ' Crops the rectangle of PIC0 centered on IMG_CX, IMG_CY that fills the viewport at
        ' IMG_ZOOM, and stretches it onto a new SPX by SPY bitmap in PIC2.
        Dim aG As Graphics
        Dim CanvasRec, ImgRec As Rectangle
        Dim DX0, DY0, DX1, DY1 As Integer
        Dim ZR1 As Double

        If ListBox1.Items.Count = 0 Then Exit Function

        TITLEDSP(SEL)
        ' The clamp is written back to ZOOM too, so the label and later calls see the capped
        ' value.
        If IMG_ZOOM > ZOOME Then
            IMG_ZOOM = ZOOME
            ZOOM = IMG_ZOOM
        End If

        ' PIC0 and PIC1 stay hidden; PIC0 only holds the source image.
        PIC0.Visible = False
        PIC1.Visible = False
        PIC2.Visible = True

        ZR1 = IMG_ZOOM / 100
        ' Half the viewport in image pixels. SPX 800 at ZOOM 200 gives DX0 = 200, so with IMG_CX
        ' 500 the source span runs from 300 to 700, and those 400 pixels are drawn into 800.
        DX0 = SPX / 2 / ZR1
        DY0 = SPY / 2 / ZR1
        W0P1X = IMG_CX - DX0
        W0P1Y = IMG_CY - DY0
        W0P2X = IMG_CX + DX0
        W0P2Y = IMG_CY + DY0
        DX1 = W0P2X - W0P1X
        DY1 = W0P2Y - W0P1Y

        ' Each call creates a new bitmap sized to the current viewport.
        PIC2.Image = New Bitmap(SPX, SPY)     '出力用ビットマップ作成
        aG = Graphics.FromImage(PIC2.Image)   '内部処理指定
        CanvasRec = New Rectangle(0, 0, SPX, SPY)
        ImgRec = New Rectangle(W0P1X, W0P1Y, DX1, DY1)
        aG.DrawImage(PIC0.Image, CanvasRec, ImgRec, GraphicsUnit.Pixel)
        aG.Dispose()
        LB1.Text = "Zoom:" & Int(ZOOM) & "%"

        ' SCRSET runs last because it reads the IX, IY and ZOOM this render used.
        SCRSET()

    End Function

#End Region

End Class
