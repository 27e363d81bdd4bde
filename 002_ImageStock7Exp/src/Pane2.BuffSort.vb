' Keeps the image list grid BUFF, its sort order and the status bar in step for one window.
' BUFF初期設定 clears BUFF, then fills it from files through Catalog or from WISB読込, then shows the
' sort label and status. A change to SORTBOX sorts through SORT_EXE; for XYsize and SPCode, a key
' is first written into column C15 by EX_SORT8 or EX_SORT13. WSYSF is a shared gate: code that
' sets SORTBOX.Text itself drops it to 0 so the TextChanged handler does not sort again. The 残…非表示
' helpers hide leftover controls from a given index through 400.
Imports System.IO
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides PICB and PICA from STADR through 400 inclusive, moves them to the origin and resets
    ''' PICA's colour to COL; always returns 0. With STADR 398 it touches 398, 399 and 400; with
    ''' STADR above 400 the loop does nothing.
    ''' </summary>
    Private Function 残PNL非表示(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残PNL非表示 = 0
        For I = STADR To 400
            PICB(I).Visible = False
            PICB(I).Location = New System.Drawing.Point(0, 0)
            PICA(I).Visible = False
            PICA(I).Location = New System.Drawing.Point(0, 0)
            PICA(I).BackColor = COL
        Next I
        Exit Function
    End Function

    ''' <summary>
    ''' Same pattern for PIC, which also drops each box's Image so the shown picture is released
    ''' from the control.
    ''' </summary>
    Private Function 残PIC非表示(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残PIC非表示 = 0
        For I = STADR To 400
            PIC(I).Visible = False
            PIC(I).Location = New System.Drawing.Point(0, 0)
            PIC(I).Image = Nothing
        Next I

    End Function
    ''' <summary>
    ''' Hides TXNO boxes from STADR through 400, moves them to the origin and empties their text.
    ''' </summary>
    Private Function 残TXNO非表示(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残TXNO非表示 = 0
        For I = STADR To 400
            TXNO(I).Visible = False
            TXNO(I).Location = New System.Drawing.Point(0, 0)
            TXNO(I).Text = ""
        Next I

    End Function
    ''' <summary>
    ''' Hides TXNA boxes from STADR through 400, moves them to the origin and empties their text.
    ''' </summary>
    Private Function 残TXNA非表示(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残TXNA非表示 = 0
        For I = STADR To 400
            TXNA(I).Visible = False
            TXNA(I).Location = New System.Drawing.Point(0, 0)
            TXNA(I).Text = ""
        Next I

    End Function

    ''' <summary>
    ''' Hides TXSZ boxes from STADR through 400, moves them to the origin and empties their text.
    ''' </summary>
    Private Function 残TXSZ非表示(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残TXSZ非表示 = 0
        For I = STADR To 400
            TXSZ(I).Visible = False
            TXSZ(I).Location = New System.Drawing.Point(0, 0)
            TXSZ(I).Text = ""
        Next I

    End Function


    ''' <summary>
    ''' Lighter form of 残PNL非表示: only visibility and PICA's colour change, so location is kept for
    ''' controls shown again later.
    ''' </summary>
    Private Function 残PNL非表示2(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残PNL非表示2 = 0
        For I = STADR To 400
            PICB(I).Visible = False
            PICA(I).Visible = False
            PICA(I).BackColor = COL
        Next I

    End Function

    ''' <summary>
    ''' Hides PIC from STADR through 400 but keeps each Image and location.
    ''' </summary>
    Private Function 残PIC非表示2(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残PIC非表示2 = 0
        For I = STADR To 400
            PIC(I).Visible = False
        Next I

    End Function

    ''' <summary>
    ''' Hides TXNO from STADR through 400 and keeps text and location.
    ''' </summary>
    Private Function 残TXNO非表示2(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残TXNO非表示2 = 0
        For I = STADR To 400
            TXNO(I).Visible = False
        Next I

    End Function
    ''' <summary>
    ''' Hides TXNA from STADR through 400 and keeps text and location.
    ''' </summary>
    Private Function 残TXNA非表示2(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残TXNA非表示2 = 0
        For I = STADR To 400
            TXNA(I).Visible = False
        Next I

    End Function
    ''' <summary>
    ''' Hides TXSZ from STADR through 400 and keeps text and location.
    ''' </summary>
    Private Function 残TXSZ非表示2(ByVal STADR As Integer) As Integer
        Dim I As Integer
        残TXSZ非表示2 = 0
        For I = STADR To 400
            ' A box already hidden is skipped, and the boxes after it are still hidden.
            If TXSZ(I).Visible = False Then Continue For
            TXSZ(I).Visible = False
        Next I

    End Function

    ''' <summary>
    ''' Builds the four status labels and the window title. WDIRTYPE picks the label and colour; a
    ''' value outside 0 to 3 leaves the label empty and the colour black. Counts come from the
    ''' window counters, from ListBox5, or from BUFF, by tab and MDIRF.
    ''' </summary>
    Public Sub STATUS表示()
        Dim IMGC, LNKC As Integer
        Dim DIRS As Color
        Dim IMGSTR As String
        Dim ALLC, ST As Integer
        Dim I As Integer
        DIRS = Color.Black
        ALLC = WDIRICOUNT + WDIRLCOUNT
        IMGSTR = ""
        Select Case WDIRTYPE
            Case 0
                IMGSTR = "通常Dir"
                DIRS = Color.Red

            Case 1
                IMGSTR = "通常+ISB"
                DIRS = Color.Black
            Case 2
                IMGSTR = "IMGDir"
                DIRS = Color.DarkGreen

            Case 3
                IMGSTR = "LISTDir"
                DIRS = Color.DarkBlue

        End Select

        STDSP1.ForeColor = DIRS
        If TABP = 1 Then
            Select Case MDIRF
                Case 0
                    IMGC = WDIRICOUNT
                    LNKC = WDIRLCOUNT

                Case 1
                    IMGC = 0
                    LNKC = 0
                    ' Each ListBox5 item carries an image count in its first four characters and a
                    ' link count in its last four; Val parses them, so an item such as "0012 0003"
                    ' adds 12 and 3.
                    For I = 0 To ListBox1.Items.Count - 1
                        IMGC = IMGC + Val(Microsoft.VisualBasic.Left(ListBox5.Items(I), 4))
                        LNKC = LNKC + Val(Microsoft.VisualBasic.Right(ListBox5.Items(I), 4))
                    Next

                ' Other MDIRF values leave both counts at 0, the start value of the locals.
                Case Else

            End Select

        Else
            IMGC = 0
            LNKC = 0

            ' Column 3 holds the file name; FileCHK codes 1 and 2 count as images, codes above 4
            ' as links, and 3 and 4 as neither.
            For I = 0 To BUFF.Rows.Count - 1
                ST = IS標準Module1.FileCHK(BUFF(3, I).Value)
                If ST = 1 Or ST = 2 Then   '     画像+IMG
                    IMGC += 1
                ElseIf ST > 4 Then
                    LNKC += 1
                End If
            Next
        End If


        STDSP1.Text = "[" & IMGSTR & "] IMG[" & IMGC & "件] LINK[" & LNKC & "件]"
        ' The chosen directory is shown only when it differs from the window's loaded directory
        ' PDIR; otherwise the label holds a single space.
        If IS標準Module1.PDIR(窓NO) <> DirListBox1.Path Then
            STDSP2.ForeColor = Color.Black
            STDSP2.Text = " 選択Dir[" & IS標準Module1.LastDIR(DirListBox1.Path) & "]"
        Else
            STDSP2.Text = " "
        End If
        STDSP3.ForeColor = Color.Black
        STDSP3.Text = " 順列[" & SORTBOX.Text & "] 先頭行[" & BBTBLADR & "]"
        STDSP4.ForeColor = Color.Black
        STDSP4.Text = " 選択IMG[" & INSEL & " 件選択中]"

        ' With MDIRF nonzero the title takes ListBox2's first item, so ListBox2 must hold at least
        ' one item then.
        If MDIRF = 0 Then
            Me.Text = "窓" & 窓NO & " [" & IS標準Module1.LastDIR(IS標準Module1.PDIR(窓NO)) & "]"
        Else
            Me.Text = "窓" & 窓NO & " [" & IS標準Module1.LastDIR(ListBox2.Items(0)) & "]"
        End If
    End Sub

    ''' <summary>
    ''' Shows the busy panel centred on the form, then pumps messages until Timer2 ticks and
    ''' disables itself, so the panel is painted before the caller's long work. Form height 600 and
    ''' panel height 100 give Top 250. Other events can run during the wait.
    ''' </summary>
    Public Sub 処理中表示()
        Me.Cursor = Cursors.WaitCursor
        処理中.Visible = True
        処理中.Top = (Me.Height - 処理中.Height) / 2
        処理中.Left = (Me.Width - 処理中.Width) / 2

        Timer2.Enabled = True
        Do While Timer2.Enabled = True
            System.Windows.Forms.Application.DoEvents()

        Loop
    End Sub

    Private Sub Timer2_Tick( _
    ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Timer2.Tick
        Timer2.Enabled = False

    End Sub

    ''' <summary>
    ''' Undoes 処理中表示: restores the cursor, clears STDSP5 and hides the panel.
    ''' </summary>
    Public Sub 処理中消去()
        Me.Cursor = Cursors.Default
        STDSP5.Text = ""
        処理中.Visible = False
    End Sub
    ''' <summary>
    ''' Removes every data row of BUFF.
    ''' </summary>
    Public Sub BUFF全行削除()
        BUFF.SelectAll()

        Dim targetRow As DataGridViewRow

        ' The rows are copied to an array first, because removing items while enumerating
        ' BUFF.Rows would change the collection under the loop; the new-row placeholder cannot be
        ' removed, so it is skipped.
        For Each targetRow In BUFF.Rows.Cast(Of DataGridViewRow).ToArray()
            If targetRow.IsNewRow = False Then
                BUFF.Rows.Remove(targetRow)
            End If
        Next


    End Sub


    ''' <summary>
    ''' Loads each file in FileListBox1 into a new BUFF row through Catalog. IMGCNT is both the
    ''' count of kept rows and the index of the next row, so BUFF must be empty on entry, as
    ''' BUFF初期設定 ensures. CATBUSY stays 1 until the loop ends.
    ''' </summary>
    Public Sub BUFFLOAD1()
        Dim I As Integer
        Dim RTN As Integer

        IMGCNT = 0
        Dim IP As String
        Dim id As Integer
        CATBUSY = 1
        Catalog.Show()
        PROCBAR.Visible = True
        For I = 1 To FileListBox1.Items.Count

            ' Percentage of files passed: file 3 of 12 gives Int(25) = 25.
            PROCBAR.Value = Int(I / FileListBox1.Items.Count * 100)
            id = 0
            IP = FileListBox1.Items(I - 1)
            id = IS標準Module1.FileCHK(IP)
            ' FileCHK codes 3 and 4 are turned into 0 and skipped, so only codes 1, 2 and above 4
            ' are loaded.
            If id = 3 Or id = 4 Then
                id = 0
            End If
            If id > 0 Then
                Me.Text = "NOW LOAD = " + IP
                RTN = Catalog.IMGLOAD(IS標準Module1.PDIRBK(窓NO) & "\" & IP, 0)
                ' Left(IP, Len - 4) drops a four-character extension, e.g. "a.jpg" becomes "a";
                ' the name must be at least four characters long.
                Catalog.TX2.Text = IS標準Module1.WORKDIR(窓NO) & "\" & Microsoft.VisualBasic.Left(IP, Microsoft.VisualBasic.Len(IP) - 4)
                If RTN > 0 Then
                    Dim WDAY As String
                    Dim WSIZE As Long

                    ' The new row lands at index IMGCNT because a row is kept only when its save
                    ' succeeds, so no gaps appear.
                    BUFF.Rows.Add()
                    BUFF.Rows(IMGCNT).HeaderCell.Value = IMGCNT.ToString

                    ' C00 and C02 get the 1-based load position; SORT_EXE sorts by C00 to bring
                    ' back load order.
                    BUFF("C00", IMGCNT).Value = IMGCNT + 1 ' ioAdr
                    BUFF("C01", IMGCNT).Value = 0 'blkAdr
                    BUFF("C02", IMGCNT).Value = IMGCNT + 1 'lineAdr
                    BUFF("C03", IMGCNT).Value = IP
                    ' The date is kept as text that sorts in time order: year first, hours padded.
                    WDAY = Format(File.GetLastWriteTime(IS標準Module1.PDIRBK(窓NO) & "\" & IP), "yyyy/MM/dd HH:mm:ss")
                    BUFF("C04", IMGCNT).Value = WDAY
                    Dim FILEobj As New FileInfo(IS標準Module1.PDIRBK(窓NO) & "\" & IP)
                    WSIZE = FILEobj.Length

                    BUFF("C05", IMGCNT).Value = WSIZE 'fileSize
                    BUFF("C06", IMGCNT).Value = Catalog.PICX
                    BUFF("C07", IMGCNT).Value = Catalog.PICY
                    BUFF("C08", IMGCNT).Value = 0    'rotate
                    ' CRC is padded to four hex digits and CODE to six, so a text sort follows
                    ' numeric order; CRC &H1A becomes "001A", and a longer value keeps only its
                    ' last digits.
                    BUFF("C09", IMGCNT).Value = Microsoft.VisualBasic.Right("0000" & Hex(Catalog.CRC), 4)   'CRC
                    BUFF("C10", IMGCNT).Value = Microsoft.VisualBasic.Right("000000" & Hex(Catalog.CODE), 6)    'CODE
                    BUFF("C11", IMGCNT).Value = Catalog.COLCODE  'COLCODE
                    BUFF("C12", IMGCNT).Value = IS標準Module1.WORKDIR(窓NO) & "\" & Microsoft.VisualBasic.Left(IP, Microsoft.VisualBasic.Len(IP) - 4) & ".ctg"    'CCDIR
                    BUFF("C13", IMGCNT).Value = ""    'PATDIR
                    BUFF("C14", IMGCNT).Value = Catalog.CPAT 'CPAT
                    BUFF("C15", IMGCNT).Value = "" 'SPCODE
                    BUFF("C16", IMGCNT).Value = 0
                    BUFF("C17", IMGCNT).Value = 0
                    Dim TMP As Integer
                    TMP = Catalog.IMGSAVE()
                    ' Only an IMGSAVE result of 1 keeps the row; any other result removes it, and
                    ' IMGCNT is not advanced, so the next file reuses the same index.
                    If TMP = 1 Then
                        IMGCNT += 1
                    Else
                        BUFF.Rows.RemoveAt(IMGCNT)
                    End If

                End If
                ' A load result of 2 ends the loop after this file; whether its row was kept
                ' depends on the save above.
                If RTN = 2 Then Exit For
            End If
        Next I

        PROCBAR.Visible = False
        ' Runs after a normal end or an early exit, closing Catalog and clearing CATBUSY.
        CATALOG_CLOSE()
        CATBUSY = 0

    End Sub
    ''' <summary>
    ''' Resets BUFF for the window's directory. It sets the alignment of columns C00 to C07, clears
    ''' the rows and counters, then branches on DIRF. It then records the directory, resets the sort
    ''' to its first entry and refreshes the status. For case 3, and for case 0 with MDIRF 0,
    ''' nothing is loaded and BUFF stays empty.
    ''' </summary>
    Public Sub BUFF初期設定()

        BUFF.Columns("C00").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        BUFF.Columns("C01").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        BUFF.Columns("C02").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        BUFF.Columns("C03").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        BUFF.Columns("C04").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        BUFF.Columns("C05").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        BUFF.Columns("C06").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        BUFF.Columns("C07").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        BUFF全行削除()
        IMGCNT = 0
        BLKCNT = 0
        Select Case IS標準Module1.DIRF(窓NO)
            Case 0

                ' Case 0 with MDIRF set, and cases 1 and 2 with ISBF nonzero, all take the same
                ' path: reset the window work area, reset the saved buffer, read through
                ' WISB読込(0), then set WISENO and call PatLoad when MDIRF is nonzero.
                If MDIRF > 0 Then
                    IS標準Module1.窓Work初期化(窓NO)
                    退避BUFF初期設定()
                    Call WISB読込(0)
                    IS標準Module1.WISENO(窓NO) = 0
                    If MDIRF > 0 Then
                        IS標準Module1.WISENO(窓NO) = 1
                        PatLoad()
                    End If
                End If

            Case 1
                ' With ISBF 0 the list is built from the files themselves: PatLoad runs first,
                ' BUFFLOAD1 runs only when FNAME_CHK returns 0, and block numbers are then
                ' assigned by BUFFBLK初期割当.
                If ISBF = 0 Then
                    IS標準Module1.窓Work初期化(窓NO)
                    IS標準Module1.WISENO(窓NO) = 1
                    PatLoad()

                    If FNAME_CHK() = 0 Then BUFFLOAD1()

                    IS標準Module1.BUFFBLK初期割当(窓NO)
                Else
                    IS標準Module1.窓Work初期化(窓NO)
                    退避BUFF初期設定()
                    Call WISB読込(0)
                    IS標準Module1.WISENO(窓NO) = 0
                    If MDIRF > 0 Then
                        IS標準Module1.WISENO(窓NO) = 1
                        PatLoad()
                    End If
                End If
            Case 2
                If ISBF = 0 Then
                    IS標準Module1.窓Work初期化(窓NO)
                    IS標準Module1.WISENO(窓NO) = 1
                    PatLoad()

                    If FNAME_CHK() = 0 Then BUFFLOAD1()
                    IS標準Module1.BUFFBLK初期割当(窓NO)
                Else
                    IS標準Module1.窓Work初期化(窓NO)
                    退避BUFF初期設定()
                    Call WISB読込(0)
                    IS標準Module1.WISENO(窓NO) = 0
                    If MDIRF > 0 Then
                        IS標準Module1.WISENO(窓NO) = 1
                        PatLoad()
                    End If
                End If
            Case 3

        End Select
        ' Recorded after loading, so STATUS表示 finds PDIR equal to the selected path and blanks the
        ' directory label.
        IS標準Module1.PDIR(窓NO) = DirListBox1.Path
        並FLG = 0
        順列表示(0)
        STATUS表示()
    End Sub

    ''' <summary>
    ''' With PRM 0, it copies SORTBOX's index into 並FLG and writes the matching label; otherwise it
    ''' writes the label for the current 並FLG. WSYSF is saved and held at 0 while the label is set,
    ''' so the TextChanged handler does not start another sort.
    ''' </summary>
    Public Sub 順列表示(ByVal PRM As Integer)
        Dim PSYSF As Integer

        PSYSF = WSYSF
        WSYSF = 0
        If PRM = 0 Then
            並FLG = SORTBOX.SelectedIndex
            ' An index of -1 or above 15 matches no case: 並FLG takes that value and the label is
            ' left as it was. SORTBOX_INIT adds 14 items, indices 0 to 13.
            Select Case 並FLG
                Case 0
                    SORTBOX.Text = "登録順"
                Case 1
                    SORTBOX.Text = "INO順"
                Case 2
                    SORTBOX.Text = "BLK順"
                Case 3
                    SORTBOX.Text = "Name順"
                Case 4
                    SORTBOX.Text = "更新順"
                Case 5
                    SORTBOX.Text = "Fsize順"
                Case 6
                    SORTBOX.Text = "Xsize順"
                Case 7
                    SORTBOX.Text = "Ysize順"
                Case 8
                    SORTBOX.Text = "XYsize順"
                Case 9
                    SORTBOX.Text = "CRC順"
                Case 10
                    SORTBOX.Text = "Code順"
                Case 11
                    SORTBOX.Text = "CCode順"
                Case 12
                    SORTBOX.Text = "CPAT順"
                Case 13
                    SORTBOX.Text = "SPCode順"
                Case 14
                    SORTBOX.Text = "CDIR順"
                Case 15
                    SORTBOX.Text = "SDIR順"
            End Select
        Else
            Select Case 並FLG
                Case 0
                    ' Each case opens the gate only after the text is written; the saved value is
                    ' put back at the end anyway.
                    WSYSF = 0
                    SORTBOX.Text = "登録順"
                    WSYSF = 1
                Case 1
                    WSYSF = 0
                    SORTBOX.Text = "INO順"
                    WSYSF = 1
                Case 2
                    WSYSF = 0
                    SORTBOX.Text = "BLK順"
                    WSYSF = 1

                Case 3
                    WSYSF = 0
                    SORTBOX.Text = "Name順"
                    WSYSF = 1

                Case 4
                    WSYSF = 0
                    SORTBOX.Text = "更新順"
                    WSYSF = 1

                Case 5
                    WSYSF = 0
                    SORTBOX.Text = "Fsize順"
                    WSYSF = 1

                Case 6
                    WSYSF = 0
                    SORTBOX.Text = "Xsize順"
                    WSYSF = 1

                Case 7
                    WSYSF = 0
                    SORTBOX.Text = "Ysize順"
                    WSYSF = 1

                Case 8
                    WSYSF = 0
                    SORTBOX.Text = "XYsize順"
                    WSYSF = 1

                Case 9
                    WSYSF = 0
                    SORTBOX.Text = "CRC順"
                    WSYSF = 1

                Case 10
                    WSYSF = 0
                    SORTBOX.Text = "Code順"
                    WSYSF = 1

                Case 11
                    WSYSF = 0
                    SORTBOX.Text = "CCode順"
                    WSYSF = 1

                Case 12
                    WSYSF = 0
                    SORTBOX.Text = "CPAT順"
                    WSYSF = 1

                Case 13
                    WSYSF = 0
                    SORTBOX.Text = "SPCode順"
                    WSYSF = 1

                Case 14
                    WSYSF = 0
                    SORTBOX.Text = "CDIR順"
                    WSYSF = 1

                Case 15
                    WSYSF = 0
                    SORTBOX.Text = "SDIR順"
                    WSYSF = 1

            End Select
        End If
        ' STATUS表示 runs while WSYSF is still 0; then the caller's value returns.
        STATUS表示()
        WSYSF = PSYSF

    End Sub
    ''' <summary>
    ''' DBGF 1 puts the sort panel at 360, otherwise at 135. Tabs 1 and 3 hide SORTBOX and the other
    ''' tabs show it; the panel itself is shown in both cases.
    ''' </summary>
    Public Sub SORTPNL表示設定()
        If DBGF = 1 Then
            SORTPNL.Left = 360
        Else
            SORTPNL.Left = 270 / 2
        End If


        Select Case TABP
            Case 1
                SORTSW非表示()
            Case 2
                SORTSW表示()
            Case 3
                SORTSW非表示()
            Case Else
                SORTSW表示()
        End Select

    End Sub

    Public Sub SORTSW表示()
        SORTPNL.Visible = True
        SORTBOX.Visible = True

    End Sub

    ''' <summary>
    ''' Only the combo box hides; the panel stays visible.
    ''' </summary>
    Public Sub SORTSW非表示()
        SORTPNL.Visible = True
        SORTBOX.Visible = False
    End Sub


    ''' <summary>
    ''' Item order must match the 並FLG numbers used by the handler, 順列表示 and SORT_EXE. Setting Text
    ''' here raises TextChanged, which sorts only if WSYSF is already 1.
    ''' </summary>
    Public Sub SORTBOX_INIT()
        SORTBOX.Items.Clear()
        SORTBOX.Items.Add("登録順")
        SORTBOX.Items.Add("INO順")
        SORTBOX.Items.Add("BLK順")
        SORTBOX.Items.Add("Name順")
        SORTBOX.Items.Add("更新順")

        SORTBOX.Items.Add("Fsize順")
        SORTBOX.Items.Add("Xsize順")
        SORTBOX.Items.Add("Ysize順")
        SORTBOX.Items.Add("XYsize順")
        SORTBOX.Items.Add("CRC順")

        SORTBOX.Items.Add("Code順")
        SORTBOX.Items.Add("CCode順")
        SORTBOX.Items.Add("CPAT順")
        SORTBOX.Items.Add("SPCode順")

        SORTBOX.Text = "登録順"

    End Sub


    ''' <summary>
    ''' Sorts only when WSYSF is 1, so label changes made by code with WSYSF at 0 do nothing. Most
    ''' indices n run SORT_EXE(n, 1); XYsize and SPCode first build a key in C15. An index with no
    ''' case only shows and hides the busy panel.
    ''' </summary>
    Private Sub SORTBOX_TextChanged( _
    ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles SORTBOX.TextChanged

        If WSYSF = 1 Then
            処理中表示()
            Select Case SORTBOX.SelectedIndex
                Case 0      '登録順
                    並FLG = 0
                    SORT_EXE(0, 1)
                Case 1      'INO順
                    並FLG = 1
                    SORT_EXE(1, 1)
                Case 2      'BLK順
                    並FLG = 2

                    SORT_EXE(2, 1)
                Case 3      'Name順
                    並FLG = 3
                    SORT_EXE(3, 1)
                Case 4      '更新順
                    並FLG = 4
                    SORT_EXE(4, 1)
                Case 5      'Fsize順
                    並FLG = 5
                    SORT_EXE(5, 1)

                Case 6      'Xsize順
                    並FLG = 6
                    SORT_EXE(6, 1)

                Case 7      'Ysize順
                    並FLG = 7
                    SORT_EXE(7, 1)

                Case 8      'XYsize順
                    並FLG = 8
                    EX_SORT8()
                Case 9      'CRC順
                    並FLG = 9
                    SORT_EXE(9, 1)

                Case 10     'CODE順
                    並FLG = 10
                    SORT_EXE(10, 1)
                Case 11     'CCODE順
                    並FLG = 11
                    SORT_EXE(11, 1)

                Case 12     'CPAT順
                    並FLG = 12
                    SORT_EXE(12, 1)
                Case 13     'SPCode順
                    並FLG = 13
                    EX_SORT13()

            End Select
            処理中消去()
        End If
    End Sub

    ''' <summary>
    ''' Writes width × 1000 / height, from C06 and C07, into C15 as five zero-padded digits, then
    ''' sorts on C15. An 800 × 600 image gives 1333.33, stored as 1333 and written as "01333". C07
    ''' must be nonzero in every row.
    ''' </summary>
    Public Sub EX_SORT8()
        Dim I, ISIZE As Integer
        For I = 0 To BUFF.Rows.Count - 1
            ISIZE = BUFF(6, I).Value * 1000 / BUFF(7, I).Value
            ' A ratio of six digits keeps only its last five, e.g. 200000 becomes "00000".
            BUFF(15, I).Value = Microsoft.VisualBasic.Right("00000" & ISIZE, 5)
        Next
        SORT_EXE(13, 1)
        ' Its sort on C15 is labelled SPCode順 (13) by BUFF_Sorted; this one is XYsize順.
        並FLG = 8
        順列表示(1)
    End Sub

    ''' <summary>
    ''' Asks for a group count in the SORT入力 dialog, builds a key from C11 plus C14 or C10 into C15,
    ''' and sorts on it. A dialog result of INPF 0 or less returns before anything changes.
    ''' </summary>
    Public Sub EX_SORT13()
        Dim I, X, Y, CODE As Integer
        Dim XX As Long

        Dim CCODE As String
        Dim WCODE As String
        SORT入力.TextBox1.Text = SPCNO
        SORT入力.Location = New Point(Me.Left + Me.Width / 2 - SORT入力.Width / 2, Me.Top + Me.Height / 2 - SORT入力.Height / 2)
        SORT入力.ShowDialog()
        If SORT入力.INPF <= 0 Then Exit Sub
        処理中表示()
        ' Val gives 0 for text that is not a number; then the group loop runs zero times and the
        ' key is C14 or C10 alone.
        SPCNO = Val(SORT入力.TextBox1.Text)
        CODE = SPCNO * 4

        For I = 0 To BUFF.Rows.Count - 1
            CCODE = ""
            For X = 0 To SPCNO - 1
                ' Group X is three hex characters of C11 starting at character X × 4 + 2, so X 0
                ' reads characters 2 to 4 and X 1 reads 6 to 8.
                XX = Val("&H" & Mid(BUFF(11, I).Value, X * 4 + 1 + 1, 3))
                WCODE = ""
                Select Case SPCNO
                    Case 1
                        ' With one group, mask 4095 keeps all three hex digits, e.g. "ABC" stays
                        ' "ABC"; every other count masks each group with 3822 instead.
                        WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 4095), 3)
                        CCODE = CCODE & WCODE
                    Case 2
                        If X = 0 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        If X = 1 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        CCODE = CCODE & WCODE
                    Case 3
                        If X = 0 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        If X = 1 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        If X = 2 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        CCODE = CCODE & WCODE
                    Case Else
                        If X = 0 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        If X = 1 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        If X = 2 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        If X > 2 Then WCODE = Microsoft.VisualBasic.Right("000" & Hex(XX And 3822), 3)
                        CCODE = CCODE & WCODE
                End Select
            Next

            ' The checkbox chooses the tail after the C11 groups: CPAT from C14 when checked, CODE
            ' from C10 otherwise.
            If SORT入力.CheckBox1.Checked Then
                BUFF(15, I).Value = CCODE & BUFF(14, I).Value
            Else
                BUFF(15, I).Value = CCODE & BUFF(10, I).Value
            End If
        Next

        SORT_EXE(13, 1)
    End Sub
    ''' <summary>
    ''' Sorts BUFF by the column chosen by NO. NO 0 to 19 sorts directly; NO 20 and up subtracts 20
    ''' and runs with WSYSF 0, so no redraw follows. NO 23, for example, sorts C03 quietly. WSYSF
    ''' always ends as 1.
    ''' </summary>
    Public Sub SORT_EXE(ByVal NO As Integer, ByVal INP As Integer)


        If NO > 19 Then WSYSF = 0
        ' For NO 1 to 19, rows first go back to C00 load order, so each sort starts from the same
        ' arrangement.
        If NO <> 0 And NO < 20 Then
            BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
        End If
        If NO > 0 And NO < 20 Then WSYSF = 1

        ' NO 8 and 13 both sort on the C15 key from EX_SORT8 and EX_SORT13, and NO 12 sorts on
        ' C14. A reduced NO of 14 or more matches no case and leaves only the C00 pre-sort.
        If NO > 19 Then NO = NO - 20
        Select Case NO
            Case 0
                BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
            Case 1
                BUFF.Sort(BUFF.Columns("C01"), System.ComponentModel.ListSortDirection.Ascending)
            Case 2
                BUFF.Sort(BUFF.Columns("C02"), System.ComponentModel.ListSortDirection.Ascending)
            Case 3
                BUFF.Sort(BUFF.Columns("C03"), System.ComponentModel.ListSortDirection.Ascending)
            Case 4
                BUFF.Sort(BUFF.Columns("C04"), System.ComponentModel.ListSortDirection.Ascending)
            Case 5
                BUFF.Sort(BUFF.Columns("C05"), System.ComponentModel.ListSortDirection.Ascending)

            Case 6
                BUFF.Sort(BUFF.Columns("C06"), System.ComponentModel.ListSortDirection.Ascending)
            Case 7
                BUFF.Sort(BUFF.Columns("C07"), System.ComponentModel.ListSortDirection.Ascending)

            Case 8
                BUFF.Sort(BUFF.Columns("C15"), System.ComponentModel.ListSortDirection.Ascending)

            Case 9
                BUFF.Sort(BUFF.Columns("C09"), System.ComponentModel.ListSortDirection.Ascending)

            Case 10
                BUFF.Sort(BUFF.Columns("C10"), System.ComponentModel.ListSortDirection.Ascending)

            Case 11
                BUFF.Sort(BUFF.Columns("C11"), System.ComponentModel.ListSortDirection.Ascending)

            Case 12
                BUFF.Sort(BUFF.Columns("C14"), System.ComponentModel.ListSortDirection.Ascending)

            Case 13
                BUFF.Sort(BUFF.Columns("C15"), System.ComponentModel.ListSortDirection.Ascending)

        End Select
        ' With the gate open, the display is rebuilt: optional block packing, cleared selection
        ' and a rebuilt table from BBTBLSET. With INP above 0 the scroll bar goes back to 1.
        ' Images redraw only when DSPSW and RESIZEF are both 0, then the label refreshes.
        If WSYSF = 1 Then
            If BLKOUTF = 1 Then BLK寄せ()
            BUFFSEL = 0
            BBTBLSET()
            If INP > 0 Then
                ' VSBSF is 1 only while the scroll value is set.
                VSBSF = 1
                VSB.Value = 1
                VSBSF = 0
            End If
            If DSPSW = 0 And RESIZEF = 0 Then 画像表示(0)
            順列表示(1)
        End If
        WSYSF = 1

    End Sub

End Class
