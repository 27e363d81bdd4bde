' Lays out and fills the thumbnail grid of a 窓2 window from the BUFF grid of image records.
' BBTBLSET groups adjacent BUFF rows that share a C02 value into BBTBL rows of at most WDBIC(窓NO)
' images each. 画像表示 maps panel K of the PNLXC×PNLYC grid to BBTBL row BADR1+K-1, loads each image
' into its PIC slot, writes the text fields and records each panel's C02 value in BLKTBL. BLK表示
' and 画像表示INSEL read BLKTBL back to join neighbouring panels of one value and to colour them.
' Positions come from the per-window layout table WDBPDT, and the running counters PICC, TXNOC,
' TXNAC and TXSZC are shared with 見本表示 and 画面配置3.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem



Partial Public Class 窓2
    Inherits Form

    '***************************************
    '　画像（アイコン）表示
    '***************************************
    Public Sub 画面配置3(ByVal X As Integer, ByVal Y As Integer)
        ' Places one panel's controls at grid cell (X, Y), both 1-based, using rows 1 to
        ' WDBPC(窓NO)-1 of WDBPDT. Column 2 of each row picks the control kind, and columns 3 to 6
        ' give left, top, width and height relative to the panel. Each row takes the next free
        ' slot of its kind through the shared counters PICC, TXNOC, TXNAC and TXSZC, which this
        ' method advances but never resets, so the caller sets their start.
        Dim IX As Integer
        Dim iY As Integer

        Dim I As Integer

        Dim A0 As Integer
        Dim A1 As Integer
        Dim A2 As Integer
        Dim A3 As Integer
        Dim A4 As Integer
        Dim A5 As Integer
        Dim A6 As Integer

        ' Panel origin in pixels. For example, X=2 and Y=3 with PNLW=120 and PNLH=150 give (120,
        ' 300), so a layout row at left 10, top 5 lands at (130, 305).
        iX = (X - 1) * PNLW
        iY = (Y - 1) * PNLH

        For I = 1 To WDBPC(窓NO) - 1
            A0 = WDBPDT(窓NO, I, 0)
            A1 = WDBPDT(窓NO, I, 1)
            A2 = WDBPDT(窓NO, I, 2)
            A3 = WDBPDT(窓NO, I, 3)
            A4 = WDBPDT(窓NO, I, 4)
            A5 = WDBPDT(窓NO, I, 5)
            A6 = WDBPDT(窓NO, I, 6)

            Select Case A2
                Case Is = 1 'PIC
                    PIC(PICC).Left = A3 + iX
                    PIC(PICC).Top = A4 + iY
                    PIC(PICC).Width = A5
                    PIC(PICC).Height = A6
                    PIC(PICC).SizeMode = PictureBoxSizeMode.StretchImage
                    ' Outside debug mode each picture starts with the shared placeholder image
                    ' held by PIC(401); visibility is not changed here.
                    If DBGF = 0 Then
                        PIC(PICC).Image = PIC(401).Image
                    End If
                    PICC = PICC + 1
                Case Is = 2 'TXNO
                    TXNO(TXNOC).Left = A3 + iX
                    TXNO(TXNOC).Top = A4 + iY
                    TXNO(TXNOC).Width = A5
                    TXNO(TXNOC).Height = A6
                    TXNO(TXNOC).Visible = False
                    TXNO(TXNOC).Text = ""
                    ' Text boxes stay hidden and empty; in debug mode they carry their own control
                    ' name so the layout can be checked.
                    If DBGF = 1 Then
                        TXNO(TXNOC).Text = TXNO(TXNOC).Name
                    End If
                    TXNOC = TXNOC + 1
                Case Is = 3 'TXNA
                    TXNA(TXNAC).Left = A3 + iX
                    TXNA(TXNAC).Top = A4 + iY
                    TXNA(TXNAC).Width = A5
                    TXNA(TXNAC).Height = A6
                    TXNA(TXNAC).Visible = False
                    TXNA(TXNAC).Text = ""
                    If DBGF = 1 Then
                        TXNA(TXNAC).Text = TXNA(TXNAC).Name
                    End If
                    TXNAC = TXNAC + 1
                Case Is = 4 'TXSZ
                    TXSZ(TXSZC).Left = A3 + iX
                    TXSZ(TXSZC).Top = A4 + iY
                    TXSZ(TXSZC).Width = A5
                    TXSZ(TXSZC).Height = A6
                    TXSZ(TXSZC).Visible = False
                    TXSZ(TXSZC).Text = ""
                    If DBGF = 1 Then
                        TXSZ(TXSZC).Text = TXSZ(TXSZC).Name
                    End If
                    TXSZC = TXSZC + 1
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Rebuilds BBTBL from BUFF, one row per panel. Each row holds T00 (C00 of its first BUFF row),
    ''' T01 (the shared C02 value), T02 (index of its first BUFF row) and T03 (number of BUFF rows).
    ''' A new row starts when C02 changes or the open group already holds WDBIC(窓NO) rows. Example
    ''' with WDBIC=3 and C02 values 5,5,5,5,7: rows (5, 0, 3), (5, 3, 1), (7, 4, 1). Only adjacent
    ''' equal values are grouped.
    ''' </summary>
    Public Sub BBTBLSET()

        Dim ID As Integer
        Dim WID As Integer
        Dim WU As Integer
        Dim CNT As Integer
        Dim CNT2 As Integer

        Dim C As Integer
        Dim I As Integer
        Dim r1 As DataGridViewRow

        ' Empties BBTBL by removing the first row C times, so the shrinking row count never shifts
        ' the loop.
        C = BBTBL.RowCount

        If C > 0 Then
            For I = 1 To C
                r1 = BBTBL.Rows(0)
                BBTBL.Rows.Remove(r1)
            Next
        End If

        CNT = 0
        ' Sentinel so the first BUFF row opens a group unless its C02 equals this value; WU=0
        ' keeps that first pass from writing T03 into a row -1.
        WID = 99999999
        CNT2 = 1
        WU = 0
        For I = 0 To BUFF.Rows.Count - 1
            ID = BUFF("C02", I).Value

            ' CNT2 counts rows in the open group from 1 after the opening row, so a run is split
            ' once it reaches WDBIC(窓NO) rows. The finished count WU goes into the previous BBTBL
            ' row before the new one is added.
            If ID <> WID Or CNT2 >= WDBIC(窓NO) Then
                If WU > 0 Then
                    BBTBL("T03", CNT - 1).Value = WU
                End If
                BBTBL.Rows.Add()
                BBTBL.Rows(CNT).HeaderCell.Value = CNT.ToString
                BBTBL("T00", CNT).Value = BUFF("C00", I).Value
                BBTBL("T01", CNT).Value = BUFF("C02", I).Value
                BBTBL("T02", CNT).Value = I
                CNT = CNT + 1
                WID = ID
                CNT2 = 0
                WU = 1
            Else
                WU = WU + 1
                ' On the last BUFF row the open group's count is written here as well as after the
                ' loop.
                If I = BUFF.Rows.Count - 1 Then
                    BBTBL("T03", CNT - 1).Value = WU
                End If
            End If

            CNT2 = CNT2 + 1

        Next

        ' Closes the final group; with an empty BUFF, CNT stays 0 and nothing is written.
        If CNT > 0 Then
            BBTBL("T03", CNT - 1).Value = WU
        End If


    End Sub

    ''' <summary>
    ''' Fills the thumbnail grid starting at the panel that holds BUFF row BUFFSEL. With PARAM=0
    ''' every panel is rebuilt: images, frame colour and texts, and panels past the data are hidden.
    ''' With any other PARAM only BLKTBL values and colours and frame visibility are refreshed,
    ''' leaving images and texts as they were. Does nothing while TABP is below 2, and with no BUFF
    ''' rows shows the sample layout instead.
    ''' </summary>
    Public Sub 画像表示(ByVal PARAM As Integer)

        Dim IDX As String
        Dim JSONF As FileStream

        Dim ILST As Integer
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        Dim N As Integer
        Dim IP As Integer

        Dim d7 As Integer
        Dim FCHK As Integer
        Dim SURI As Integer
        Dim PICD As Integer

        Dim FNAM As String
        Dim FNA1 As String
        Dim FNA2 As String

        Dim FS1 As FileStream

        Dim A6 As Integer
        Dim R6 As Double
        Dim RX As Integer
        Dim RY As Integer

        Dim iX As Integer
        Dim iY As Integer

        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer
        Dim W4 As Integer
        Dim W5 As Integer

        Dim G1 As System.Drawing.Graphics
        Dim OLDIMG As System.Drawing.Image
        Dim D1 As System.Drawing.Rectangle
        Dim D2 As System.Drawing.Rectangle

        Dim FS As IO.FileStream

        Dim CX As Integer
        Dim CY As Integer
        Dim CW As Integer
        Dim CH As Integer

        Dim w_Width As Integer
        Dim w_Height As Integer

        Dim WDF As System.Drawing.Size
        Dim WDF2 As Integer

        Dim CD1 As Integer
        Dim CD2 As Integer
        Dim BAK1 As Integer
        Dim BAK2 As Integer

        Dim STR As String

        If DBGF > 0 Then
            MsgBox("[[[[[[[[[[************ 画像表示 **********]]]]]]]]]]]")
        End If

        ' Any runtime error jumps to ErrHND, which closes an open image stream and reports the
        ' error; the grid may then be left partly drawn.
        On Error GoTo ErrHND

        If TABP < 2 Then
            Exit Sub
        End If

        '見本表示

        処理中表示()

        ' Cleared first so grid cells without data do not keep a C02 value from an earlier page,
        ' since BLK表示 compares neighbouring cells.
        BLKTBL_ALLCLR()

        ' IMGCNT is also read by 画像表示INSEL and BLK表示, which do nothing while it is 0.
        IMGCNT = BUFF.Rows.Count


        If IMGCNT > 0 Then

            見本非表示()


            BAK1 = 0
            BAK2 = 0

            CD1 = 0
            CD2 = 0
            BAK1 = 0
            BAK2 = 0

            ' Finds the last BBTBL row whose first BUFF index T02 is not above BUFFSEL, i.e. the
            ' panel containing the selected row, because BBTBLSET writes T02 in ascending order.
            ' For example, T02 values 0,3,4 with BUFFSEL=3 give row 1. If no row matches, BAK1
            ' stays 0 while BADR1 and ADR1 keep earlier values.
            For N = 0 To (BBTBL.Rows.Count - 1)

                If BBTBL("T02", N).Value <= BUFFSEL Then
                    BAK1 = N
                    BADR1 = N
                    ADR1 = BUFFSEL
                End If
            Next

            BBTBLBAK = BADR1

            BBTBLADR = BAK1

            STATUS表示()

            For J = 1 To PNLYC

                For I = 1 To PNLXC

                    ' Lets the form repaint and handle input between panels while a page of images
                    ' loads.
                    System.Windows.Forms.Application.DoEvents()

                    iX = (I - 1) * PNLW
                    iY = (J - 1) * PNLH

                    ' 1-based panel number in row-major order; for example, with PNLXC=4, column
                    ' I=3 of row J=2 is K=7.
                    K = ((J - 1) * PNLXC) + I

                    PICB(K).Visible = True

                    ' The inner box PICA sits 2 pixels inside the frame PICB; BLK表示 later widens
                    ' it toward same-valued neighbours.
                    PICA(K).Left = PICB(K).Left + 2
                    PICA(K).Top = PICB(K).Top + 2
                    PICA(K).Width = PICB(K).Width - 4
                    PICA(K).Height = PICB(K).Height - 4
                    PICA(K).Visible = True

                    PICA(K).BringToFront()

                    ' Panel K shows BBTBL row L; M is that group's first BUFF row and d7 its C02
                    ' value.
                    L = BAK1 + (K - 1)

                    If L < BBTBL.Rows.Count Then

                        M = BBTBL("T02", L).Value
                        d7 = BUFF("C02", M).Value

                        ' Stores the group's C02 value per grid cell for BLK表示 and 画像表示INSEL; the
                        ' cell turns pink when C08 of the group's first row is above 0.
                        BLKTBL(I - 1, J - 1).Value = d7

                        If BUFF("C08", M).Value > 0 Then
                            BLKTBL(I - 1, J - 1).Style.BackColor = Color.Pink
                        Else
                            BLKTBL(I - 1, J - 1).Style.BackColor = Color.White
                        End If

                        ' BADR2 and CADR2 end up holding the last filled BBTBL row and panel.
                        BADR2 = L
                        CADR2 = K


                        If PARAM = 0 Then


                            ' Each panel owns WDBIC(窓NO) consecutive PIC slots; for example, with
                            ' WDBIC=3, panel K=2 uses PIC(4) to PIC(6). Slot N shows BUFF row
                            ' M+N-1.
                            For N = 1 To WDBIC(窓NO)

                                SURI = 0

                                Me.PIC((K - 1) * WDBIC(窓NO) + N).Visible = False
                                Me.PIC((K - 1) * WDBIC(窓NO) + N).BringToFront()

                                IP = M + N - 1
                                PICD = (K - 1) * WDBIC(窓NO) + N

                                ' The C02 test keeps a slot from showing the next group's first
                                ' image when this group holds fewer than WDBIC rows; such slots
                                ' get the placeholder.
                                If IP < IMGCNT Then

                                    If BUFF("C02", IP).Value = d7 Then

                                        ADR2 = IP

                                        FCHK = FileCHK(BUFF("C03", IP).Value)

                                        If FCHK > 4 Then

                                            ' The remainder of C16 divided by 4 picks the frame
                                            ' colour: C16=6 gives 6-4=2, blue. The darker set is
                                            ' used when FileCHK on C03 returns more than 4. Every
                                            ' image of the group recolours the same PICB(K), so
                                            ' the last one decides.
                                            WDF2 = BUFF("C16", IP).Value - Int(BUFF("C16", IP).Value / 4) * 4

                                            Select Case WDF2
                                                Case Is = 1
                                                    Me.PICB(K).BackColor = Color.DarkRed
                                                Case Is = 2
                                                    Me.PICB(K).BackColor = Color.DarkBlue
                                                Case Is = 3
                                                    Me.PICB(K).BackColor = Color.DarkGreen
                                                Case Else
                                                    Me.PICB(K).BackColor = Color.DarkGray
                                            End Select

                                            ' Skips the bright colour set and goes on to load the
                                            ' image.
                                            GoTo NEXTIMG

                                        End If

                                        WDF2 = BUFF("C16", IP).Value - Int(BUFF("C16", IP).Value / 4) * 4

                                        Select Case WDF2
                                            Case Is = 1
                                                Me.PICB(K).BackColor = Color.Red
                                            Case Is = 2
                                                Me.PICB(K).BackColor = Color.Blue
                                            Case Is = 3
                                                Me.PICB(K).BackColor = Color.LightGreen
                                            Case Else
                                                Me.PICB(K).BackColor = Color.Black
                                        End Select


