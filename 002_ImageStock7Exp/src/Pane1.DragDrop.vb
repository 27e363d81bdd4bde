' Handles files dropped onto the PBASE panel and the view bookkeeping around them. DragEnter reads
' modifier-key bits, MDRAG and the window's DIRF mode to choose copy, move or refusal, and records
' copy in MDCOPY. DragDrop saves the drag globals into W-prefixed copies and passes the paths to
' DROP_EXEC. DROP_EXEC keeps only jpg/bmp paths, saves the view with BK14退避, dispatches to a
' DROPEX routine, clears the drag flags and restores the view with BK14復帰. PDTtoBKBUF copies files
' into the window folder as BKBUFF rows, deletes sources when WMDCOPY is 0, fills catalog data
' and, in mode 1, adds database records.
Imports System.IO
Imports Microsoft

Partial Public Class 窓1
    Inherits System.Windows.Forms.Form


    Private Sub PBASE_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PBASE.DragEnter

        ' Both flags are cleared on every enter, so a value left by an earlier drag never carries
        ' over.
        MDCOPY = 0
        DRGKEY = 0

        ' The three bit tests run in order and a later match overwrites an earlier one: 12 matches
        ' only mask 8 and gives 1, 5 gives 2, and 13 matches all three masks and ends as 3.
        Dim KS As Integer = DRAGKEYSTATE(e)
        If (KS And 8) = 8 Then
            DRGKEY = 1
        End If

        If (KS And 5) = 5 Then
            DRGKEY = 2
        End If

        If (KS And 13) = 13 Then
            DRGKEY = 3
        End If

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            ' Move is the default for a file drop, and DRGKEY 2 turns it into copy; the Select
            ' below can then override this per drag source and folder mode.
            e.Effect = DragDropEffects.Move

            If DRGKEY = 2 Then
                e.Effect = DragDropEffects.Copy
                MDCOPY = 1
            End If

            Select Case MDRAG
                Case 0

                    ' For MDRAG 0 and 1, modes 0 to 2 repeat the key check above with the same
                    ' outcome, and only mode 3 changes the result by refusing the drop.
                    Select Case DIRF(窓NO)
                        Case 0
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 1
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 2
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 3
                            e.Effect = DragDropEffects.None
                    End Select

                Case 1

                    Select Case DIRF(窓NO)
                        Case 0
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 1
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 2
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 3
                            e.Effect = DragDropEffects.None
                    End Select

                Case 2

                    ' With MDRAG 2 the key state is ignored: every mode copies except mode 2,
                    ' which forces a move and clears MDCOPY.
                    Select Case DIRF(窓NO)
                        Case 0
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 1
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 2
                            e.Effect = DragDropEffects.Move
                            MDCOPY = 0
                        Case 3
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                    End Select

                Case 3

                    Select Case DIRF(窓NO)
                        ' Mode 3 has an empty branch, so the move or key-driven copy chosen above
                        ' stands; mode 2 refuses the drop.
                        Case 3
                        Case 0
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 1
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 2
                            e.Effect = DragDropEffects.None
                    End Select

            End Select

            DRAGCOPYSET(e)
        End If
    End Sub


    Private Sub PBASE_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PBASE.DragDrop
        Dim PDT() As String = Nothing

        ' GetData is read with autoconvert off, so only native file-drop data reaches the handler
        ' as a string array.
        PDT = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        MDROP = 1

        ' The W-prefixed copies keep the drag state for later steps, because DROP_EXEC resets
        ' DRGNO, MDRAG, MDCOPY and MDROP once its dispatch finishes; PDTtoBKBUF reads WMDCOPY.
        WDRGNO = DRGNO
        WMDRAG = MDRAG
        WMDCOPY = MDCOPY
        WMDROP = MDROP

        ' Both selection markers for the current window are set to -1 before the drop is
        ' processed.
        SELNA(窓NO) = -1
        SELNC(窓NO) = -1

        DROP_EXEC(0, PDT)

    End Sub

    Public Sub DROP_EXEC(ByVal PTYP As Integer, ByVal PDT() As String)
        Dim FDT1 As String
        Dim FDT2 As String
        Dim FCC As Integer
        Dim FCC2 As Integer
        ' FDT starts with two empty slots and is resized to exactly the matching count only when
        ' at least one path matches.
        Dim FDT(1) As String

        DSPSW = 1

        処理中表示()

        FCC = 0
        FCC2 = 0

        For Each FDT1 In PDT
            ' The extension test compares the last three characters against four exact spellings,
            ' so "Jpg", "jpeg" and "png" paths are dropped from the list.
            FDT2 = Microsoft.VisualBasic.Right(FDT1, 3)
            If FDT2 = "JPG" Or FDT2 = "jpg" Or FDT2 = "BMP" Or FDT2 = "bmp" Then
                FCC = FCC + 1
            End If
        Next

        ' A second pass over the same paths fills the resized array in their original order, with
        ' FCC2 as the write index.
        If FCC > 0 Then
            ReDim Preserve FDT(FCC - 1)
            For Each FDT1 In PDT
                FDT2 = Microsoft.VisualBasic.Right(FDT1, 3)
                If FDT2 = "JPG" Or FDT2 = "jpg" Or FDT2 = "BMP" Or FDT2 = "bmp" Then
                    FDT(FCC2) = FDT1
                    FCC2 = FCC2 + 1
                End If
            Next
        End If

        ' The view state is saved before dispatch so BK14復帰 can rebuild the sort, selection and
        ' scroll position afterwards.
        BK14退避()

        ' Only this case checks FCC; for MDRAG 1 with DIRF below 2, the next two tests cover both
        ' DRGNO cases, so DROPEX1 runs whatever DRGNO is.
        If MDRAG = 0 And DIRF(窓NO) < 2 And DRGNO = 0 And FCC > 0 Then
            DROPEX1(PTYP, FDT)
        End If

        If MDRAG = 1 And DIRF(窓NO) < 2 And DRGNO = 窓NO Then
            DROPEX1(PTYP, FDT)
        End If

        If MDRAG = 1 And DIRF(窓NO) < 2 And DRGNO <> 窓NO Then
            DROPEX1(PTYP, FDT)
        End If

        ' The DROPEX2 to DROPEX6 paths run only when PRGMODE is above zero; otherwise only the
        ' DROPEX1 cases can act.
        If PRGMODE > 0 Then
            If MDRAG = 0 And DIRF(窓NO) = 2 And DRGNO = 0 Then
                DROPEX2(PTYP, FDT)
            End If

            If MDRAG = 1 And DIRF(窓NO) = 2 And DRGNO <> 窓NO Then
                DROPEX2(PTYP, FDT)
            End If

            If MDRAG = 2 And DIRF(窓NO) < 2 And DRGNO <> 窓NO Then
                DROPEX3(FDT)
            End If

            If MDRAG = 3 And DIRF(窓NO) < 2 And DRGNO <> 窓NO Then
                DROPEX3(FDT)
            End If

            If MDRAG = 2 And DIRF(窓NO) = 2 And DRGNO = 窓NO Then
                DROPEX4(FDT)
            End If

            If MDRAG = 2 And DIRF(窓NO) = 2 And DRGNO <> 窓NO Then
                DROPEX4(FDT)
            End If

            If MDRAG = 2 And DIRF(窓NO) = 3 And DRGNO <> 窓NO Then
                DROPEX5(FDT)
            End If

            If MDRAG = 3 And DIRF(窓NO) = 3 And DRGNO = 窓NO Then
                DROPEX6(FDT)
            End If

            If MDRAG = 3 And DIRF(窓NO) = 3 And DRGNO <> 窓NO Then
                DROPEX6(FDT)
            End If
        End If

        ' The drag flags are cleared only after dispatch, because every DROPEX test above reads
        ' them.
        DRGNO = 0
        MDRAG = 0
        MDCOPY = 0
        MDROP = 0

        FileListBox1.Refresh()

        ' Passing 1 makes the restore also rerun PIC画面配置 before the scroll position is put back.
        BK14復帰(1, 0)

        選択解除()

        Call 両窓BUFF連動()

        ' DATA変更F is raised after every drop, whether or not any DROPEX routine ran.
        DATA変更F = 1

        Call DirModeCHK(1, 0, PDIR(窓NO))

        STATUS表示()

        処理中消去()


    End Sub


    Public Sub BK14退避()

        BK1 = 並FLG
        BK2 = 0
        BK3 = BUFFSEL
        ' The saved scroll value is raised to at least 1, so a later restore never sets a value
        ' below 1.
        BK4 = VSB.Value

        If BK4 < 1 Then
            BK4 = 1
        End If

        BKBUFFC = 0

        退避BUFF初期設定()

        WSYSF = 0
        ' WSYSF is cleared and BUFF is sorted by C00 ascending before the drop work; BK14復帰 sets
        ' WSYSF back to 1 and re-sorts with the saved order in BK1.
        Me.BUFF.Sort(Me.BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    Public Sub BK14復帰(ByVal PRM1 As Integer, ByVal PRM2 As Integer)

        復帰F1 = PRM1
        復帰F2 = PRM2

        INSEL = 0

        並FLG = BK1

        ' The order saved in BK1 is reapplied, then blocks are regrouped when BLKOUTF is 1 and
        ' BBTBLSET runs before the saved selection is put back.
        Call SORT_EXE(BK1, 1)

        順列表示(1)

        If BLKOUTF = 1 Then
            BLK寄せ()
        End If

        BBTBLSET()

        BUFFSEL = BK3

        WSYSF = 1

        If PRM1 = 1 Then
            PIC画面配置()
        End If

        ' The saved position is clamped to the new range: BK4 40 with Maximum 25 restores 25, and
        ' a hidden VSBASE resets both value and maximum to 1. VSBSF stays 1 only while Value
        ' changes.
        If IMGCNT > 0 Then
            VSBSF = 1
            If VSB.Maximum < BK4 Then
                BK4 = VSB.Maximum
            End If
            If Me.VSBASE.Visible = False Then
                BK4 = 1
                VSB.Maximum = 1
            End If
            If VSB.Maximum >= BK4 Then
                VSB.Value = BK4
            Else
                VSB.Value = VSB.Maximum
            End If
            VSBSF = 0
        End If

        ' DSPSW returns to 0 here, closing the window DROP_EXEC opened when it set DSPSW to 1.
        DSPSW = 0

        画像表示(PRM2)

        If WOPENF(6) = 1 Then
            仮置きINSELSET()
        End If

    End Sub

    ''' <summary>
    ''' Same restore for the INSEL view, but the sort code is offset by 20 with second argument 0,
    ''' and no layout, scroll or DSPSW step runs.
    ''' </summary>
    Public Sub BK14復帰INSEL()

        INSEL = 0

        並FLG = BK1

        SORT_EXE(BK1 + 20, 0)

        順列表示(1)

        If BLKOUTF = 1 Then
            BLK寄せ()
        End If

        BBTBLSET()

        WSYSF = 1

        BUFFSEL = BK3

        画像表示INSEL()

        If WOPENF(6) = 1 Then
            仮置きINSELSET()
        End If
    End Sub
    ''' <summary>
    ''' Each path in FDT is read with the new row index BKBUFFC, so paths and rows line up only when
    ''' BKBUFF is empty on entry.
    ''' </summary>
    Public Sub PDTtoBKBUF(ByVal FDT() As String, ByVal MODE As Integer)
        Dim FDT2 As String
        Dim FDATE As String
        Dim FSIZE As String
        Dim I As Integer
        Dim J As Integer
        Dim SCC As Integer
        Dim FCC As Integer
        Dim FCC1 As Integer
        Dim ITM As System.IO.FileInfo
        Dim FSZ As Long
        Dim INO As Long
        Dim PINO As Integer
        Dim INO1 As Integer
        Dim INO2 As Integer
        Dim FDT3 As String
        Dim PSNO As Integer
        Dim ICC As Integer
        Dim CPERR As Integer

        On Error GoTo ERR1

        For I = 1 To FDT.Length

            ' ERR1 is set again on each pass because the previous file left ERR2 or ERR3 as the
            ' active handler.
            On Error GoTo ERR1

            BKBUFFC = BKBUFF.Rows.Count

            BKBUFF.Rows.Add()

            BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString()

            SCC = 0

            ' SCC ends at the position of the last slash or backslash: for "C:\a\b.jpg" it is 5,
            ' giving FNAME "b.jpg" and FDIR "C:\a".
            For J = 1 To Len(FDT(BKBUFFC))
                If Mid(FDT(BKBUFFC), J, 1) = "\" Or Mid(FDT(BKBUFFC), J, 1) = "/" Then
                    SCC = J
                End If
            Next

            FNAME = Microsoft.VisualBasic.Right(FDT(BKBUFFC), Len(FDT(BKBUFFC)) - SCC)

            FDIR = Microsoft.VisualBasic.Left(FDT(BKBUFFC), SCC - 1)

            ' A name already in the target folder is replaced via NEWFNAME before copying, so an
            ' existing file is not overwritten.
            If FNAMECHK(PDIR(窓NO), FNAME) > 0 Then
                FNAME = NEWFNAME(PDIR(窓NO), FNAME)
            End If

            On Error GoTo ERR2

            CPERR = 0
            ' ERR2 sets CPERR and resumes at the next statement, which is how a failed copy is
            ' detected here.
            FileCopy(FDT(BKBUFFC), PDIR(窓NO) & "\" & FNAME)
            ' A file that was not copied gets no row: its row stays blank, and blank rows are skipped.
            If CPERR = 1 Then GoTo NEXTFILE

            On Error GoTo ERR1
            BKBUFF.Item(0, BKBUFFC).Value = (BKBUFFC + 1)

            BKBUFF.Item(1, BKBUFFC).Value = "0"

            ' Column 2 holds the row number padded to four digits: row index 6 is stored as
            ' "0007".
            BKBUFF.Item(2, BKBUFFC).Value = Microsoft.VisualBasic.Right("0000" & CStr(BKBUFFC + 1), 4)

            BKBUFF.Item(3, BKBUFFC).Value = FNAME

            ' Date and size come from the source path, so they must be read before the move branch
            ' below deletes it.
            FDT3 = Format(System.IO.File.GetLastWriteTime(FDT(BKBUFFC)), "yyyy/MM/dd HH:mm:ss")

            BKBUFF.Item(4, BKBUFFC).Value = FDT3

            ITM = New FileInfo(FDT(BKBUFFC))

            FSZ = ITM.Length

            FDT2 = Int(FSZ)

            BKBUFF.Item(5, BKBUFFC).Value = FDT2

            BKBUFF.Item(6, BKBUFFC).Value = "0"

            BKBUFF.Item(7, BKBUFFC).Value = "0"

            BKBUFF.Item(8, BKBUFFC).Value = "1"

            BKBUFF.Item(9, BKBUFFC).Value = ""
            BKBUFF.Item(10, BKBUFFC).Value = ""
            BKBUFF.Item(11, BKBUFFC).Value = ""
            BKBUFF.Item(12, BKBUFFC).Value = ""
            BKBUFF.Item(13, BKBUFFC).Value = ""
            BKBUFF.Item(14, BKBUFFC).Value = ""
            BKBUFF.Item(15, BKBUFFC).Value = ""
            BKBUFF.Item(16, BKBUFFC).Value = "0"   'buff_add
            BKBUFF.Item(17, BKBUFFC).Value = "0"

            On Error GoTo ERR3

            ' A WMDCOPY of 0 means the drag was a move, so the source is deleted after a
            ' successful copy; a delete failure goes to ERR3 and the copied row stays.
            If WMDCOPY = 0 And CPERR = 0 Then
                Kill(FDT(BKBUFFC))
            End If

NEXTFILE:
            BKBUFFC = BKBUFFC + 1

        Next

        FDIR = PDIR(窓NO)

        CATBUSY = 1

        Catalog.Show()

        PROCBAR.Visible = True

        For I = 0 To BKBUFF.Rows.Count - 1

            If BKBUFF.Item(0, I).Value > 0 Then

                ' The catalog name drops the last four characters, which fits the three-letter
                ' extensions DROP_EXEC keeps: "b.jpg" becomes "b.ctg".
                FDT2 = Microsoft.VisualBasic.Left(BKBUFF.Item(3, I).Value, Len(BKBUFF.Item(3, I).Value) - 4) & ".ctg"

                FCC = 0
                If Dir(FDIR & "\" & BKBUFF.Item(3, I).Value, FileAttribute.Normal) = BKBUFF.Item(3, I).Value Then FCC = 1
                FCC1 = 0
                If Dir(FDIR & "\" & "ISVCatalog\" & FDT2, FileAttribute.Normal) = FDT2 Then FCC1 = 1

                ' Progress is the share of rows visited: row 3 of 8 shows 37.
                PROCBAR.Value = Int((I / (BKBUFF.Rows.Count)) * 100)

                ' New rows have an empty column 9, so each of them whose copied file exists in
                ' FDIR gets catalog data built.
                If (Len(BKBUFF.Item(9, I).Value) < 3 Or FCC1 = 0) And FCC = 1 Then

                    FNAME = BKBUFF.Item(3, I).Value

                    PSNO = Catalog.IMGLOAD(FDIR & "\" & FNAME, 0)

                    ' The catalog goes into an ISVCatalog folder under FDIR when one exists;
                    ' otherwise it goes under WORKDIR for this window, and column 12 records that
                    ' location.
                    If Dir(FDIR & "\" & "ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                        FDT2 = FDIR & "\" & "ISVCatalog\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4)
                        FDT3 = "\ISVCatalog"
                    Else
                        FDT2 = WORKDIR(窓NO) & "\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4)
                        FDT3 = WORKDIR(窓NO)
                    End If

                    Catalog.TX2.Text = FDT2

                    Text = FDT2

                    If FNAME = "003 (2).jpg" Then
                        If System.Diagnostics.Debugger.IsAttached Then Stop
                    End If

                    If PSNO > 0 Then

                        BKBUFF.Item(6, I).Value = Catalog.PICX
                        BKBUFF.Item(7, I).Value = Catalog.PICY
                        BKBUFF.Item(8, I).Value = "1"
                        ' CRC and CODE are stored as hex strings zero-padded to 4 and 6 digits.
                        BKBUFF.Item(9, I).Value = Microsoft.VisualBasic.Right("0000" & Hex(Catalog.CRC), 4)
                        BKBUFF.Item(10, I).Value = Microsoft.VisualBasic.Right("000000" & Hex(Catalog.CODE), 6)
                        BKBUFF.Item(11, I).Value = CStr(Catalog.COLCODE)
                        BKBUFF.Item(12, I).Value = FDT3 & "\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4) & ".ctg"
                        BKBUFF.Item(13, I).Value = ""
                        BKBUFF.Item(14, I).Value = Catalog.CPAT
                        BKBUFF.Item(15, I).Value = ""   'buff_add
                        BKBUFF.Item(16, I).Value = "0"
                        BKBUFF.Item(17, I).Value = "0"

                        ICC = Catalog.IMGSAVE()
                    End If

                    ' An IMGLOAD result of 2 ends the catalog pass, leaving later rows without
                    ' catalog data.
                    If PSNO = 2 Then
                        Exit For
                    End If

                End If

            End If

        Next

        PROCBAR.Visible = False

        CATALOG_CLOSE()
        CATBUSY = 0

        INO1 = 0
        INO2 = 0
        ' Mode 1 adds a database record for each row whose column 1 is "0"; rows left blank by a
        ' failed copy have no such value and are skipped.
        If MODE = 1 Then
            For I = 0 To BKBUFF.Rows.Count - 1

                If BKBUFF.Item(1, I).Value = "0" Then

                    INO = NEWINO()

                    DBF(4, 1) = CStr(INO)

                    PINO = INO

                    ' When columns 0 and 2 match, the record's second number is its own new INO;
                    ' otherwise it takes INO2, which the first record to find INO2 at 0 fills with
                    ' its own INO.
                    If BKBUFF.Item(0, I).Value = BKBUFF.Item(2, I).Value Then
                        INO1 = INO
                        PINO = INO
                    Else
                        INO1 = INO2
                    End If

                    If INO1 = 0 Then
                        INO1 = INO
                        INO2 = INO
                    End If

                    DBF(4, 2) = CStr(INO1)

                    DBF(4, 3) = CStr(BKBUFF.Item(3, I).Value)

                    DBF(4, 4) = CStr(BKBUFF.Item(4, I).Value)

                    DBF(4, 5) = CStr(BKBUFF.Item(5, I).Value)

                    DBF(4, 6) = CStr(BKBUFF.Item(6, I).Value)   '登録時はすべて0

                    DBF(4, 7) = CStr(BKBUFF.Item(7, I).Value)

                    DBF(4, 8) = CStr(BKBUFF.Item(9, I).Value)
                    DBF(4, 9) = CStr(BKBUFF.Item(10, I).Value)
                    DBF(4, 10) = CStr(BKBUFF.Item(11, I).Value)
                    DBF(4, 11) = CStr(BKBUFF.Item(12, I).Value)
                    DBF(4, 12) = CStr(BKBUFF.Item(13, I).Value)
                    DBF(4, 13) = CStr(BKBUFF.Item(14, I).Value)

                    DBF(4, 14) = CStr(0)
                    DBF(4, 15) = CStr(0)

                    DBADDNEW_IMAGE()

                    ' NEWINONEXT is called only after DBADDNEW_IMAGE, so the next record gets its
                    ' number after this one is written.
                    NEWINONEXT(INO)

                End If

            Next
        End If

        Exit Sub

' Each handler shows two message boxes and resumes at the statement after the error, so processing
' carries on with the same file.
ERR1:
        MsgBox("[PDTtoBKBUF]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next
ERR2:
        MsgBox("[PDTtoBKBUF]ファイルCOPYERR")
        MsgBox(Err.Number & " " & Err.Description)
        CPERR = 1
        Resume Next
ERR3:
        MsgBox("[PDTtoBKBUF]ファイル削除ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next
    End Sub
End Class
