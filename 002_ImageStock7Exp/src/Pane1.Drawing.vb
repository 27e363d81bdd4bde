' Lays out a grid of panels on the window and fills each panel with thumbnail pictures and caption
' boxes taken from the rows of BUFF, placing every item from the per-window layout table WDBPDT.
' BBTBLSET first splits BUFF into blocks in BBTBL, and 画像表示 reads BBTBL, so BBTBLSET must run
' first. 画像表示 starts at the block that holds BUFFSEL, loads one block per panel, and writes each
' block's key into BLKTBL. BLK表示 and 画像表示INSEL then read BLKTBL, IMGCNT and BADR1 back to join the
' frames of touching same-key blocks and to recolour marked blocks. When BUFF is empty, 見本表示 draws
' a single sample panel at index 0 instead, and it resets the shared counters PICC, TXNOC, TXNAC
' and TXSZC.
Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places the layout items for the panel at 1-based column X and row Y. Each item is offset by
    ''' the panel's pixel origin, so with PNLW = 120 and X = 3 the offset W is 240. The four
    ''' counters are not reset here, so successive calls use the next free control of each kind.
    ''' </summary>
    Public Sub 画面配置3(ByVal X As Integer, ByVal Y As Integer)
        Dim I As Integer
        Dim W As Integer
        Dim H As Integer

        W = (X - 1) * PNLW
        H = (Y - 1) * PNLH

        ' Layout entries run from 1 to WDBPC-1. Column 2 gives the item kind (1 picture, 2 number,
        ' 3 name, 4 size), and columns 3 to 6 give left, top, width and height relative to the
        ' panel.
        For I = 1 To WDBPC(窓NO) - 1
            Select Case WDBPDT(窓NO, I, 2)

                Case 1 'PIC
                    PIC(PICC).Left = WDBPDT(窓NO, I, 3) + W
                    PIC(PICC).Top = WDBPDT(窓NO, I, 4) + H
                    PIC(PICC).Width = WDBPDT(窓NO, I, 5)
                    PIC(PICC).Height = WDBPDT(窓NO, I, 6)
                    PIC(PICC).SizeMode = PictureBoxSizeMode.StretchImage

                    ' With DBGF at 0 each picture starts on the shared placeholder image PIC(401).
                    ' With DBGF at 1 the text boxes show their own control names instead, which
                    ' lets the layout be checked by eye.
                    If DBGF = 0 Then
                        PIC(PICC).Image = PIC(401).Image
                    End If
                    PICC = PICC + 1

                Case 2 'TXNO
                    TXNO(TXNOC).Left = WDBPDT(窓NO, I, 3) + W
                    TXNO(TXNOC).Top = WDBPDT(窓NO, I, 4) + H
                    TXNO(TXNOC).Width = WDBPDT(窓NO, I, 5)
                    TXNO(TXNOC).Height = WDBPDT(窓NO, I, 6)
                    ' Text boxes start hidden and blank; 画像表示 shows them only for panels that have
                    ' data.
                    TXNO(TXNOC).Visible = False
                    TXNO(TXNOC).Text = ""
                    If DBGF = 1 Then TXNO(TXNOC).Text = TXNO(TXNOC).Name
                    TXNOC = TXNOC + 1

                Case 3 'TXNA
                    TXNA(TXNAC).Left = WDBPDT(窓NO, I, 3) + W
                    TXNA(TXNAC).Top = WDBPDT(窓NO, I, 4) + H
                    TXNA(TXNAC).Width = WDBPDT(窓NO, I, 5)
                    TXNA(TXNAC).Height = WDBPDT(窓NO, I, 6)
                    TXNA(TXNAC).Visible = False
                    TXNA(TXNAC).Text = ""
                    If DBGF = 1 Then TXNA(TXNAC).Text = TXNA(TXNAC).Name
                    TXNAC = TXNAC + 1

                Case 4 'TXSZ
                    TXSZ(TXSZC).Left = WDBPDT(窓NO, I, 3) + W
                    TXSZ(TXSZC).Top = WDBPDT(窓NO, I, 4) + H
                    TXSZ(TXSZC).Width = WDBPDT(窓NO, I, 5)
                    TXSZ(TXSZC).Height = WDBPDT(窓NO, I, 6)
                    TXSZ(TXSZC).Visible = False
                    TXSZ(TXSZC).Text = ""
                    If DBGF = 1 Then TXSZ(TXSZC).Text = TXSZ(TXSZC).Name
                    TXSZC = TXSZC + 1

                Case Else
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds BBTBL as a list of blocks over BUFF. A block is a run of consecutive BUFF rows with
    ''' the same C02 key, capped at WDBIC(窓NO) rows. Per block, T00 is C00 of its first row, T01 the
    ''' key, T02 the index of its first BUFF row and T03 the row count.
    ''' </summary>
    Public Sub BBTBLSET()
        Dim I As Integer
        Dim CNT As Integer
        Dim WA As Integer
        Dim WB As Integer
        Dim WC As Integer
        Dim WD As Integer
        Dim L As Integer
        Dim WR As DataGridViewRow

        ' Removing row 0 once per original row empties the table, because each removal shifts the
        ' remaining rows up.
        CNT = BBTBL.RowCount
        If CNT > 0 Then
            For L = 1 To CNT
                WR = BBTBL.Rows(0)
                BBTBL.Rows.Remove(WR)
            Next L
        End If

        CNT = 0
        ' The sentinel key makes the first BUFF row open a block, unless a C02 value equals
        ' 99999999.
        WA = 99999999
        WC = 1
        WD = 0

        For I = 0 To BUFF.Rows.Count - 1
            WB = BUFF("C02", I).Value
            ' A new block starts when the key changes or the current block is full. For example,
            ' with WDBIC = 3 and keys 5,5,5,5,7 the blocks are rows 0–2 (count 3), row 3 (count 1)
            ' and row 4 (count 1).
            If (WB <> WA) Or (WC >= WDBIC(窓NO)) Then
                ' Writes the finished count of the previous block before the new row is added. WD
                ' is 0 only for the first block, so nothing is written then.
                If WD > 0 Then BBTBL("T03", CNT - 1).Value = WD
                BBTBL.Rows.Add()
                BBTBL.Rows(CNT).HeaderCell.Value = CNT.ToString
                BBTBL("T00", CNT).Value = BUFF("C00", I).Value
                BBTBL("T01", CNT).Value = BUFF("C02", I).Value
                ' T02 grows with each block. 画像表示 relies on this order when it searches for the
                ' block that holds BUFFSEL.
                BBTBL("T02", CNT).Value = I
                CNT = CNT + 1
                WA = WB
                WC = 0
                WD = 1
            Else
                WD = WD + 1
                If I = BUFF.Rows.Count - 1 Then BBTBL("T03", CNT - 1).Value = WD
            End If
            WC = WC + 1
        Next I
        ' The final block has no following key change, so its count is written after the loop.
        If CNT > 0 Then BBTBL("T03", CNT - 1).Value = WD
    End Sub

    ''' <summary>
    ''' Fills the panel grid from BBTBL, one block per panel, starting at the block that contains
    ''' BUFFSEL. With PARAM 0 it loads the image files, sets frame colours and captions, and hides
    ''' panels that have no block. With any other PARAM it only rewrites the BLKTBL keys and
    ''' colours, resets the frame rectangles, and updates BADR2 and CADR2.
    ''' </summary>
    Public Sub 画像表示(ByVal PARAM As Integer)
        Dim IA As Integer
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        Dim N As Integer
        Dim O As Integer
        Dim WF As Integer
        Dim P As Integer
        Dim Q As Integer
        Dim R As Integer
        Dim S As Integer
        Dim T As Integer
        Dim U As Integer
        Dim V As Integer
        Dim W As Integer
        Dim H1 As Integer
        Dim H2 As Integer
        Dim V1 As Integer
        Dim V2 As Integer
        Dim V3 As Integer
        Dim V4 As Integer
        Dim V5 As Integer
        Dim V6 As Double
        Dim FN As String
        Dim XY As String
        Dim g1 As System.Drawing.Graphics
        Dim OLDIMG As System.Drawing.Image
        Dim sx As Integer
        Dim sy As Integer
        Dim sw As Integer
        Dim sh As Integer
        Dim src As System.Drawing.Rectangle
        Dim dst As System.Drawing.Rectangle
        Dim FS As System.IO.FileStream

        If DBGF > 0 Then
            MsgBox("[[[[[[[[[[************ 画像表示 **********]]]]]]]]]]]")
        End If
        ' Any runtime error below jumps to Err01, which closes an open file stream and reports the
        ' error.
        On Error GoTo Err01

        ' Nothing is drawn while TABP is below 2.
        If TABP < 2 Then
            Exit Sub
        End If

        処理中表示()

        BLKTBL_ALLCLR()

        ' IMGCNT is kept for 画像表示INSEL and BLK表示, which skip all work when it is 0.
        IMGCNT = BUFF.Rows.Count

        If IMGCNT > 0 Then
            見本非表示()

            H2 = 0
            H1 = 0
            W = 0
            WF = 0
            L = 0
            K = 0
            ' Because T02 grows with each block, the last block whose first row is at or before
            ' BUFFSEL is the block that contains it. If no block matches, K stays 0 and BADR1
            ' keeps its previous value.
            For P = 0 To BBTBL.Rows.Count - 1
                If BBTBL("T02", P).Value <= BUFFSEL Then
                    K = P
                    BADR1 = P
                    ADR1 = BUFFSEL
                End If
            Next

            BBTBLBAK = BADR1
            BBTBLADR = K

            STATUS表示()

            ' Panels are numbered row-major from 1: P = (M-1)*PNLXC + L. With PNLXC = 4, row 2
            ' column 3 gives P = 7. Index 0 of each control array is left for the sample panel.
            For M = 1 To PNLYC  '縦ループ
                For L = 1 To PNLXC  '横ループ
                    ' Lets the form repaint and handle input while the files load.
                    Application.DoEvents()

                    W = (L - 1) * PNLW
                    H1 = (M - 1) * PNLH

                    P = (M - 1) * PNLXC + L
                    PICB(P).Visible = True

                    ' The backing PICA sits 2 pixels inside the frame PICB on every side. BLK表示
                    ' later widens it to join touching panels.
                    PICA(P).Left = PICB(P).Left + 2
                    PICA(P).Top = PICB(P).Top + 2
                    PICA(P).Width = PICB(P).Width - 4
                    PICA(P).Height = PICB(P).Height - 4
                    PICA(P).Visible = True
                    PICA(P).BringToFront()

                    ' Panel P shows block BBTBLADR + P - 1, so the page begins at the block that
                    ' holds the selection.
                    Q = BBTBLADR + P - 1
                    If Q < BBTBL.Rows.Count Then
                        J = BBTBL("T02", Q).Value
                        U = BUFF("C02", J).Value
                        BLKTBL(L - 1, M - 1).Value = U
                        ' A C08 value above 0 on the block's first row marks the panel pink.
                        ' 画像表示INSEL and BLK表示 read that cell colour back to choose the backing
                        ' colour.
                        If BUFF("C08", J).Value > 0 Then
                            BLKTBL(L - 1, M - 1).Style.BackColor = Color.Pink
                        Else
                            BLKTBL(L - 1, M - 1).Style.BackColor = Color.White
                        End If

                        ' BADR2 and CADR2 are left at the block index and panel number of the last
                        ' panel that was filled.
                        BADR2 = Q
                        CADR2 = P
                        If PARAM = 0 Then
                            ' Each block row gets one picture slot. The slot's control is
                            ' PIC((P-1)*WDBIC + K), so with WDBIC = 3, panel 2 and slot 1 use
                            ' PIC(4). Layout entry K supplies the slot's position.
                            For K = 1 To WDBIC(窓NO)
                                V = 0
                                I = J + K - 1
                                WF = (P - 1) * WDBIC(窓NO) + K
                                If I < IMGCNT Then
                                    ' A block can have fewer rows than WDBIC. A following row with
                                    ' another key belongs to the next block, so its slot gets the
                                    ' placeholder image instead.
                                    If BUFF("C02", I).Value = U Then
                                        ADR2 = I
                                        S = FileCHK(BUFF("C03", I).Value)
                                        ' The frame colour comes from C16 modulo 4. A FileCHK
                                        ' result above 4 selects the dark shade and any other
                                        ' result the bright one.
                                        If S > 4 Then
                                            ' Int-based remainder; for example, C16 = 6 gives 6 -
                                            ' Int(1.5)*4 = 2, which selects blue.
                                            T = BUFF("C16", I).Value - Int(BUFF("C16", I).Value / 4) * 4
                                            Select Case T
                                                Case 1
                                                    PICB(P).BackColor = Color.DarkRed
                                                Case 2
                                                    PICB(P).BackColor = Color.DarkBlue
                                                Case 3
                                                    PICB(P).BackColor = Color.DarkGreen
                                                Case Else
                                                    PICB(P).BackColor = Color.DarkGray
                                            End Select
                                        Else
                                            T = BUFF("C16", I).Value - Int(BUFF("C16", I).Value / 4) * 4
                                            Select Case T
                                                Case 1
                                                    PICB(P).BackColor = Color.Red
                                                Case 2
                                                    PICB(P).BackColor = Color.Blue
                                                Case 3
                                                    PICB(P).BackColor = Color.LightGreen
                                                Case Else
                                                    PICB(P).BackColor = Color.Black
                                            End Select
                                        End If

                                        ' A C12 value that starts with "\" is relative and is
                                        ' prefixed with the ListBox4 entry at index C17. Any other
                                        ' value is used as the full path.
                                        If Strings.Left(BUFF("C12", I).Value, 1) = "\" Then
                                            FN = ListBox4.Items(BUFF("C17", I).Value) & BUFF("C12", I).Value
                                        Else
                                            FN = BUFF("C12", I).Value
                                        End If
                                        FS = New System.IO.FileStream(FN, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                        PICIN.Image = System.Drawing.Image.FromStream(FS)
                                        PIC(WF).SizeMode = PictureBoxSizeMode.StretchImage
                                        sx = WDBPDT(窓NO, K, 3) + W
                                        sy = WDBPDT(窓NO, K, 4) + H1
                                        sw = WDBPDT(窓NO, K, 5)
                                        sh = WDBPDT(窓NO, K, 6)
                                        ' The scale V6 divides the BUFF size in columns 6 and 7 by
                                        ' the slot's longer side. V1 and V2 are how far the scaled
                                        ' width and height exceed the slot.
                                        If WDBPDT(窓NO, K, 5) > WDBPDT(窓NO, K, 6) Then
                                            V6 = BUFF(6, I).Value / WDBPDT(窓NO, K, 5)
                                            V1 = BUFF(6, I).Value / V6 - WDBPDT(窓NO, K, 5)
                                            V2 = BUFF(7, I).Value / V6 - WDBPDT(窓NO, K, 6)
                                        Else
                                            V6 = BUFF(7, I).Value / WDBPDT(窓NO, K, 6)
                                            V1 = BUFF(6, I).Value / V6 - WDBPDT(窓NO, K, 5)
                                            V2 = BUFF(7, I).Value / V6 - WDBPDT(窓NO, K, 6)
                                        End If
                                        ' The side that overflows more is fitted and the other
                                        ' side is centred. For example, with a 100×80 slot and a
                                        ' 400×200 size, V6 = 4, V1 = 0 and V2 = -30, so the width
                                        ' is fitted. V4 comes from PICIN's own height-to-width
                                        ' ratio, and the picture is moved down by half of (sh -
                                        ' V4).
                                        If V1 > V2 Then
                                            V3 = sw
                                            V4 = Int((PICIN.Height) / (PICIN.Width / V3))
                                            PIC(WF).Left = sx
                                            PIC(WF).Top = sy + Int((sh - V4) / 2)
                                            PIC(WF).Width = sw
                                            PIC(WF).Height = V4
                                        Else
                                            V4 = sh
                                            V3 = Int((PICIN.Width) / (PICIN.Height / V4))
                                            PIC(WF).Top = sy
                                            PIC(WF).Left = sx + Int((sw - V3) / 2)
                                            PIC(WF).Width = V3
                                            PIC(WF).Height = sh
                                        End If

                                        ' The previous bitmap is disposed unless it is the shared
                                        ' placeholder. Disposing that image would break every
                                        ' other slot that still shows it.
                                        OLDIMG = PIC(WF).Image
                                        PIC(WF).Image = New System.Drawing.Bitmap(sw, sh)
                                        If Not OLDIMG Is Nothing AndAlso Not OLDIMG Is PIC(401).Image Then
                                            OLDIMG.Dispose()
                                        End If
                                        g1 = System.Drawing.Graphics.FromImage(PIC(WF).Image)
                                        src = New System.Drawing.Rectangle(0, 0, sw, sh)
                                        ' DrawImage takes the destination rectangle first. So here
                                        ' the whole loaded image is drawn stretched into the sw×sh
                                        ' bitmap, and the shrunken PictureBox stretches that
                                        ' bitmap again.
                                        dst = New System.Drawing.Rectangle(0, 0, PICIN.Image.Width, PICIN.Image.Height)
                                        g1.DrawImage(PICIN.Image, src, dst, System.Drawing.GraphicsUnit.Pixel)
                                        g1.Dispose()

                                        ' The stream stays open until drawing is done, because an
                                        ' image made by Image.FromStream reads from its stream.
                                        FS.Close()
                                        FS.Dispose()

                                        PIC(WF).Visible = True
                                        PIC(WF).BringToFront()

                                    Else
                                        ' The row belongs to another block, so the slot shows the
                                        ' placeholder at the full layout size.
                                        PIC(WF).Top = WDBPDT(窓NO, K, 4) + H1
                                        PIC(WF).Left = WDBPDT(窓NO, K, 3) + W
                                        PIC(WF).Width = WDBPDT(窓NO, K, 5)
                                        PIC(WF).Height = WDBPDT(窓NO, K, 6)
                                        PIC(WF).Image = PIC(401).Image
                                        PIC(WF).Visible = True
                                        PIC(WF).BringToFront()
                                    End If
                                Else
                                    ' The slot lies past the end of BUFF and gets the same
                                    ' placeholder treatment.
                                    PIC(WF).Top = WDBPDT(窓NO, K, 4) + H1
                                    PIC(WF).Left = WDBPDT(窓NO, K, 3) + W
                                    PIC(WF).Width = WDBPDT(窓NO, K, 5)
                                    PIC(WF).Height = WDBPDT(窓NO, K, 6)
                                    PIC(WF).Image = PIC(401).Image
                                    PIC(WF).Visible = True
                                    PIC(WF).BringToFront()
                                End If
                            Next K

                            ' A caption is shown only when the layout defines that kind of box. It
                            ' uses the block's first BUFF row.
                            If (TXNOC > 0) And (J < IMGCNT) Then
                                TXNO(P).Text = BUFF("C01", J).Value
                                TXNO(P).Visible = True
                                TXNO(P).BringToFront()

                                ' Text that is wider than its box is left-aligned so its start
                                ' stays visible; shorter text is centred.
                                If TXNO(P).PreferredSize.Width > TXNO(P).Width Then
                                    TXNO(P).TextAlign = HorizontalAlignment.Left
                                Else
                                    TXNO(P).TextAlign = HorizontalAlignment.Center
                                End If

                            End If

                            If (TXNAC > 0) And (J < IMGCNT) Then
                                TXNA(P).Text = BUFF("C03", J).Value
                                TXNA(P).Visible = True
                                TXNA(P).BringToFront()

                                If TXNA(P).PreferredSize.Width > TXNA(P).Width Then
                                    TXNA(P).TextAlign = HorizontalAlignment.Left
                                Else
                                    TXNA(P).TextAlign = HorizontalAlignment.Center
                                End If
                            End If

                            If (TXSZC > 0) And (J < IMGCNT) Then
                                ' The size caption reads "width×height" from C06 and C07. It stays
                                ' blank while C06 is 0 or below.
                                If BUFF("C06", J).Value > 0 Then
                                    TXSZ(P).Text = BUFF("C06", J).Value & "×" & BUFF("C07", J).Value
                                    TXSZ(P).Visible = True
                                    TXSZ(P).BringToFront()

                                    If TXSZ(P).PreferredSize.Width > TXSZ(P).Width Then
                                        TXSZ(P).TextAlign = HorizontalAlignment.Left
                                    Else
                                        TXSZ(P).TextAlign = HorizontalAlignment.Center
                                    End If
                                Else
                                    TXSZ(P).Text = ""
                                    TXSZ(P).Visible = True
                                    TXSZ(P).BringToFront()
                                End If
                            End If
                        End If
                    Else
                        ' Panels past the last block are hidden with all their picture slots and
                        ' captions. The backing is reset to COL for later reuse.
                        If PARAM = 0 Then
                            PICB(P).Visible = False
                            PICA(P).Visible = False
                            PICA(P).BackColor = COL                   '青
                            For V = 0 To WDBIC(窓NO) - 1
                                PIC((P - 1) * WDBIC(窓NO) + V + 1).Visible = False
                            Next

                            TXNO(P).Visible = False
                            TXNA(P).Visible = False
                            TXSZ(P).Visible = False
                        End If
                    End If
                Next L
            Next M

        Else 'IMGCNT = 0

            見本表示()

            残PNL非表示2(1)
            残PIC非表示2(PICC)
            残TXNO非表示2(TXNOC)
            残TXNA非表示2(TXNAC)
            残TXSZ非表示2(TXSZC)

        End If

        ' Runs after BLKTBL has been filled, because BLK表示 joins panels by comparing the keys
        ' stored there.
        BLK表示()

        STATUS表示()

        ' The caption shows the window number and DIRN for this window.
        Me.Text = "窓" & 窓NO & " [" & DIRN(窓NO) & "]"

        処理中消去()

        Exit Sub
' Closes any open stream, then reports the error number and description and leaves.
Err01:
        If Not FS Is Nothing Then FS.Close()
        MsgBox("[画像表示]ERR ISBの再読み込みを行って下さい。")
        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub

        FN = PRGDIR & "\NON.JPG"
        FS = New System.IO.FileStream(FN, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        PICIN.Image = System.Drawing.Image.FromStream(FS)

        R = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' Recolours the grid without reloading images. It sets each BLKTBL cell pink or white from C08
    ''' of the block's first row, then gives the panel's backing COL for white cells and COL2 for
    ''' the others. It starts from BADR1, as 画像表示 left it.
    ''' </summary>
    Public Sub 画像表示INSEL()
        Dim N As Integer
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        Dim P As Integer
        Dim X As Integer
        Dim Y As Integer

        If IMGCNT > 0 Then
            K = BADR1
            For M = 1 To PNLYC  '縦ループ
                For L = 1 To PNLXC  '横ループ
                    P = (M - 1) * PNLXC + L

                    X = K + P - 1
                    If X < BBTBL.Rows.Count Then
                        J = BBTBL("T02", X).Value

                        If BUFF("C08", J).Value > 0 Then
                            BLKTBL(L - 1, M - 1).Style.BackColor = Color.Pink
                        Else
                            BLKTBL(L - 1, M - 1).Style.BackColor = Color.White
                        End If

                        ' Y and X are rebuilt from P; they equal M-1 and L-1.
                        Y = Int((P - 1) / PNLXC)
                        X = P - Y * PNLXC - 1
                        If BLKTBL(X, Y).Style.BackColor = Color.White Then
                            PICA(P).BackColor = COL                   '青
                        Else
                            PICA(P).BackColor = COL2                   '水色
                        End If


                    End If
                Next L
            Next M
        End If
    End Sub

    ''' <summary>
    ''' Joins the backings of touching panels whose blocks share a nonzero key. Each joined side of
    ''' PICA grows by 2 pixels out to the PICB edge, closing the inset gap. For example, a frame at
    ''' Left 100, Width 120 gives a backing of 102/116, which becomes 100/118 with a matching left
    ''' neighbour and 100/120 if the right neighbour also matches.
    ''' </summary>
    Public Sub BLK表示()
        Dim N As Integer
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim BYCD As Integer
        Dim SBCD As Integer
        Dim L As Integer
        Dim M As Integer
        Dim P As Integer
        Dim Q As Integer
        Dim X As Integer
        Dim Y As Integer

        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer
        Dim W4 As Integer
        Dim F5 As Integer

        If IMGCNT > 0 Then
            ' F5 records that the previous panel in the same key run already joined downward. SBCD
            ' holds the previous panel's key, and a key change clears F5.
            F5 = 0
            SBCD = 99999
            K = BADR1
            For M = 1 To PNLYC  '縦ループ
                For L = 1 To PNLXC  '横ループ
                    P = (M - 1) * PNLXC + L

                    Q = K + P - 1
                    If Q < BBTBL.Rows.Count Then
                        J = BBTBL("T02", Q).Value

                        BYCD = BLKTBL(L - 1, M - 1).Value
                        If SBCD <> BYCD Then F5 = 0

                        ' Starts from the default 2-pixel inset used in 画像表示.
                        W1 = PICB(P).Left + 2
                        W2 = PICB(P).Top + 2
                        W3 = PICB(P).Width - 4
                        W4 = PICB(P).Height - 4

                        ' A key of 0 or less is never joined.
                        If BYCD > 0 Then

                            '●横連結  x--
                            ' xoo Left-2
                            ' xxo
                            ' xxo
                            ' ooo
                            If (L > 1) Then
                                ' The panel to the left has the same key, so the backing extends 2
                                ' pixels left.
                                If BLKTBL(L - 2, M - 1).Value = BYCD Then
                                    W1 = PICB(P).Left
                                    W3 = W3 + 2
                                End If
                            End If

                            '●縦連結
                            ' xxx Top-2
                            ' xxx
                            ' oxx
                            If M > 1 Then
                                ' The panel above has the same key, so the backing extends 2
                                ' pixels up.
                                If BLKTBL(L - 1, M - 2).Value = BYCD Then
                                    W2 = PICB(P).Top
                                    W4 = W4 + 2
                                End If
                            End If

                            '●左上
                            ' xxo Left+2
                            ' xxo Top-2
                            ' ooo
                            If (L = 1) And (Q > 0) Then
                                ' In the first column, the block before this one ended the
                                ' previous grid row. Its key is compared through BBTBL because
                                ' BLKTBL has no left neighbour here. The join is skipped once F5
                                ' shows a downward join in the run.
                                If (Val(BBTBL("T01", Q - 1).Value) = BYCD) And (F5 = 0) Then
                                    W1 = PICB(P).Left
                                    W3 = W3 + 2
                                End If
                            End If

                            '●右
                            ' ooo
                            ' xxx  Width+2
                            ' xxx
                            If L < PNLXC Then
                                ' The panel to the right has the same key, so the width grows by
                                ' 2.
                                If BLKTBL(L, M - 1).Value = BYCD Then
                                    W3 = W3 + 2
                                End If
                            End If

                            '●下
                            ' ooo
                            ' xxo
                            ' xxo  Height+2
                            If M < PNLYC Then
                                ' The panel below has the same key, so the height grows by 2. F5
                                ' is set, which stops the wrap-around joins for the rest of this
                                ' key run.
                                If BLKTBL(L - 1, M).Value = BYCD Then
                                    W4 = W4 + 2
                                    F5 = 1
                                End If
                            End If

                            ' In the last column, the next block starts the next grid row. If its
                            ' key matches and no downward join has happened, the right edge
                            ' extends.
                            If (L = PNLXC) And (Q < BBTBL.Rows.Count - 1) Then
                                If (Val(BBTBL("T01", Q + 1).Value) = BYCD) And (F5 = 0) Then
                                    W3 = W3 + 2
                                End If
                            End If

                        End If
                        ' The backing is set to the computed rectangle and then coloured from its
                        ' BLKTBL cell, as in 画像表示INSEL.
                        PICA(P).Left = W1
                        PICA(P).Top = W2
                        PICA(P).Width = W3
                        PICA(P).Height = W4

                        SBCD = BYCD

                        Y = Int((P - 1) / PNLXC)
                        X = P - Y * PNLXC - 1
                        If BLKTBL(X, Y).Style.BackColor = Color.White Then
                            PICA(P).BackColor = COL                   '青
                        Else
                            PICA(P).BackColor = COL2                   '水色
                        End If


                    End If

                Next L
            Next M
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 only when ISBF is 1 and a file named WFN is found in the ISVCatalog folder under
    ''' PDIR for this window. Otherwise it returns 0.
    ''' </summary>
    Private Function CatalogCHK(ByVal WFN As String) As Integer
        Dim FN As String

        CatalogCHK = 0
        If ISBF = 1 Then
            FN = PDIR(窓NO) & "\ISVCatalog\" & WFN
        Else
            Exit Function
        End If

        ' Dir returns just the matched file name, so equality with WFN means the file was found.
        If Dir(FN, vbNormal) = WFN Then
            CatalogCHK = 1
        End If
    End Function
    ''' <summary>
    ''' Draws one sample panel at the window origin, using index 0 of PICB and PICA and the layout
    ''' for this window. It fills the captions with dummy text. It resets the four item counters and
    ''' counts them up again. 画像表示 passes the resulting counts to the 残…非表示2 routines.
    ''' </summary>
    Public Sub 見本表示()
        Dim I As Integer
        Dim W As Integer
        Dim H As Integer

        PICB(0).Left = 0
        PICB(0).Top = 0
        PICB(0).Width = PNLW
        PICB(0).Height = PNLH
        PICB(0).Visible = True

        PICA(0).Left = 2
        PICA(0).Top = 2
        PICA(0).Width = PNLW - 4
        PICA(0).Height = PNLH - 4
        PICA(0).Visible = True

        PICC = 0
        TXNOC = 0
        TXNAC = 0
        TXSZC = 0
        For I = 1 To WDBPC(窓NO) - 1
            ' W and H stay 0, so every item lands at its raw layout position inside the top-left
            ' panel.
            W = 0
            H = 0
            Select Case WDBPDT(窓NO, I, 2)

                Case 1 'PIC
                    PIC(PICC).Left = WDBPDT(窓NO, I, 3) + W
                    PIC(PICC).Top = WDBPDT(窓NO, I, 4) + H
                    PIC(PICC).Width = WDBPDT(窓NO, I, 5)
                    PIC(PICC).Height = WDBPDT(窓NO, I, 6)
                    PIC(PICC).SizeMode = PictureBoxSizeMode.StretchImage

                    PIC(PICC).Image = PIC(401).Image
                    PIC(PICC).Visible = True
                    PICC = PICC + 1

                Case 2 'TXNO
                    TXNO(TXNOC).Left = WDBPDT(窓NO, I, 3) + W
                    TXNO(TXNOC).Top = WDBPDT(窓NO, I, 4) + H
                    TXNO(TXNOC).Width = WDBPDT(窓NO, I, 5)
                    TXNO(TXNOC).Height = WDBPDT(窓NO, I, 6)
                    TXNO(TXNOC).Visible = True
                    TXNO(TXNOC).Text = "0000000"
                    TXNOC = TXNOC + 1

                Case 3 'TXNA
                    TXNA(TXNAC).Left = WDBPDT(窓NO, I, 3) + W
                    TXNA(TXNAC).Top = WDBPDT(窓NO, I, 4) + H
                    TXNA(TXNAC).Width = WDBPDT(窓NO, I, 5)
                    TXNA(TXNAC).Height = WDBPDT(窓NO, I, 6)
                    TXNA(TXNAC).Visible = True
                    TXNA(TXNAC).Text = "FileName"
                    TXNAC = TXNAC + 1

                Case 4 'TXSZ
                    TXSZ(TXSZC).Left = WDBPDT(窓NO, I, 3) + W
                    TXSZ(TXSZC).Top = WDBPDT(窓NO, I, 4) + H
                    TXSZ(TXSZC).Width = WDBPDT(窓NO, I, 5)
                    TXSZ(TXSZC).Height = WDBPDT(窓NO, I, 6)
                    TXSZ(TXSZC).Visible = True
                    TXSZ(TXSZC).Text = "0000×0000"
                    TXSZC = TXSZC + 1


                Case Else

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Hides the sample panel: index 0 of the frame, backing and caption boxes, plus pictures 0 to
    ''' WDBIC-1.
    ''' </summary>
    Public Sub 見本非表示()
        Dim I As Integer

        PICB(0).Visible = False
        PICA(0).Visible = False
        TXNO(0).Visible = False
        TXNA(0).Visible = False
        TXSZ(0).Visible = False
        For I = 0 To WDBIC(窓NO) - 1
            PIC(I).Visible = False
        Next
    End Sub


End Class