NEXTIMG:


                                        ' A C12 value beginning with a backslash is appended to
                                        ' the ListBox4 entry indexed by C17; any other value is
                                        ' used as the whole path.
                                        If Strings.Left(BUFF("C12", IP).Value, 1) = "\" Then

                                            FNA2 = Me.ListBox4.Items(BUFF("C17", IP).Value) & BUFF("C12", IP).Value

                                        Else

                                            FNA2 = BUFF("C12", IP).Value

                                        End If

                                        ' The stream is closed only after DrawImage, because an
                                        ' image built by Image.FromStream needs its stream open
                                        ' while it is used.
                                        FS1 = New FileStream(FNA2, FileMode.Open, FileAccess.Read)

                                        Me.PICIN.Image = System.Drawing.Image.FromStream(FS1)
                                        Me.PIC(PICD).SizeMode = PictureBoxSizeMode.StretchImage
                                        ' W1 to W4 are the slot's position and size from layout
                                        ' row N of WDBPDT, offset by the panel origin.
                                        W1 = WDBPDT(窓NO, N, 3) + iX
                                        W2 = WDBPDT(窓NO, N, 4) + iY
                                        W3 = WDBPDT(窓NO, N, 5)
                                        W4 = WDBPDT(窓NO, N, 6)

                                        ' R6 scales the image size (BUFF columns 6 and 7) to the
                                        ' slot's longer side; RX and RY are how far the scaled
                                        ' width and height overshoot the slot. For a 100×80 slot
                                        ' and a 400×200 image: R6=4, RX=0, RY=-30.
                                        If WDBPDT(窓NO, N, 5) > WDBPDT(窓NO, N, 6) Then
                                            R6 = BUFF(6, IP).Value / WDBPDT(窓NO, N, 5)
                                            RX = BUFF(6, IP).Value / R6 - WDBPDT(窓NO, N, 5)
                                            RY = BUFF(7, IP).Value / R6 - WDBPDT(窓NO, N, 6)
                                        Else
                                            R6 = BUFF(7, IP).Value / WDBPDT(窓NO, N, 6)
                                            RX = BUFF(6, IP).Value / R6 - WDBPDT(窓NO, N, 5)
                                            RY = BUFF(7, IP).Value / R6 - WDBPDT(窓NO, N, 6)
                                        End If

                                        ' Fits the control to the side that overshoots more and
                                        ' centres it on the other axis. In the example RX>RY, so
                                        ' width stays 100, height becomes Int(200/(400/100))=50,
                                        ' and Top moves down Int(30/2)=15.
                                        If RX > RY Then
                                            CW = W3
                                            W5 = Int(PICIN.Image.Height / (PICIN.Image.Width / CW))
                                            PIC(PICD).Left = W1
                                            PIC(PICD).Top = W2 + Int((W4 - W5) / 2)
                                            PIC(PICD).Width = W3
                                            PIC(PICD).Height = W5
                                        Else
                                            W5 = W4
                                            CW = Int(PICIN.Image.Width / (PICIN.Image.Height / W5))
                                            PIC(PICD).Top = W2
                                            PIC(PICD).Left = W1 + Int((W3 - CW) / 2)
                                            PIC(PICD).Width = CW
                                            PIC(PICD).Height = W4
                                        End If

                                        ' The drawn bitmap is slot-sized, W3×W4, and StretchImage
                                        ' squeezes it into the control size worked out above. The
                                        ' previous bitmap is disposed unless it is the shared
                                        ' placeholder from PIC(401), which other slots still show.
                                        OLDIMG = PIC(PICD).Image
                                        PIC(PICD).Image = New Bitmap(W3, W4)
                                        If Not OLDIMG Is Nothing AndAlso Not OLDIMG Is PIC(401).Image Then
                                            OLDIMG.Dispose()
                                        End If

                                        G1 = System.Drawing.Graphics.FromImage(Me.PIC(PICD).Image)

                                        D1 = New Rectangle(0, 0, W3, W4)

                                        D2 = New Rectangle(0, 0, Me.PICIN.Image.Width, Me.PICIN.Image.Height)

                                        ' Draws the whole source image stretched over the whole
                                        ' bitmap.
                                        G1.DrawImage(Me.PICIN.Image, D1, D2, GraphicsUnit.Pixel)

                                        G1.Dispose()
                                        FS1.Close()
                                        FS1.Dispose()

                                        Me.PIC(PICD).Visible = True

                                        Me.PIC(PICD).BringToFront()

                                    Else


                                        ' Rows belonging to another group get the placeholder at
                                        ' the layout position.
                                        Me.PIC(PICD).Top = WDBPDT(窓NO, N, 4) + iY
                                        Me.PIC(PICD).Left = WDBPDT(窓NO, N, 3) + iX
                                        Me.PIC(PICD).Width = WDBPDT(窓NO, N, 5)
                                        Me.PIC(PICD).Height = WDBPDT(窓NO, N, 6)
                                        Me.PIC(PICD).Image = PIC(401).Image
                                        Me.PIC(PICD).Visible = True
                                        Me.PIC(PICD).BringToFront()

                                    End If


                                Else

                                    ' Slots past the last BUFF row also get the placeholder.
                                    Me.PIC(PICD).Top = WDBPDT(窓NO, N, 4) + iY
                                    Me.PIC(PICD).Left = WDBPDT(窓NO, N, 3) + iX
                                    Me.PIC(PICD).Width = WDBPDT(窓NO, N, 5)
                                    Me.PIC(PICD).Height = WDBPDT(窓NO, N, 6)
                                    Me.PIC(PICD).Image = PIC(401).Image
                                    Me.PIC(PICD).Visible = True
                                    Me.PIC(PICD).BringToFront()

                                End If

                            Next


                            ' Text fields are filled only when the layout defines that kind,
                            ' meaning its counter is above 0: TXNO gets C01, TXNA gets C03 and
                            ' TXSZ gets C06×C07.
                            If TXNOC > 0 And M < IMGCNT Then

                                TXNO(K).Text = BUFF("C01", M).Value
                                TXNO(K).Visible = True
                                TXNO(K).BringToFront()

                                ' Text wider than the box is left-aligned so its start stays
                                ' visible; shorter text is centred.
                                WDF = (Me.TXNO(K).PreferredSize)

                                If WDF.Width > Me.TXNO(K).Width Then
                                    TXNO(K).TextAlign = HorizontalAlignment.Left
                                Else
                                    TXNO(K).TextAlign = HorizontalAlignment.Center
                                End If

                            End If


                            If TXNAC > 0 And M < IMGCNT Then

                                TXNA(K).Text = BUFF("C03", M).Value
                                TXNA(K).Visible = True
                                TXNA(K).BringToFront()

                                WDF = (Me.TXNA(K).PreferredSize)

                                If WDF.Width > Me.TXNA(K).Width Then
                                    TXNA(K).TextAlign = HorizontalAlignment.Left
                                Else
                                    TXNA(K).TextAlign = HorizontalAlignment.Center
                                End If

                            End If


                            If TXSZC > 0 And M < IMGCNT Then

                                ' A C06 of 0 or less leaves the size box empty but visible.
                                If BUFF("C06", M).Value > 0 Then

                                    TXSZ(K).Text = BUFF("C06", M).Value & "×" & BUFF("C07", M).Value
                                    TXSZ(K).Visible = True
                                    TXSZ(K).BringToFront()

                                    WDF = (Me.TXSZ(K).PreferredSize)

                                    If WDF.Width > Me.TXSZ(K).Width Then
                                        TXSZ(K).TextAlign = HorizontalAlignment.Left
                                    Else
                                        TXSZ(K).TextAlign = HorizontalAlignment.Center
                                    End If

                                Else

                                    TXSZ(K).Text = ""
                                    TXSZ(K).Visible = True
                                    TXSZ(K).BringToFront()

                                End If

                            End If

                        End If

                    Else


                        ' With PARAM=0, panels past the last BBTBL row are hidden, and PICA is
                        ' reset to the full frame bounds with colour COL.
                        If PARAM = 0 Then

                            PICB(K).Visible = False
                            PICA(K).Visible = False

                            PICA(K).Top = PICB(K).Top
                            PICA(K).Left = PICB(K).Left
                            PICA(K).Width = PICB(K).Width
                            PICA(K).Height = PICB(K).Height
                            PICA(K).BackColor = COL

                            For N = 0 To WDBIC(窓NO) - 1
                                Me.PIC((K - 1) * WDBIC(窓NO) + N + 1).Visible = False

                            Next

                            TXNO(K).Visible = False
                            Me.TXNA(K).Visible = False
                            Me.TXSZ(K).Visible = False

                        End If

                    End If

                Next

            Next

        Else
            見本表示()

            残PNL非表示2(1)
            残PIC非表示2(PICC)
            残TXNO非表示2(TXNOC)
            残TXNA非表示2(TXNAC)
            残TXSZ非表示2(TXSZC)
        End If

        BLK表示()

        STATUS表示()

        ' The caption shows the window number and DIRN(窓NO).
        Me.Text = "窓" & 窓NO & " [" & DIRN(窓NO) & "]"

        処理中消去()

        Exit Sub

