' Handles files dropped onto the PBASE panel of 窓2, chooses copy or move feedback from the key
' state and the drag mode, and routes the drop to the handler that fits. The entry sets shared
' drag flags (DRGKEY, MDCOPY) in DragEnter; DragDrop snapshots the drag state and calls DROP_EXEC.
' DROP_EXEC keeps only JPG/BMP names, brackets its work between BK14退避 and BK14復帰, and calls one
' of the DROPEX routines. PDTtoBKBUF copies files into the window's folder, records them in
' BKBUFF, builds catalog data, and with MODE 1 adds database records. BK14退避 must run before
' either BK14復帰 variant, because they read back BK1, BK3 and BK4.
Imports Microsoft.VisualBasic.Compatibility.VB6 '2014/12/10
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------------
	Private Sub PBASE_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PBASE.DragEnter
        ' DRGKEY starts from 0, so a past Shift drop does not turn this one into a copy.
        MDCOPY = 0
        DRGKEY = 0
        ' The masks are tested in rising order, so the last match wins: KS = 13 passes all three
        ' tests and ends at 3, KS = 5 ends at 2, and KS = 8 alone ends at 1.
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
        ' Only file-list data gets an effect; any other data leaves e.Effect unset, and
        ' DRAGCOPYSET is not called.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Move
            If DRGKEY = 2 Then
                e.Effect = DragDropEffects.Copy
                MDCOPY = 1
            End If
            ' MDRAG and DIRF(窓NO) override the default: for MDRAG 0 and 1, DIRF 0 to 2 copy only
            ' with DRGKEY 2 and DIRF 3 refuses. MDRAG 2 moves only into DIRF 2, and MDRAG 3
            ' refuses DIRF 2. MDRAG 3 with DIRF 3, and any other MDRAG value, keep the Move or
            ' Copy set above.
            Select Case MDRAG
                Case 0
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
                        Case 0
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 1
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 2
                            e.Effect = DragDropEffects.None
                        Case 3
                    End Select
            End Select
            DRAGCOPYSET(e)
        End If
    End Sub
    Private Sub PBASE_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PBASE.DragDrop
        Dim strFiles() As String = Nothing
        ' The False argument asks for the file list without format conversion.
        strFiles = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        MDROP = 1
        ' The W-prefixed copies hold the drag state as it was at drop time. PDTtoBKBUF reads
        ' WMDCOPY to decide whether to delete sources, after DROP_EXEC has reset MDCOPY to 0.
        WDRGNO = DRGNO
        WMDRAG = MDRAG
        WMDCOPY = MDCOPY
        WMDROP = MDROP
        ' Clearing both selection markers to -1 before the drop keeps a stale selection out of the
        ' new listing.
        SELNA(窓NO) = -1
        SELNC(窓NO) = -1
        Call DROP_EXEC(0, strFiles)
    End Sub
    '2014/03/14 DROPEXEC()の一部を処理をこのサブルーチン内で実行
    Sub DROP_EXEC(ByVal PTYP As Integer, ByVal PDT() As String)
        Dim fn As String
        Dim ext As String
        Dim c As Integer
        Dim k As Integer
        Dim RFILE(1) As String
        ' DSPSW is held at 1 for the whole drop and reset to 0 only in BK14復帰, just before the
        ' images are redrawn.
        DSPSW = 1
        処理中表示()
        '--------------------------------------------------------------------------------
        c = 0
        k = 0
		For Each fn In PDT
            ' The match uses the last three characters and exact upper or lower case, so "a.JPG"
            ' and "a.bmp" pass, but "a.Jpg" and "a.jpeg" do not.
            ext = Strings.Right(fn, 3)
			If ext = "JPG" Or ext = "jpg" Or ext = "BMP" Or ext = "bmp" Then
				c = c + 1
			End If
        Next fn
        ' Two passes: the first counts matches, and the second fills RFILE resized to exactly c
        ' entries. With c = 0, RFILE keeps its initial two empty entries.
        If c > 0 Then
            ReDim Preserve RFILE(c - 1)
			For Each fn In PDT
                ext = Strings.Right(fn, 3)
				If ext = "JPG" Or ext = "jpg" Or ext = "BMP" Or ext = "bmp" Then
                    RFILE(k) = fn
                    k = k + 1
                End If
            Next
        End If
        '.....................................
        Call BK14退避()
        ' The branches test combinations of MDRAG, DIRF(窓NO) and DRGNO that do not overlap. Only
        ' this first one requires at least one accepted image; the rest run even with c = 0.
        If MDRAG = 0 And DIRF(窓NO) < 2 And DRGNO = 0 And c > 0 Then
            Call DROPEX1(PTYP, RFILE)
        End If
        ' Together with the next test, this sends any MDRAG 1 drop into a DIRF 0 or 1 window to
        ' DROPEX1, whatever DRGNO is.
        If MDRAG = 1 And DIRF(窓NO) < 2 And DRGNO = 窓NO Then
            Call DROPEX1(PTYP, RFILE)
        End If
        If MDRAG = 1 And DIRF(窓NO) < 2 And DRGNO <> 窓NO Then
            Call DROPEX1(PTYP, RFILE)
        End If
        ' Drops into DIRF 2 or 3 windows, and MDRAG 2 or 3 drops, are handled only when PRGMODE is
        ' above 0; otherwise they reach only the reset below.
        If PRGMODE > 0 Then 'バージョン３ｘｘ
            If MDRAG = 0 And DIRF(窓NO) = 2 And DRGNO = 0 Then
                Call DROPEX2(PTYP, RFILE)
            End If
            If MDRAG = 1 And DIRF(窓NO) = 2 And DRGNO <> 窓NO Then
                Call DROPEX2(PTYP, RFILE)
            End If
            If MDRAG = 2 And DIRF(窓NO) < 2 And DRGNO <> 窓NO Then
                Call DROPEX3(RFILE)
            End If
            If MDRAG = 3 And DIRF(窓NO) < 2 And DRGNO <> 窓NO Then
                Call DROPEX3(RFILE)
            End If
            If MDRAG = 2 And DIRF(窓NO) = 2 And DRGNO = 窓NO Then
                Call DROPEX4(RFILE)
            End If
            If MDRAG = 2 And DIRF(窓NO) = 2 And DRGNO <> 窓NO Then
                Call DROPEX4(RFILE)
            End If
            If MDRAG = 2 And DIRF(窓NO) = 3 And DRGNO <> 窓NO Then
                Call DROPEX5(RFILE)
            End If
            If MDRAG = 3 And DIRF(窓NO) = 3 And DRGNO = 窓NO Then
                Call DROPEX6(RFILE)
            End If
            If MDRAG = 3 And DIRF(窓NO) = 3 And DRGNO <> 窓NO Then
                Call DROPEX6(RFILE)
            End If
        End If
        ' Clearing the drag flags ends the drag, so a later DragEnter starts from a neutral state.
        DRGNO = 0
        MDRAG = 0
        MDCOPY = 0
        MDROP = 0
        FileListBox1.Refresh()
        ' PRM1 = 1 also lays out the picture area again, and PRM2 = 0 is passed on to 画像表示.
        Call BK14復帰(1, 0)
        Call 選択解除()
        Call 両窓BUFF連動()
        DATA変更F = 1
        Call DirModeCHK(2, 0, PDIR(窓NO))
        Call STATUS表示()
        処理中消去()
    End Sub
    '--------------------------------------------------------------------------------
	Sub BK14退避()
        ' BK1 is the sort flag, BK3 the selected buffer and BK4 the scroll position. BK4 is raised
        ' to at least 1, so a restored scroll value of 0 becomes 1.
        BK1 = 並FLG
        BK2 = 0
        BK3 = BUFFSEL
        BK4 = VSB.Value
        If BK4 < 1 Then BK4 = 1
        BKBUFFC = 0
        Call 退避BUFF初期設定()
        WSYSF = 0
		' Sorting BUFF by column C00 gives the handlers a fixed ascending order. The saved sort is
		' applied again from BK1 in BK14復帰.
		BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
    End Sub
    '--------------------------------------------------------------------------------
    Sub BK14復帰(ByVal PRM1 As Integer, ByVal PRM2 As Integer)
        復帰F1 = PRM1
        復帰F2 = PRM2
        INSEL = 0
		並FLG = BK1
        ' Sorts back to the saved order, renumbers, optionally compacts blocks with BLK寄せ, and
        ' rebuilds the table before BUFFSEL is restored.
        Call SORT_EXE(BK1, 1)
        Call 順列表示(1)
        If BLKOUTF = 1 Then
            Call BLK寄せ()
        End If
        BBTBLSET()
        BUFFSEL = BK3
		'------------------------------------------BK1の退避！！
		WSYSF = 1 '---１の退避直前に入れて見た・・
        If PRM1 = 1 Then
            Call PIC画面配置()
        End If
        ' The scroll value is clamped to the new maximum: with BK4 = 40 and a maximum of 25, the
        ' value becomes 25. When VSBASE is hidden, both the maximum and the value are forced to 1.
        ' VSBSF is 1 only while the value is being set.
        If IMGCNT > 0 Then
            VSBSF = 1
            If VSB.Maximum < BK4 Then BK4 = VSB.Maximum
            If VSBASE.Visible = False Then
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
        ' DSPSW goes back to 0 here, right before drawing, ending the busy state that DROP_EXEC
        ' set.
        DSPSW = 0
        Call 画像表示(PRM2)
        If WOPENF(6) = 1 Then  '履歴
            Call 仮置きINSELSET()
        End If
    End Sub
    '--------------------------------------------------------------------------------
    Sub BK14復帰INSEL()
        ' Same restore as BK14復帰 but without the layout or scroll steps. It sorts with BK1 + 20
        ' and a second argument of 0, and redraws through 画像表示INSEL.
        INSEL = 0
		並FLG = BK1
        Call SORT_EXE(BK1 + 20, 0)
        Call 順列表示(1)
        If BLKOUTF = 1 Then
            Call BLK寄せ()
        End If
        BBTBLSET()
		WSYSF = 1 '---１の退避直前に入れて見た・・
        BUFFSEL = BK3
        Call 画像表示INSEL()
        If WOPENF(6) = 1 Then  '履歴
            Call 仮置きINSELSET()
        End If
    End Sub
    '----------------------------------------------------------------------
    Sub PDTtoBKBUF(ByVal FDT() As String, ByVal MODE As Integer)
        Dim fn As String
        Dim sdt As String
		Dim i As Integer
        Dim j As Integer, k As Integer, l As Integer, m As Integer, n As Integer
        Dim Ctldat As Long
        Dim fi As System.IO.FileInfo
        Dim sz As Long
        Dim f As Integer
        Dim CPERR As Integer
        On Error GoTo ERR_EXIT
        ' Each FDT entry is read at index BKBUFFC, the index of the row just added, so file
        ' entries and BKBUFF rows stay paired by index.
        For j = 1 To FDT.Length
            ' Set again at the top of each pass because a failed copy jumps to NEXTFILE with
            ' ERR_FILECOPY still active.
            On Error GoTo ERR_EXIT
            BKBUFFC = BKBUFF.Rows.Count
            BKBUFF.Rows.Add()
            BKBUFF.Rows(BKBUFFC).HeaderCell.Value = (BKBUFFC).ToString
            k = 0
            ' k ends at the last "\" or "/", so for "C:\a\b.jpg" FNAME is "b.jpg" and FDIR is
            ' "C:\a".
            For l = 1 To Len(FDT(BKBUFFC))
                If Mid(FDT(BKBUFFC), l, 1) = "\" Or Mid(FDT(BKBUFFC), l, 1) = "/" Then
                    k = l
                End If
            Next l
            FNAME = Strings.Right(FDT(BKBUFFC), Len(FDT(BKBUFFC)) - k)
            FDIR = Strings.Left(FDT(BKBUFFC), k - 1)
            ' When the name already exists in the target folder, NEWFNAME supplies another name,
            ' and the copy and the row both use it.
            m = FNAMECHK(PDIR(窓NO), FNAME)
            If m > 0 Then
                FNAME = NEWFNAME(PDIR(窓NO), FNAME)
            End If
            ' Under ERR_FILECOPY, a copy failure reports the error, sets CPERR to 1 and resumes at
            ' the test below.
            On Error GoTo ERR_FILECOPY
            CPERR = 0
            FileCopy(FDT(BKBUFFC), PDIR(窓NO) & "\" & FNAME)
            ' A file that was not copied gets no row: its row stays blank, and blank rows are skipped.
            If CPERR = 1 Then GoTo NEXTFILE
            On Error GoTo ERR_EXIT
            ' Column 0 holds the 1-based position and column 2 the same number padded to four
            ' digits: row index 6 gives 7 and "0007". Columns 6 to 17 start blank or 0 until the
            ' catalog pass fills them.
            BKBUFF.Item(0, BKBUFFC).Value = BKBUFFC + 1
            BKBUFF.Item(1, BKBUFFC).Value = 0
            BKBUFF.Item(2, BKBUFFC).Value = Strings.Right("0000" & CStr(BKBUFFC + 1), 4)
            BKBUFF.Item(3, BKBUFFC).Value = FNAME
            ' Date and size are read from the source path, which still exists at this point
            ' because any delete happens after the row is filled.
            sdt = Format(System.IO.File.GetLastWriteTime(FDT(BKBUFFC)), "yyyy/MM/dd HH:mm:ss")
            BKBUFF.Item(4, BKBUFFC).Value = sdt
            fi = New System.IO.FileInfo(FDT(BKBUFFC))
            sz = fi.Length
            fn = Int(sz)
            BKBUFF.Item(5, BKBUFFC).Value = fn
            BKBUFF.Item(6, BKBUFFC).Value = 0
            BKBUFF.Item(7, BKBUFFC).Value = 0
            BKBUFF.Item(8, BKBUFFC).Value = 1
            BKBUFF.Item(9, BKBUFFC).Value = ""
            BKBUFF.Item(10, BKBUFFC).Value = ""
            BKBUFF.Item(11, BKBUFFC).Value = ""
            BKBUFF.Item(12, BKBUFFC).Value = ""
            BKBUFF.Item(13, BKBUFFC).Value = ""
            BKBUFF.Item(14, BKBUFFC).Value = ""
            BKBUFF.Item(15, BKBUFFC).Value = ""
            BKBUFF.Item(16, BKBUFFC).Value = 0
            BKBUFF.Item(17, BKBUFFC).Value = 0
            On Error GoTo ERR_FILEKILL
            ' A move is a copy followed by deleting the source. The source is deleted only when
            ' WMDCOPY is 0 and the copy succeeded.
            If WMDCOPY = 0 And CPERR = 0 Then
                Kill(FDT(BKBUFFC))
            End If
NEXTFILE:
            BKBUFFC = BKBUFFC + 1
        Next j
        ' From here FDIR is the target folder, so the catalog pass below looks for the copied
        ' files, not the sources.
        FDIR = PDIR(窓NO)
        CATBUSY = 1 '処理に「カタログ」を使用している状態
        Call Catalog.Show()
        PROCBAR.Visible = True
        '---------------------------------------------------------------------------------------------------'2014/12/07
        For j = 0 To BKBUFF.Rows.Count - 1
            If BKBUFF.Item(0, j).Value > 0 Then
                fn = Strings.Left(BKBUFF.Item(3, j).Value, Len(BKBUFF.Item(3, j).Value) - 4) & ".ctg"
                k = 0
                If Dir(FDIR & "\" & BKBUFF.Item(3, j).Value) = BKBUFF.Item(3, j).Value Then
                    k = 1
                End If
                l = 0
                If Dir(FDIR & "\ISVCatalog\" & fn) = fn Then
                    l = 1
                End If
                ' Progress is the integer percent of rows passed: row 3 of 8 shows 37.
                PROCBAR.Value = Int(j / BKBUFF.Rows.Count * 100)
                If (Len(BKBUFF.Item(9, j).Value) < 3 Or l = 0) And k = 1 Then
                    FNAME = BKBUFF.Item(3, j).Value
                    m = Catalog.IMGLOAD(FDIR & "\" & FNAME, 0)
                    '-----------------------------------------------------------------------------------------------
                    If Dir(FDIR & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                        fn = FDIR & "\ISVCatalog\" & Strings.Left(FNAME, Len(FNAME) - 4)
                        sdt = "\ISVCatalog"
                    Else
                        fn = WORKDIR(窓NO) & "\" & Strings.Left(FNAME, Len(FNAME) - 4)
                        sdt = WORKDIR(窓NO)
                    End If
                    Catalog.TX2.Text = fn
                    Me.Text = fn
                    '-----------------------------------------------------------------------------------------------
                    If FNAME = "003 (2).jpg" Then
                        If System.Diagnostics.Debugger.IsAttached Then Stop
                        i = 0
                    End If
                    ' m above 0 means IMGLOAD succeeded, and its results fill the row. m = 2 also
                    ' ends the pass after this row.
                    If m > 0 Then
                        '------------------------------------------------------------
                        BKBUFF.Item(6, j).Value = Catalog.PICX
                        BKBUFF.Item(7, j).Value = Catalog.PICY
                        BKBUFF.Item(8, j).Value = 1 '有効
                        ' Right keeps the last digits, so a CRC of &HAB gives "00AB", and longer
                        ' hex values keep only their low four digits. Column 10 works the same way
                        ' with six digits.
                        BKBUFF.Item(9, j).Value = Strings.Right("0000" & Hex(Catalog.CRC), 4)
                        BKBUFF.Item(10, j).Value = Strings.Right("000000" & Hex(Catalog.CODE), 6)
                        BKBUFF.Item(11, j).Value = Catalog.COLCODE
                        BKBUFF.Item(12, j).Value = sdt & "\" & Strings.Left(FNAME, Len(FNAME) - 4) & ".ctg"
                        BKBUFF.Item(13, j).Value = ""
                        BKBUFF.Item(14, j).Value = Catalog.CPAT
                        BKBUFF.Item(15, j).Value = ""
                        BKBUFF.Item(16, j).Value = 0
                        BKBUFF.Item(17, j).Value = 0
                        '---------------------------------2014/07/13
                        '理由　“デルタ窓にドロップされた画像はカタログファイルが正しくなかった"
                        '---------------------------------
                        i = Catalog.IMGSAVE()
                        '---------------------------------
                        '-----------------------------------------------------------------------------------------------
                    End If
                    If m = 2 Then Exit For
                End If
            End If
        Next j
        PROCBAR.Visible = False
        ' The catalog window is closed and CATBUSY cleared before database writes, whether the
        ' pass ended normally or through m = 2.
        CATALOG_CLOSE()
        CATBUSY = 0 '処理に「カタログ」を使用している状態
        Dim dbx As Long
        Dim znox As Integer
        Dim skx As Integer
        f = 0
        skx = 0
        If MODE = 1 Then
            For j = 0 To BKBUFF.Rows.Count - 1
                ' Only filled rows with column 1 equal to 0 are registered, and every row filled
                ' above has 0.
                If BKBUFF.Item(0, j).Value > 0 And BKBUFF.Item(1, j).Value = 0 Then
                    ' A new id is taken for every row, and f keeps the first one. Every record of
                    ' this drop gets that first id in DBF(4, 2).
                    dbx = NEWINO()
                    DBF(4, 1) = dbx
                    skx = dbx
                    If BKBUFF.Item(0, j).Value = BKBUFF.Item(2, j).Value Then
                        skx = dbx
                    Else
                        skx = f
                    End If
                    If skx = 0 Then skx = dbx
                    If f = 0 Then f = dbx
                    DBF(4, 2) = f
                    DBF(4, 3) = BKBUFF.Item(3, j).Value
                    DBF(4, 4) = BKBUFF.Item(4, j).Value
                    DBF(4, 5) = BKBUFF.Item(5, j).Value
                    DBF(4, 6) = BKBUFF.Item(6, j).Value
                    DBF(4, 7) = BKBUFF.Item(7, j).Value
                    DBF(4, 8) = BKBUFF.Item(9, j).Value
                    DBF(4, 9) = BKBUFF.Item(10, j).Value
                    DBF(4, 10) = BKBUFF.Item(11, j).Value
                    DBF(4, 11) = BKBUFF.Item(12, j).Value
                    DBF(4, 12) = BKBUFF.Item(13, j).Value
                    DBF(4, 13) = BKBUFF.Item(14, j).Value
                    DBF(4, 14) = 0
                    DBF(4, 15) = 0
                    ' DBF row 4 is the staging record that DBADDNEW_IMAGE writes. NEWINONEXT then
                    ' moves on from the id just used.
                    DBADDNEW_IMAGE()
                    NEWINONEXT(dbx)
                End If
            Next j
        End If
        ' Exit Sub keeps normal flow out of the error handlers below.
        Exit Sub
ERR_EXIT:
        MsgBox("[PDTtoBKBUF]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        ' Resume Next carries on at the line after the one that failed, so one bad file leaves the
        ' loop running.
        Resume Next
ERR_FILECOPY:
        MsgBox("[PDTtoBKBUF]ファイルCOPYERR")
        MsgBox(Err.Number & " " & Err.Description)
        CPERR = 1
        Resume Next
' A failed delete is only reported. The copy and its row stay, so a move can leave the file in
' both folders.
ERR_FILEKILL:
        MsgBox("[PDTtoBKBUF]ファイル削除ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next
    End Sub
End Class
