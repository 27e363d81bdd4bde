''' <summary>
''' Shows the image and data columns of one buffer row from either of two windows (窓1 or 窓2), with
''' wheel zoom and drag panning. IMGDSP_CALL reads the row chosen by WNO and WBUFFNO, loads its file
''' into the source box PIC0 (sized to the image) and fills the text boxes. IMGDSP then scales a
''' window of PIC0 into the display box PIC1 using ZOOM and the offsets OFX/OFY. DSPMENU rearranges
''' the panels on every resize and redraws, and the mouse handlers change ZOOM and the offsets and
''' redraw through IMGDSP. The global flags WOPENF and the mouse state MSBTN, MSMVF, MSX and MSY are
''' shared with the rest of the program, and WOPENF(3) is 1 while this form is open.
''' </summary>
Public Class 情報表示

    ''' <summary>
    ''' 画像情報 １画面用
    ''' </summary>
    Public WNO As Integer '窓Ｎｏ
    ''' <summary>
    ''' WBUFFNO is the row index into the chosen window's BUFF grid. WNO picks that window (1 or 2);
    ''' with 0, IMGDSP_CALL and IMGDSP clear the display instead of drawing.
    ''' </summary>
    Public WBUFFNO As Integer '窓のバッファのポインター

    ''' <summary>
    ''' SPTYPE is the layout (0, 1 or 2) chosen by DSPMENU. OLDSPTYPE is the layout whose splitter
    ''' settings were last applied, so the splitters are reconfigured only when the layout changes.
    ''' </summary>
    Private SPTYPE, OLDSPTYPE As Integer
    ''' <summary>
    ''' ZOOM is the user zoom in percent, kept between 100 and 500 by the wheel handler.
    ''' </summary>
    Private ZOOM, OLDZOOM As Integer
    ''' <summary>
    ''' Scale of the last drawing as screen pixels per 100 source pixels; the drag handlers divide
    ''' mouse movement by it to turn screen pixels into source pixels.
    ''' </summary>
    Private WZOOM As Integer
    ''' <summary>
    ''' Shift of the source window in source pixels; IMGDSP forces both to 0 whenever ZOOM is 100.
    ''' </summary>
    Private OFX, OFY As Integer 'img offset
    ''' <summary>
    ''' PAX and PAY hold the offsets at mouse-down, so a drag adds its movement to where the image
    ''' already was.
    ''' </summary>
    Private PAX, PBX, PAY, PBY As Integer 'マウスオフセット

    ''' <summary>
    ''' Destination rectangle in PIC1 as left, top, width and height.
    ''' </summary>
    Private P1, P2, P3, P4 As Integer
    ''' <summary>
    ''' Source rectangle in PIC0; OPP1 to OPP4 keep the one used by the last completed draw.
    ''' </summary>
    Private PP1, PP2, PP3, PP4 As Integer
    Private OPP1, OPP2, OPP3, OPP4 As Integer
    ''' <summary>
    ''' ZX and ZY are the source-to-box size ratios and Z the larger of them. X and Y are the source
    ''' size, and ZZX and ZZY are the source window size after ZOOM.
    ''' </summary>
    Private ZX, ZY, Z, X, Y, ZZX, ZZY As Double '倍率関連

    ''' <summary>
    ''' Resetting first sets WOPENF(3) to 1 before any open window refreshes its button panel.
    ''' </summary>
    Private Sub 情報表示_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        初期設定()
        If WOPENF(1) > 0 Then
            窓1.SBTNPNL表示()
        End If
        If WOPENF(2) > 0 Then
            窓2.SBTNPNL表示()
        End If
    End Sub

    ''' <summary>
    ''' The open flag is cleared first; then each window whose flag is exactly 1 refreshes its
    ''' button panel.
    ''' </summary>
    Private Sub 情報表示_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        WOPENF(3) = 0
        If WOPENF(1) = 1 Then
            窓1.SBTNPNL表示()
        End If
        If WOPENF(2) = 1 Then
            窓2.SBTNPNL表示()
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to an empty state. OLDSPTYPE = 3 matches no layout, so the next DSPMENU
    ''' call always applies a splitter setup. WNO is set to 0, so nothing is drawn until a caller
    ''' sets WNO and WBUFFNO and calls IMGDSP_CALL.
    ''' </summary>
    Public Sub 初期設定()
        WOPENF(3) = 1
        SPTYPE = 0
        OLDSPTYPE = 3
        ZOOM = 100
        WZOOM = ZOOM
        OLDZOOM = ZOOM
        TX1.Text = ""
        TX2.Text = ""
        TX3.Text = ""
        TX4.Text = ""
        TX5.Text = ""
        TX6.Text = ""
        TX7.Text = ""
        TX8.Text = ""
        TX9.Text = ""
        TX10.Text = ""
        TX11.Text = ""
        TX12.Text = ""
        PIC0.Image = Nothing
        PIC1.Image = Nothing
        MSBTN = 0
        MSMVF = 0
        WNO = 0
        WBUFFNO = 0
    End Sub

    ''' <summary>
    ''' Every resize re-runs the layout, which also resets zoom and pan.
    ''' </summary>
    Private Sub 情報表示_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        DSPMENU()
    End Sub

    ''' <summary>
    ''' Chooses the layout from the form size: a width over 1.5 times the height gives 2, otherwise
    ''' a width over 286 gives 0, and anything else gives 1. For example, 600×300 gives 2, 300×400
    ''' gives 0 and 250×400 gives 1. Panel positions and text box widths are set on every call
    ''' because they depend on the current width.
    ''' </summary>
    Public Sub DSPMENU()
        If (Me.Width / Me.Height) > 1.5 Then
            SPTYPE = 2 '３:横型 
        ElseIf Me.Width > 286 Then
            SPTYPE = 0 '１:縦型横長
        Else
            SPTYPE = 1 '２:縦長型
        End If

        Select Case SPTYPE
            Case 0 '縦型横長
                '//型変更
                If SPTYPE <> OLDSPTYPE Then
                    SC.Orientation = Orientation.Horizontal
                    SC.Panel1MinSize = 104
                    SC.SplitterDistance = 104
                    SC1.Orientation = Orientation.Vertical
                    ' Here SC1 is split into two side-by-side halves; in the other layouts it is
                    ' 88 pixels high and split into two stacked halves.
                    SC1.SplitterDistance = SC1.Width / 2
                    SC1.Height = 42
                    OLDSPTYPE = SPTYPE
                End If
                '//現ウィンドウサイズで使用
                PNL1.Left = 0 : PNL1.Top = 0
                PNL2.Left = 79 : PNL2.Top = 0
                PNL3.Left = 0 : PNL3.Top = 20
                PNL4.Left = 98 : PNL4.Top = 20
                PNL5.Left = 0 : PNL5.Top = 40
                PNL9.Left = 190 : PNL9.Top = 20
                PNL8.Left = 155 : PNL8.Top = 40
                PNL12.Left = 225 : PNL12.Top = 40
                ' PNL2 starts at 79, so it takes the panel width less 80; each text box is then 26
                ' pixels narrower than its panel.
                PNL2.Width = Panel1.Width - 80
                TX2.Width = PNL2.Width - 26
                TX6.Width = PNL6.Width - 26 '連番
                TX7.Width = PNL7.Width - 26 'カタログフォルダー
                TX10.Width = PNL10.Width - 26 'カタログコード
                TX11.Width = PNL11.Width - 26 'カタログ
            Case 1 '縦長
                '//型変更
                If SPTYPE <> OLDSPTYPE Then
                    SC.Orientation = Orientation.Horizontal
                    SC.Panel1MinSize = 210 + 20
                    SC.SplitterDistance = 210 + 20
                    SC1.Orientation = Orientation.Horizontal
                    SC1.Height = 44 * 2
                    SC1.SplitterDistance = SC1.Height / 2
                    OLDSPTYPE = SPTYPE
                End If
                '//現ウィンドウサイズで使用
                PNL1.Left = 0 : PNL1.Top = 0
                PNL2.Left = 0 : PNL2.Top = 20
                PNL3.Left = 0 : PNL3.Top = 40
                PNL4.Left = 0 : PNL4.Top = 60
                PNL5.Left = 0 : PNL5.Top = 80
                PNL9.Left = 0 : PNL9.Top = 100
                PNL8.Left = 0 : PNL8.Top = 120
                PNL12.Left = 0 : PNL12.Top = 140
                PNL2.Width = Panel1.Width
                TX2.Width = PNL2.Width - 26
                TX6.Width = PNL6.Width - 26 '連番
                TX7.Width = PNL7.Width - 26 'カタログフォルダー
                TX10.Width = PNL10.Width - 26 'カタログコード
                TX11.Width = PNL11.Width - 26 'カタログ
            Case 2 '横:2窓横並び時
                If SPTYPE <> OLDSPTYPE Then
                    SC.Orientation = Orientation.Vertical
                    SC.Panel1MinSize = 170
                    SC.SplitterDistance = 170
                    SC.Refresh()
                    SC1.Orientation = Orientation.Horizontal
                    SC1.Height = 44 * 2
                    SC1.SplitterDistance = SC1.Height / 2
                    SC1.Top = Me.Height - 128
                    SC1.Refresh()
                    OLDSPTYPE = SPTYPE
                End If
                '//現ウィンドウサイズで使用
                PNL1.Left = 0 : PNL1.Top = 0
                PNL2.Left = 0 : PNL2.Top = 20
                PNL3.Left = 0 : PNL3.Top = 40
                PNL4.Left = 0 : PNL4.Top = 60
                PNL5.Left = 0 : PNL5.Top = 80
                PNL9.Left = 0 : PNL9.Top = 100
                PNL8.Left = 0 : PNL8.Top = 120
                PNL12.Left = 0 : PNL12.Top = 140
                PNL2.Width = Panel1.Width
                TX2.Width = PNL2.Width - 26
                TX6.Width = PNL6.Width - 26 '連番
                TX7.Width = PNL7.Width - 26 'カタログフォルダー
                TX10.Width = PNL10.Width - 26 'カタログコード
                TX11.Width = PNL11.Width - 26 'カタログ
        End Select
        ' A layout change makes the old zoom and pan meaningless, so they are reset before the
        ' redraw.
        ZOOM = 100
        OFX = 0 : OFY = 0
        IMGDSP()
        OLDSPTYPE = SPTYPE
        Refresh()
    End Sub

    ''' <summary>
    ''' Loads the image and fields of row WBUFFNO of window WNO. Errors before the file is opened
    ''' show two message boxes and continue with the next statement; from the file open onward,
    ''' errors go to ERR1 instead.
    ''' </summary>
    Public Sub IMGDSP_CALL()
        On Error GoTo ERR0

        Dim IMFN, IMFNP, BUFL As String
        If WNO > 0 Then
            TX1.Text = ""
            TX2.Text = ""
            TX3.Text = ""
            TX4.Text = ""
            TX5.Text = ""
            TX6.Text = ""
            TX7.Text = ""
            TX8.Text = ""
            TX9.Text = ""
            TX10.Text = ""
            TX11.Text = ""
            TX12.Text = ""
            PIC0.Image = Nothing
            PIC1.Image = Nothing

            ' The default is the placeholder NON.JPG in the program folder. The row's own file is
            ' used only when its C01 value is not greater than 0, and its folder is the ListBox4
            ' entry whose index is stored in C17.
            IMFN = PRGDIR & "\NON.JPG" : IMFNP = ""
            Select Case WNO
                Case 1
                    If Not (窓1.BUFF("C01", WBUFFNO).Value > 0) Then
                        IMFN = 窓1.BUFF("C03", WBUFFNO).Value '画像ファイル名
                        IMFNP = 窓1.ListBox4.Items(窓1.BUFF("C17", WBUFFNO).Value) & "\" 'カタログフォルダー
                    End If
                Case 2
                    If Not (窓2.BUFF("C01", WBUFFNO).Value > 0) Then
                        IMFN = 窓2.BUFF("C03", WBUFFNO).Value '画像ファイル名
                        IMFNP = 窓2.ListBox4.Items(窓2.BUFF("C17", WBUFFNO).Value) & "\" 'カタログフォルダー
                    End If
            End Select

            BUFL = IMFNP & IMFN
            On Error GoTo ERR1
            Dim FS As New System.IO.FileStream(BUFL, IO.FileMode.Open, IO.FileAccess.Read)
            ' The copy made by LoadImageCopy no longer needs the stream, so FS can be closed below
            ' while PIC0 keeps the image.
            PIC0.Image = LoadImageCopy(FS)
            PIC0.Size = PIC0.Image.Size ' IMGDSP takes the image size from PIC0 (Mono sizes AutoSize late)
            Select Case WNO
                Case 1
                    TX1.Text = 窓1.BUFF("C01", WBUFFNO).Value
                    TX2.Text = 窓1.BUFF("C03", WBUFFNO).Value
                    ' Width and height are each padded to four characters, e.g. 800 and 60 become
                    ' " 800×  60"; longer values keep only their last four characters.
                    TX3.Text = Microsoft.VisualBasic.Right("    " & 窓1.BUFF("C06", WBUFFNO).Value, 4) & "×" & Microsoft.VisualBasic.Right("    " & 窓1.BUFF("C07", WBUFFNO).Value, 4)
                    TX4.Text = 窓1.BUFF("C05", WBUFFNO).Value & " B"
                    TX5.Text = 窓1.BUFF("C04", WBUFFNO).Value
                    TX6.Text = 窓1.BUFF("C13", WBUFFNO).Value
                    TX7.Text = 窓1.BUFF("C12", WBUFFNO).Value
                    TX8.Text = 窓1.BUFF("C09", WBUFFNO).Value
                    TX9.Text = 窓1.BUFF("C10", WBUFFNO).Value
                    TX10.Text = 窓1.BUFF("C11", WBUFFNO).Value
                    TX11.Text = 窓1.BUFF("C14", WBUFFNO).Value
                    TX12.Text = 窓1.BUFF("C16", WBUFFNO).Value
                Case 2
                    TX1.Text = 窓2.BUFF("C01", WBUFFNO).Value
                    TX2.Text = 窓2.BUFF("C03", WBUFFNO).Value
                    TX3.Text = Microsoft.VisualBasic.Right("    " & 窓2.BUFF("C06", WBUFFNO).Value, 4) & "×" & Microsoft.VisualBasic.Right("    " & 窓2.BUFF("C07", WBUFFNO).Value, 4)
                    TX4.Text = 窓2.BUFF("C05", WBUFFNO).Value & " B"
                    TX5.Text = 窓2.BUFF("C04", WBUFFNO).Value
                    TX6.Text = 窓2.BUFF("C13", WBUFFNO).Value
                    TX7.Text = 窓2.BUFF("C12", WBUFFNO).Value
                    TX8.Text = 窓2.BUFF("C09", WBUFFNO).Value
                    TX9.Text = 窓2.BUFF("C10", WBUFFNO).Value
                    TX10.Text = 窓2.BUFF("C11", WBUFFNO).Value
                    TX11.Text = 窓2.BUFF("C14", WBUFFNO).Value
                    TX12.Text = 窓2.BUFF("C16", WBUFFNO).Value
            End Select
            FS.Close()
            FS.Dispose()

            ' A newly loaded image always starts unzoomed and centred, with no drag in progress.
            ZOOM = 100
            OFX = 0 : OFY = 0
            MSBTN = 0 : MSMVF = 0
            IMGDSP()
            Exit Sub
        Else
            TX1.Text = ""
            TX2.Text = ""
            TX3.Text = ""
            TX4.Text = ""
            TX5.Text = ""
            TX6.Text = ""
            TX7.Text = ""
            TX8.Text = ""
            TX9.Text = ""
            TX10.Text = ""
            TX11.Text = ""
            TX12.Text = ""
            PIC0.Image = Nothing
            PIC1.Image = Nothing
        End If
        Exit Sub