ErrHND:
        ' Closes FS1 if the error struck while an image stream was open.
        If Not FS1 Is Nothing Then FS1.Close()
        MsgBox("[画像表示]ERR ISBの再読み込みを行って下さい。")
        MsgBox(Err.Number & " " & Err.Description)
ErrHNDEXIT:
        Exit Sub

        'テスト

        IDX = PRGDIR & "\NON.JPG"

        JSONF = New FileStream(IDX, FileMode.Open, FileAccess.Read)


        PICIN.Image = System.Drawing.Image.FromStream(JSONF)


        '読み込み終了
        ILST = 1

        Resume Next

    End Sub

    ''' <summary>
    ''' Recolours the panels of the page starting at BBTBL row BADR1 without reloading images. The
    ''' BLKTBL cell turns pink when C08 of the group's first BUFF row is above 0, and PICA takes
    ''' COL2 for pink cells and COL otherwise. Panels past the last BBTBL row keep their colours.
    ''' </summary>
    Public Sub 画像表示INSEL()

        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim M As Integer
        Dim M1 As Integer
        Dim M2 As Integer
        Dim C1 As Integer
        Dim C2 As Integer

        If IMGCNT > 0 Then

            M = BADR1

            For J = 1 To PNLYC

                For I = 1 To PNLXC

                    K = ((J - 1) * PNLXC) + I

                    M1 = M + K - 1

                    If M1 < BBTBL.Rows.Count Then

                        M2 = BBTBL("T02", M1).Value

                        If BUFF("C08", M2).Value > 0 Then
                            BLKTBL(I - 1, J - 1).Style.BackColor = Color.Pink
                        Else
                            BLKTBL(I - 1, J - 1).Style.BackColor = Color.White
                        End If

                        ' Recovers the grid row and column from K: with PNLXC=4, K=7 gives
                        ' C2=Int(6/4)=1 and C1=7-4-1=2, the same cell as (I-1, J-1).
                        C2 = Int((K - 1) / PNLXC)
                        C1 = (K - C2 * PNLXC) - 1

                        If BLKTBL(C1, C2).Style.BackColor = Color.White Then
                            PICA(K).BackColor = COL
                        Else
                            PICA(K).BackColor = COL2
                        End If

                    End If

                Next

            Next

        End If

    End Sub


    ''' <summary>
    ''' Reshapes each filled panel's inner box PICA so neighbouring panels with the same positive
    ''' BLKTBL value join into one block. By default PICA sits 2 pixels inside PICB, and each side
    ''' facing a same-valued neighbour is pushed 2 pixels out to the frame edge. It then colours
    ''' PICA as 画像表示INSEL does. Relies on BLKTBL as filled by 画像表示 for the page starting at BADR1.
    ''' </summary>
    Public Sub BLK表示()

        Dim ALD As Integer
        Dim I As Integer

        Dim J As Integer
        Dim K As Integer
        Dim M As Integer
        Dim M1 As Integer
        Dim M2 As Integer
        Dim C1 As Integer
        Dim C2 As Integer

        Dim N As Integer
        Dim LD As Integer
        Dim BK As Integer

        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer
        Dim W4 As Integer


        If IMGCNT > 0 Then

            BK = 0

            ' LD holds the previous panel's value; 99999 makes the first panel count as a change.
            LD = 99999

            M = BADR1

            For J = 1 To PNLYC

                For I = 1 To PNLXC

                    K = ((J - 1) * PNLXC) + I

                    M1 = M + K - 1

                    If M1 < BBTBL.Rows.Count Then

                        M2 = BBTBL("T02", M1).Value

                        ALD = BLKTBL(I - 1, J - 1).Value

                        ' BK clears whenever a new value starts in reading order. It is set once a
                        ' panel of the run has the same value directly below, and while set the
                        ' row-wrap joins at the first and last columns are skipped.
                        If LD <> ALD Then
                            BK = 0
                        End If


                        ' Default inner box: a frame at left 0 and width 120 gives W1=2 and
                        ' W3=116. With same-valued neighbours on both sides it becomes W1=0 and
                        ' W3=120, filling the frame width.
                        W1 = Me.PICB(K).Left + 2
                        W2 = Me.PICB(K).Top + 2
                        W3 = Me.PICB(K).Width - 4
                        W4 = Me.PICB(K).Height - 4


                        ' Values of 0 or less never join.
                        If ALD > 0 Then


                            If I > 1 Then
                                If BLKTBL(I - 2, J - 1).Value = ALD Then
                                    W1 = Me.PICB(K).Left
                                    W3 = W3 + 2
                                End If
                            End If

                            If J > 1 Then
                                If BLKTBL(I - 1, J - 2).Value = ALD Then
                                    W2 = Me.PICB(K).Top
                                    W4 = W4 + 2
                                End If
                            End If

                            ' At the first column the left neighbour is the last panel of the
                            ' previous grid row, so the previous BBTBL row's T01 is compared
                            ' instead of a BLKTBL cell.
                            If I = 1 And M1 > 0 Then
                                If Val(BBTBL("T01", M1 - 1).Value) = ALD And BK = 0 Then
                                    W1 = Me.PICB(K).Left
                                    W3 = W3 + 2
                                End If
                            End If

                            If I < PNLXC Then
                                If BLKTBL(I, J - 1).Value = ALD Then
                                    W3 = W3 + 2
                                End If
                            End If

                            If J < PNLYC Then
                                If BLKTBL(I - 1, J).Value = ALD Then
                                    W4 = W4 + 2
                                    BK = 1
                                End If
                            End If

                            ' At the last column the right neighbour is the first panel of the
                            ' next grid row, read from the next BBTBL row's T01.
                            If I = PNLXC And M1 < BBTBL.Rows.Count - 1 Then
                                If Val(BBTBL("T01", M1 + 1).Value) = ALD And BK = 0 Then
                                    W3 = W3 + 2
                                End If
                            End If

                        End If

                        Me.PICA(K).Left = W1
                        Me.PICA(K).Top = W2
                        Me.PICA(K).Width = W3
                        Me.PICA(K).Height = W4

                        LD = ALD

                        ' Same row and column recovery and colour choice as in 画像表示INSEL.
                        C2 = Int((K - 1) / PNLXC)
                        C1 = (K - C2 * PNLXC) - 1

                        If BLKTBL(C1, C2).Style.BackColor = Color.White Then
                            PICA(K).BackColor = COL
                        Else
                            PICA(K).BackColor = COL2
                        End If

                    End If

                Next

            Next

        End If

    End Sub


    '***************************************
    '　カタログ存在チェック
    '***************************************
    Private Function CatalogCHK(ByVal WFN As String) As Integer

        ' Returns 1 when ISBF is 1 and Dir finds a normal file named exactly WFN in the ISVCatalog
        ' folder under PDIR(窓NO); otherwise returns 0. The equality test also rejects a different
        ' name that Dir returns when WFN holds wildcards.
        Dim FNC As String
        Dim RET As Integer

        RET = 0

        If ISBF = 1 Then '_____________________________________________JSONファイル
            FNC = Dir(PDIR(窓NO) & "\" & "ISVCatalog\" & WFN, FileAttribute.Normal)

            If FNC = WFN Then
                RET = 1
            End If
        Else
            RET = 0
        End If


        CatalogCHK = RET

    End Function

    ''' <summary>
    ''' Shows sample panel 0 at the grid origin with the placeholder image and dummy texts, laid out
    ''' from the same WDBPDT rows as 画面配置3. It resets PICC, TXNOC, TXNAC and TXSZC to 0 and recounts
    ''' them. Afterwards they hold how many controls of each kind the layout defines, which 画像表示
    ''' tests before filling text fields.
    ''' </summary>
    Public Sub 見本表示()

        Dim IX As Integer
        Dim iY As Integer

        Dim I As Integer

        Dim A0 As Integer
        Dim A1 As Integer
        Dim A2 As Integer
        Dim A3 As Integer
        Dim A4 As Integer
        Dim A5 As Integer
        Dim A6 As Integer

        Me.PICB(0).Left = 0
        Me.PICB(0).Top = 0
        Me.PICB(0).Width = PNLW
        Me.PICB(0).Height = PNLH
        Me.PICB(0).Visible = True

        Me.PICA(0).Left = 2
        Me.PICA(0).Top = 2
        Me.PICA(0).Width = PNLW - 4
        Me.PICA(0).Height = PNLH - 4
        Me.PICA(0).Visible = True

        PICC = 0
        TXNOC = 0
        TXNAC = 0
        TXSZC = 0

        ' IX and iY are never assigned here, so they stay 0 and every element is placed relative
        ' to the origin.
        For I = 1 To WDBPC(窓NO) - 1
            A0 = 0
            A1 = 0

            A2 = WDBPDT(窓NO, I, 2)
            A3 = WDBPDT(窓NO, I, 3)
            A4 = WDBPDT(窓NO, I, 4)
            A5 = WDBPDT(窓NO, I, 5)
            A6 = WDBPDT(窓NO, I, 6)

            Select Case A2
                Case Is = 1 'PIC
                    PIC(PICC).Left = A3 + iX
                    PIC(PICC).Top = A4 + iY
                    PIC(PICC).Width = A5
                    PIC(PICC).Height = A6
                    PIC(PICC).SizeMode = PictureBoxSizeMode.StretchImage
                    PIC(PICC).Image = PIC(401).Image
                    PIC(PICC).Visible = True
                    PICC = PICC + 1
                Case Is = 2 'TXNO
                    TXNO(TXNOC).Left = A3 + iX
                    TXNO(TXNOC).Top = A4 + iY
                    TXNO(TXNOC).Width = A5
                    TXNO(TXNOC).Height = A6
                    TXNO(TXNOC).Visible = True
                    TXNO(TXNOC).Text = "0000000"
                    TXNOC = TXNOC + 1
                Case Is = 3 'TXNA
                    TXNA(TXNAC).Left = A3 + iX
                    TXNA(TXNAC).Top = A4 + iY
                    TXNA(TXNAC).Width = A5
                    TXNA(TXNAC).Height = A6
                    TXNA(TXNAC).Visible = True
                    TXNA(TXNAC).Text = "FileName"
                    TXNAC = TXNAC + 1
                Case Is = 4 'TXSZ
                    TXSZ(TXSZC).Left = A3 + iX
                    TXSZ(TXSZC).Top = A4 + iY
                    TXSZ(TXSZC).Width = A5
                    TXSZ(TXSZC).Height = A6
                    TXSZ(TXSZC).Visible = True
                    TXSZ(TXSZC).Text = "0000×0000"
                    TXSZC = TXSZC + 1
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Hides the sample panel's frame, inner box and text boxes, plus PIC(0) to PIC(WDBIC(窓NO)-1).
    ''' </summary>
    Public Sub 見本非表示()

        Dim I As Integer

        Me.PICB(0).Visible = False
        Me.PICA(0).Visible = False
        Me.TXNO(0).Visible = False
        Me.TXNA(0).Visible = False
        Me.TXSZ(0).Visible = False

        For I = 0 To WDBIC(窓NO) - 1
            Me.PIC(I).Visible = False
        Next

    End Sub


End Class