ERR0:
        MsgBox("[IMGDSP_CALL1]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next
' Each failure after the file open puts NON.JPG into PIC0 and resumes after the failing statement,
' so sizing, the text fields and the redraw still run.
ERR1:
        BUFL = PRGDIR & "\NON.JPG"
        Dim FSN As New System.IO.FileStream(BUFL, IO.FileMode.Open, IO.FileAccess.Read)
        PIC0.Image = LoadImageCopy(FSN)
        FSN.Close()
        Resume Next
    End Sub

    ''' <summary>
    ''' Image.FromStream needs its stream for the image's whole life. Copying it into a new Bitmap
    ''' and disposing the original gives an image that no longer depends on SRC.
    ''' </summary>
    Private Function LoadImageCopy(ByVal SRC As System.IO.Stream) As Image
        Using IMG As Image = System.Drawing.Image.FromStream(SRC)
            Return New Bitmap(IMG)
        End Using
    End Function

    ''' <summary>
    ''' Draws part of PIC0 into PIC1. The destination keeps the source aspect ratio: the side
    ''' matching the larger ratio Z fills PIC1, the other side is centred, and both then grow by
    ''' ZOOM. The source window shrinks by ZOOM around the image centre and is moved by OFX/OFY.
    ''' </summary>
    Public Sub IMGDSP()
        On Error GoTo ERR0

        If WNO > 0 Then

            On Error GoTo ERR0

            Dim GRP As Graphics
            Dim OICPN, DICPN As Rectangle

            X = PIC0.Width : Y = PIC0.Height
            ZX = PIC0.Width / PIC1.Width
            ZY = PIC0.Height / PIC1.Height

            ' Example: PIC0 800×600 into PIC1 400×400 gives ZX 2 and ZY 1.5, so the else branch
            ' runs: P3 = 400, P4 = Int(600/2) = 300 and P2 = 50.
            Z = ZX
            If ZY > ZX Then
                Z = ZY

                P2 = 0
                P4 = PIC1.Height * ZOOM / 100
                P3 = Int(PIC0.Width / Z) * ZOOM / 100
                P1 = Int((PIC1.Width - P3) / 2)
            Else
                Z = ZX
                P1 = 0
                P3 = PIC1.Width * ZOOM / 100
                P4 = Int(PIC0.Height / Z) * ZOOM / 100
                P2 = Int((PIC1.Height - P4) / 2)
            End If

            ' Without zoom the whole image is shown, so any pan is discarded.
            If ZOOM = 100 Then
                OFX = 0 : OFY = 0
            End If

            ' In the example at ZOOM 100, the source window is the whole 800×600 and WZOOM =
            ' 300*100/600 = 50. At ZOOM 200 the destination becomes 800×600 at top -100, clipped
            ' by the bitmap, and the source window is 400×300 starting at (200,150), so WZOOM is
            ' 200.
            ZZX = Int(X / ZOOM * 100) : ZZY = Int(Y / ZOOM * 100)
            PP1 = (X / 2) - Int(ZZX / 2) + OFX : PP2 = (Y / 2) - Int(ZZY / 2) + OFY
            PP3 = ZZX : PP4 = ZZY
            If ZY > ZX Then
                WZOOM = (P3 * 100) / PP3
            Else
                WZOOM = (P4 * 100) / PP4
            End If

            ' The old bitmap is disposed only after PIC1 holds the new one, so PIC1 never refers
            ' to a disposed image.
            Dim OLDIMG As Image = PIC1.Image
            PIC1.Image = New Bitmap(PIC1.Width, PIC1.Height)
            If OLDIMG IsNot Nothing Then OLDIMG.Dispose()
            GRP = Graphics.FromImage(PIC1.Image)

            OICPN = New Rectangle(P1, P2, P3, P4)
            DICPN = New Rectangle(PP1, PP2, PP3, PP4)

            ' Maps the source rectangle DICPN onto the destination OICPN, scaling to fit.
            GRP.DrawImage(PIC0.Image, OICPN, DICPN, GraphicsUnit.Pixel)
            GRP.Dispose()
            OPP1 = PP1 : OPP2 = PP2 : OPP3 = PP3 : OPP4 = PP4
            Exit Sub
        Else
            TX1.Text = ""
            TX2.Text = ""
            TX3.Text = ""
            TX4.Text = ""
            TX5.Text = ""
            TX6.Text = ""
            TX7.Text = ""
            TX8.Text = ""
            TX9.Text = ""
            TX10.Text = ""
            TX11.Text = ""
            TX12.Text = ""
            PIC0.Image = Nothing
            PIC1.Image = Nothing
        End If
        Exit Sub
ERR0:
        MsgBox("[IMGDSP]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Giving PIC1 focus on hover lets it receive wheel events, which go to the focused control.
    ''' </summary>
    Private Sub PIC1_MouseHover(sender As Object, e As System.EventArgs) Handles PIC1.MouseHover
        PIC1.Select()
    End Sub

    ''' <summary>
    ''' Only the first button pressed is recorded. Cursor positions are taken relative to the form's
    ''' top-left corner, and the current offsets become the base for the drag.
    ''' </summary>
    Private Sub PIC1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseDown
        MSMVF = 0
        If MSBTN = 0 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                MSBTN = 1
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                MSBTN = 2
            End If
            MSX = Cursor.Position.X - Me.Location.X
            MSY = Cursor.Position.Y - Me.Location.Y
            PAX = OFX
            PAY = OFY
            MSXOLD = MSX : MSYOLD = MSY
        End If
    End Sub

    ''' <summary>
    ''' Ends a drag with a final offset update and redraw, then clears the button and drag flags
    ''' whether or not a drag took place.
    ''' </summary>
    Private Sub PIC1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseUp
        If MSMVF = 1 Then
            MSX = Cursor.Position.X - Me.Location.X
            MSY = Cursor.Position.Y - Me.Location.Y
            OFX = Int((MSXOLD - MSX) / WZOOM * 100) + PAX
            OFY = Int((MSYOLD - MSY) / WZOOM * 100) + PAY
            IMGDSP()
        End If
        MSBTN = 0
        MSMVF = 0
    End Sub

    ''' <summary>
    ''' The first move after a press only sets MSMVF, so a click without movement never pans. Later
    ''' moves turn the screen distance from the press point into source pixels. With WZOOM 200,
    ''' dragging 40 pixels left gives 40/200*100 = 20, so OFX becomes PAX + 20 and the image follows
    ''' the cursor.
    ''' </summary>
    Private Sub PIC1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseMove
        If MSMVF = 1 Then
            MSX = Cursor.Position.X - Me.Location.X
            MSY = Cursor.Position.Y - Me.Location.Y
            OFX = Int((MSXOLD - MSX) / WZOOM * 100) + PAX
            OFY = Int((MSYOLD - MSY) / WZOOM * 100) + PAY
            IMGDSP()
        End If
        If MSBTN > 0 And MSMVF = 0 Then
            MSMVF = 1
        End If

    End Sub

    ''' <summary>
    ''' Turning the wheel forward lowers ZOOM by 4 and turning it back raises it by 4, within 100 to
    ''' 500; from 100, one step back gives 104.
    ''' </summary>
    Private Sub PIC1_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PIC1.MouseWheel
        OLDZOOM = ZOOM
        If e.Delta() > 0 Then
            ZOOM = ZOOM - 4
            If ZOOM < 100 Then ZOOM = 100
        Else
            ZOOM = ZOOM + 4
            If ZOOM > 500 Then ZOOM = 500
        End If
        ' Makes the cursor position relative to the image area by subtracting, for the active
        ' layout, the splitter position and width plus fixed amounts of 9 and 31 pixels.
        MSX = Cursor.Position.X - Me.Location.X
        MSY = Cursor.Position.Y - Me.Location.Y

        Select Case SPTYPE
            Case 0 '縦型横長
                MSX = MSX - 9
                MSY = MSY - SC.SplitterDistance - SC.SplitterWidth - 31
            Case 1 '縦長
                MSX = MSX - 9
                MSY = MSY - SC.SplitterDistance - SC.SplitterWidth - 31
            Case 2 '横:2窓横並び時
                MSX = MSX - SC.SplitterDistance - SC.SplitterWidth - 9
                MSY = MSY - 31
        End Select

        IMGDSP()
    End Sub

    Private Sub SC1_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SC1.SplitterMoved

    End Sub

End Class
