' Menu handlers for one image-list window, all working on the rows of the BUFF grid. Column 8
' marks the rows a command acts on, column 3 holds the file name, and columns 16 and 17 index
' folder paths in ListBox4. Rotate, flip and forced-catalog commands send the marked rows through
' the Catalog form. Each image is reloaded, and its outputs are written to WORKDIR(窓NO) before the
' originals are replaced. Other commands group similar rows under one BLK number, rename marked
' files to a numbered series, or mark duplicates. Each command then redraws the view, syncs both
' windows' buffers and, when open, the temporary tray.
Option Strict Off
Option Explicit On

Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called by CATALOG再作成 after its first pass and before any original file is deleted or
    ''' replaced, so Catalog is gone before those files are touched.
    ''' </summary>
    Public Sub CATALOG_CLOSE()
        ' Loads the placeholder Non.JPG with mode 0 before the five picture boxes and the form are
        ' disposed.
        Catalog.IMGLOAD(PRGDIR + "\Non.JPG", 0)
        Catalog.PIC0.Dispose()
        Catalog.PIC1.Dispose()
        Catalog.PIC2.Dispose()
        Catalog.PIC3.Dispose()
        Catalog.PIC4.Dispose()

        Catalog.Close()
        Catalog.Dispose()
    End Sub
    '--------------------------------------------------------------
    ' 右90度回転
    '--------------------------------------------------------------
    Private Sub 右90回転ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 右90回転ToolStripMenuItem.Click

        ' The four rotate and flip handlers differ only in the mode they pass, 1 to 4, which
        ' matches the table in CATALOG再作成. Each acts on the rows marked in column 8 and does
        ' nothing when INSEL is 0 or less.
        CATALOG再作成(1)

    End Sub
    '--------------------------------------------------------------
    ' 左90度回転
    '--------------------------------------------------------------
    Private Sub 左90回転ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 左90回転ToolStripMenuItem.Click

        CATALOG再作成(2)

    End Sub
    '--------------------------------------------------------------
    ' 左右反転
    '--------------------------------------------------------------
    Private Sub 左右反転ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 左右反転ToolStripMenuItem.Click

        CATALOG再作成(3)

    End Sub
    '--------------------------------------------------------------
    ' 上下反転
    '--------------------------------------------------------------
    Private Sub 上下反転ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 上下反転ToolStripMenuItem.Click

        CATALOG再作成(4)

    End Sub
    '--------------------------------------------------------------
    ' 類似画BLK登録
    '--------------------------------------------------------------
    Private Sub 類似画BLK登録ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 類似画BLK登録ToolStripMenuItem.Click


        ' Centres the dialog on this form. With Left 100, Width 800 and a dialog width of 300, its
        ' left edge is 100 + 400 - 150 = 350.
        Dim cx As 同一画像条件 = 同一画像条件

        Dim p1 As New Point(CType(Me.Left + Me.Width / 2 - 同一画像条件.Width / 2, Integer), CType(Me.Top + Me.Height / 2 - 同一画像条件.Height / 2, Integer))
        cx.Location = p1

        同一画像条件.ShowDialog()

        Dim n1 As Integer
        Dim n2 As Integer
        Dim n3 As Integer
        Dim n4 As Integer
        Dim n5 As Integer


        Dim w0 As Integer
        Dim w1 As String
        Dim w2 As String
        Dim w3 As String

        Dim wk1 As String
        Dim wk2 As String
        Dim wk3 As String
        Dim wk4 As String

        Dim wrc As Integer
        Dim wkrc As Integer
        Dim sr As Integer

        sr = RP0
        'RP0, RP1, RP2, RP3, RP4, RP5, RP6, RP7
        処理中表示()
        ' Column 8 is reused here as a joined-a-group flag, so every row starts out ungrouped.
        For i = 0 To BUFF.Rows.Count - 1
            BUFF(8, i).Value = 0
        Next

        wrc = 0
        sr = RP0
        PROCBAR.Visible = True

        For i = 0 To BUFF.Rows.Count - 1
            ' Progress runs from 0 to 99. With 50 rows, the last row gives Int(49 / 50 * 100) =
            ' 98.
            PROCBAR.Value = Int(CDbl(i) / CDbl(BUFF.Rows.Count) * CDbl(100))

            wk1 = BUFF(5, i).Value    'サイズ
            wk2 = BUFF(6, i).Value    '横サイズ
            wk3 = BUFF(7, i).Value    '縦サイズ
            wk4 = BUFF(9, i).Value    'CRC
            w1 = BUFF(10, i).Value     'COLOR
            w2 = BUFF(11, i).Value     'HASH
            n1 = BUFF(2, i).Value     'BLK

            ' Only unjoined rows act as group heads, and rows already joined are skipped as
            ' candidates. The head row itself is never flagged.
            If BUFF(8, i).Value = 0 Then                  'BLKなし
                For j = i + 1 To BUFF.Rows.Count - 1
                    ' sr starts at the required match count RP0 and drops by one for each enabled
                    ' criterion (RP1 to RP5 above 0) that matches.
                    sr = RP0
                    If BUFF(8, j).Value = 0 Then                  'BLKなし
                        If RP1 > 0 Then
                            If BUFF(5, j).Value = wk1 Then sr = sr - 1    'サイズ
                        End If
                        If RP2 > 0 Then
                            If BUFF(6, j).Value = wk2 And BUFF(7, j).Value = wk3 Then sr = sr - 1    '横サイズ&縦サイズ
                        End If
                        If RP3 > 0 Then
                            If BUFF(9, j).Value = wk4 Then sr = sr - 1    'CRC
                        End If
                        If RP4 > 0 Then
                            If BUFF(10, j).Value = w1 Then sr = sr - 1    'COLOR
                        End If
                        If RP5 > 0 Then
                            If BUFF(11, j).Value = w2 Then sr = sr - 1    'hash
                        End If
                        ' The candidate joins only when the matches equal RP0 exactly. With RP0 =
                        ' 2 and three matching criteria, sr ends at -1 and the row is left alone.
                        If sr = 0 Then

                            ' The candidate takes the head's BLK number and the head's column 16
                            ' folder index, and is flagged so later heads skip it.
                            BUFF(2, j).Value = n1
                            BUFF(8, j).Value = 1
                            BUFF(16, j).Value = BUFF(16, i).Value
                            wrc = wrc + 1

                        End If
                    End If
                Next
            End If
        Next

        ' The current sort key is saved from 並FLG. The grid is sorted with keys 20 and then 22 so
        ' that column 0 can be renumbered in that order, and afterwards the saved key plus 20 is
        ' applied again.
        wkrc = 並FLG
        WSYSF = 0
        SORT_EXE(20, 0)
        SORT_EXE(22, 0)

        n5 = 1
        ' Renumbers column 0 from 1 in the sorted order and clears the column 8 flags used during
        ' grouping.
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(CDbl(i) / CDbl(BUFF.Rows.Count) * CDbl(100))
            BUFF(0, i).Value = n5    'No
            BUFF(8, i).Value = 0
            n5 = n5 + 1
        Next

        SORT_EXE(wkrc + 20, 0)
        WSYSF = 1

        PROCBAR.Visible = False

        If DSPSW = 0 Then 画像表示(0)
        両窓BUFF連動()

        ' The tray is redrawn with the routine for this window's number, 1 or 2.
        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then 仮置きトレイ.画面再描写1()
            If 窓NO = 2 Then 仮置きトレイ.画面再描写2()
        End If

        処理中消去()

        MsgBox("類似画登録 " & CStr(wrc) & " 件登録しました。")

    End Sub

    Private Sub 名前連番変更ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 名前連番変更ToolStripMenuItem.Click
        Dim cx As 連番入力 = 連番入力

        Dim p1 As New Point(CType(Me.Left + Me.Width / 2 - 連番入力.Width / 2, Integer), CType(Me.Top + Me.Height / 2 - 連番入力.Height / 2, Integer))
        cx.Location = p1

        連番入力.ShowDialog()

        ' Renaming runs only when the dialog sets INPF above 0.
        If 連番入力.INPF > 0 Then 連番変更()
    End Sub
    ''' <summary>
    ''' Renames every marked file to the prefix in TextBox1 followed by a counter. The counter
    ''' starts at TextBox2 and is zero-padded to that field's length. The image, its ISVCatalog .ctg
    ''' and its work-folder .ctg are each moved by copy-then-delete.
    ''' </summary>
    Public Sub 連番変更()
        Dim w0 As String = 連番入力.TextBox1.Text
        Dim w1 As String = 連番入力.TextBox2.Text
        Dim wb As Integer
        Dim wn As Integer
        ' w2 is the starting number and w3 the digit width, so "007" gives 7 and width 3.
        Dim w2 As Integer = Val(w1)
        Dim w3 As Integer = Len(w1)
        Dim w4 As String
        Dim w5 As String
        Dim w6 As String
        Dim w7 As Integer
        Dim w8 As Integer
        Dim wa0 As String
        Dim wa1 As String
        Dim wrc As Integer

        処理中表示()
        PROCBAR.Visible = True

        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(CDbl(i) / CDbl(BUFF.Rows.Count) * CDbl(100))
            ' Only marked rows are renamed, in grid order, and the counter advances once per
            ' renamed row.
            If BUFF(8, i).Value > 0 Then

                w4 = BUFF(3, i).Value
                ' The last four characters are taken as the extension and kept unchanged.
                w5 = Microsoft.VisualBasic.Strings.Right(w4, 4)
                w4 = Microsoft.VisualBasic.Strings.Left(w4, Len(w4) - 4)

                ' Prefix "img", counter 7 and width 3 give "img007". A counter wider than the
                ' field keeps only its last digits, so 1000 at width 3 gives "000".
                w6 = w0 & Microsoft.VisualBasic.Strings.Right("0000000000" & CStr(w2), w3)
                FNAME = w6 & w5

                ' Column 17 indexes the source folder and column 16 the destination folder.
                w7 = BUFF(16, i).Value
                w8 = BUFF(17, i).Value
                wa0 = ListBox4.Items(w7)
                wa1 = ListBox4.Items(w8)

                '同一FFNAMEチェック
                If FNAMECHK(wa0, FNAME) > 0 Then FNAME = NEWFNAME(wa0, FNAME)     '同一ファイル名あり→新ファイル名作成
                ' w6 is taken again from FNAME because NEWFNAME may have replaced it after a name
                ' clash in the destination.
                w6 = Microsoft.VisualBasic.Strings.Left(FNAME, Len(FNAME) - 4)

                ' Each file step gets its own handler and a failed step is retried. A copy that
                ' keeps failing ends the batch, so the original is not deleted.
                On Error GoTo LOOP0
                FileCopy(wa1 & "\" & w4 & w5, wa0 & "\" & w6 & w5)
                On Error GoTo LOOP1
                ' The source image is deleted only after its copy to the new name has been made.
                Kill(wa1 & "\" & w4 & w5)

                ' Dir returns the bare file name when the file exists, so an equal result means
                ' the old .ctg is present.
                If Dir(wa1 & "\ISVCatalog\" & w4 & ".ctg", FileAttribute.Normal) = w4 & ".ctg" Then
                    On Error GoTo LOOP2
                    FileCopy(wa1 & "\ISVCatalog\" & w4 & ".ctg", wa0 & "\ISVCatalog\" & w6 & ".ctg")
                    On Error GoTo LOOP3
                    Kill(wa1 & "\ISVCatalog\" & w4 & ".ctg")
                End If

                ' The work-folder .ctg is renamed inside the same folder, again by copy and
                ' delete.
                If Dir(WORKDIR(窓NO) & "\" & w4 & ".ctg", FileAttribute.Normal) = w4 & ".ctg" Then
                    On Error GoTo LOOP4
                    FileCopy(WORKDIR(窓NO) & "\" & w4 & ".ctg", WORKDIR(窓NO) & "\" & w6 & ".ctg")
                    On Error GoTo LOOP5
                    Kill(WORKDIR(窓NO) & "\" & w4 & ".ctg")
                End If

                ' This handler stays active into the next row's name and folder lookups, so their
                ' errors also report and carry on. For the first row those lookups run before any
                ' handler is set.
                On Error GoTo LOOP6

                BUFF(3, i).Value = w6 & w5
                ' Column 12 holds a path relative to the image folder when the destination has an
                ' ISVCatalog folder. Otherwise it holds a full path in the work folder.
                BUFF(12, i).Value = If(Dir(wa0 & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog", "\ISVCatalog", WORKDIR(窓NO)) & "\" & w6 & ".ctg"
                BUFF(8, i).Value = 0
                ' Each renamed row is unmarked and removed from the INSEL count.
                INSEL -= 1

                For j = 0 To 17
                    BUFF(j, i).Style.BackColor = Color.White
                Next

                ' The next number is written back to the dialog so that it shows the following
                ' value.
                w2 = w2 + 1
                連番入力.TextBox2.Text = Microsoft.VisualBasic.Strings.Right("0000000000" & CStr(w2), w3)

            End If
        Next
' Reached after the loop or when LOOP0 abandons the batch, and refreshes the file list, folder
' mode, status, view, both buffers and the tray either way.
LOOPEND:
        PROCBAR.Visible = False

        FileListBox1.Refresh()
        DirModeCHK(1, 0, PDIR(窓NO))

        STATUS表示()
        If DSPSW = 0 Then 画像表示(0)

        'BUFF, LIST1とCATALOGの連動BUFF同士連動
        両窓BUFF連動()

        DATA変更F = 1

        If WOPENF(6) = 1 Then
            仮置きトレイ.選択画削除()
            仮置きトレイ.画面再描写()
        End If

        処理中消去()
        Exit Sub

' wrc counts failures across all six handlers together; below 100 the step is retried.
LOOP0:
        ' wrc is never reset after a success, so the 100 retries are shared by the whole run. It
        ' goes back to 0 only when a handler gives up.
        If wrc < 100 Then
            wrc = wrc + 1
            Resume
        Else
            MsgBox("[連番変更ERR1]ERR")
            wrc = 0
            Resume LOOPEND
        End If

LOOP1:
        ' On giving up, Resume Next skips the failed delete, leaving the source file in place, and
        ' renaming continues.
        If wrc < 100 Then
            wrc = wrc + 1
            Resume
        Else
            MsgBox("[連番変更ERR2]ERR")
            wrc = 0
            Resume Next
        End If

LOOP2:
        If wrc < 100 Then
            wrc = wrc + 1
            Resume
        Else
            MsgBox("[連番変更ERR3]ERR")
            wrc = 0
            Resume Next
        End If

LOOP3:
        If wrc < 100 Then
            wrc = wrc + 1
            Resume
        Else
            MsgBox("[連番変更ERR4]ERR")
            wrc = 0
            Resume Next
        End If

LOOP4:
        If wrc < 100 Then
            wrc = wrc + 1
            Resume
        Else
            MsgBox("[連番変更ERR5]ERR")
            wrc = 0
            Resume Next
        End If

LOOP5:
        If wrc < 100 Then
            wrc = wrc + 1
            Resume
        Else
            MsgBox("[連番変更ERR6]ERR")
            wrc = 0
            Resume Next
        End If

LOOP6:
        ' Grid updates are not retried, so the failing statement is reported and skipped.
        MsgBox("[連番変更ERR7]ERR")
        wrc = 0
        Resume Next

    End Sub

    ''' <summary>
    ''' Compacts the nonzero column C08 values into 1, 2, 3 in row order, so 0, 5, 0, 2 becomes 0,
    ''' 1, 0, 2.
    ''' </summary>
    Private Sub 再選択ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 再選択ToolStripMenuItem.Click
        Dim cn As Integer
        Dim nn As Integer

        処理中表示()

        nn = 1

        For i = 0 To BUFF.Rows.Count - 1
            If BUFF("C08", i).Value > 0 Then
                BUFF("C08", i).Value = nn
                nn = nn + 1
            End If
        Next
        処理中消去()
    End Sub
    ''' <summary>
    ''' Marks duplicate images for selection without deleting any. A later row is a duplicate of a
    ''' head row when at least RP0 enabled criteria match.
    ''' </summary>
    Private Sub 同一画像削除ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 同一画像削除ToolStripMenuItem.Click


        Dim n1 As Integer
        Dim n2 As Integer
        Dim n3 As Integer
        Dim n4 As Integer
        Dim n5 As Integer


        Dim w0 As Integer
        Dim w1 As String
        Dim w2 As String
        Dim w3 As String

        Dim wk1 As String
        Dim wk2 As String
        Dim wk3 As String
        Dim wk4 As String

        Dim sr As Integer

        処理中表示()

        For i = 0 To BUFF.Rows.Count - 1
            BUFF(8, i).Value = 0
        Next

        w0 = 0
        sr = 0

        PROCBAR.Visible = True

        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(CDbl(i) / CDbl(BUFF.Rows.Count) * CDbl(100))

            wk1 = BUFF(5, i).Value    'サイズ
            wk2 = BUFF(6, i).Value    '横サイズ
            wk3 = BUFF(7, i).Value    '縦サイズ
            wk4 = BUFF(9, i).Value    'CRC
            w1 = BUFF(10, i).Value     'COLOR
            w2 = BUFF(11, i).Value     'HASH
            n1 = BUFF(2, i).Value     'BLK

            If BUFF(8, i).Value = 0 Then                  'BLKなし
                ' Candidates are tested even when already marked, so a later matching head
                ' overwrites an earlier mark.
                For j = i + 1 To BUFF.Rows.Count - 1
                    n4 = 0
                    If RP1 > 0 Then
                        If BUFF(5, j).Value = wk1 Then n4 = n4 + 1    'サイズ
                    End If
                    If RP2 > 0 Then
                        If BUFF(6, j).Value = wk2 And BUFF(7, j).Value = wk3 Then n4 = n4 + 1    '横サイズ&縦サイズ
                    End If
                    If RP3 > 0 Then
                        If BUFF(9, j).Value = wk4 Then n4 = n4 + 1    'CRC
                    End If
                    If RP4 > 0 Then
                        If BUFF(10, j).Value = w1 Then n4 = n4 + 1    'CODE
                    End If
                    If RP5 > 0 Then
                        If BUFF(11, j).Value = w2 Then n4 = n4 + 1    'COLCODE
                    End If
                    ' The test here is "at least RP0", unlike the exact count used for BLK
                    ' registration. With RP0 = 2 and size and CRC both enabled and equal, the row
                    ' matches.
                    If n4 >= RP0 Then    '一致数が設定数以上なら
                        ' A match with a different BLK number is only counted in sr. It gets mark
                        ' 1 so it cannot become a head, and that mark is cleared afterwards.
                        If BUFF(2, j).Value <> n1 Then
                            sr = sr + 1
                            BUFF(8, j).Value = 1    'BLKNOが異なるものをMAKE
                        Else
                            w0 = w0 + 1
                            ' Same-BLK duplicates get marks 2, 3, 4 and so on, which stay nonzero
                            ' and therefore selected.
                            BUFF(8, j).Value = w0 + 1
                        End If
                    End If
                Next
            End If
        Next
        ' Only the temporary mark 1 is cleared, which leaves the same-BLK duplicates as the
        ' selection.
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(CDbl(i) / CDbl(BUFF.Rows.Count) * CDbl(100))

            If BUFF(8, i).Value = 1 Then BUFF(8, i).Value = 0
        Next

        PROCBAR.Visible = False

        ' INSEL is set to the number of duplicates marked.
        INSEL = w0
        STATUS表示()
        If w0 = 0 And sr = 0 Then MsgBox("同一画像なし")
        If w0 > 0 Then 画像表示INSEL()

        If sr > 0 Then MsgBox("BLK化されていない同一画像が " & CStr(sr) & " 件あります。BLK化してから再度選択して下さい。")

        処理中消去()

    End Sub

    Private Sub 強制PAT作成読込ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles 強制PAT作成読込ToolStripMenuItem1.Click
        処理中表示()
        CATALOG再作成(0)
        処理中消去()
    End Sub
    ''' <summary>
    ''' First pass, with CATBUSY set: each marked image is loaded through Catalog with mode MD. The
    ''' transformed image (MD above 0) and the new .ctg are saved to the work folder, and the row's
    ''' date, size, dimensions and codes are refreshed. Second pass, after Catalog is closed: old
    ''' files are deleted and the work-folder copies are placed in the destination folder.
    ''' </summary>
    Public Sub CATALOG再作成(ByVal MD As Integer)
        'MD = 0: PAT作成変更
        '   = 1: 右90回転
        '   = 2: 左90回転
        '   = 3: 左右反転
        '   = 4: 上下反転
        Dim w1 As String
        Dim w2 As String
        Dim n1 As Integer
        Dim n3 As Integer
        Dim n4 As Integer
        Dim w5 As String
        Dim w6 As String
        Dim TOUROKU As System.IO.FileInfo
        Dim FILEL As Long

        'INSEL<=0なら終了
        If INSEL <= 0 Then Exit Sub

        PROCBAR.Visible = True

        ' CATBUSY is 1 only while Catalog is in use and is cleared right after CATALOG_CLOSE.
        CATBUSY = 1

        Catalog.Show()

        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(CDbl(i) / CDbl(BUFF.Rows.Count) * CDbl(100))
            If BUFF(8, i).Value > 0 Then
                FNAME = BUFF(3, i).Value
                n3 = BUFF(16, i).Value
                n4 = BUFF(17, i).Value
                w5 = ListBox4.Items(n3)
                w6 = ListBox4.Items(n4)
                ' The .ctg name is the image name with its last four characters replaced, so a.jpg
                ' becomes a.ctg.
                w1 = Microsoft.VisualBasic.Strings.Left(FNAME, Len(FNAME) - 4) & ".ctg"
                n1 = Catalog.IMGLOAD(w6 & "\" & FNAME, MD)
                ' Only rotate and flip modes save a new image. Replacing backslashes with the
                ' platform separator changes nothing on Windows.
                If MD > 0 Then Catalog.PIC0.Image.Save(Replace(WORKDIR(窓NO) & "\" & FNAME, "\", IO.Path.DirectorySeparatorChar))
                Catalog.PIC1.Image.Save(Replace(WORKDIR(窓NO) & "\" & w1, "\", IO.Path.DirectorySeparatorChar))

                Dim srcPath As String = w6 & "\" & FNAME
                ' Date and size come from the transformed work-folder copy when one was written,
                ' otherwise from the original.
                If MD > 0 Then srcPath = WORKDIR(窓NO) & "\" & FNAME
                w2 = Format(IO.File.GetLastWriteTime(srcPath), "yyyy/MM/dd HH:mm:ss")
                BUFF(4, i).Value = w2
                TOUROKU = New System.IO.FileInfo(srcPath)
                FILEL = TOUROKU.Length
                w2 = Int(FILEL)    'サイズ
                BUFF(5, i).Value = w2    'サイズ
                BUFF(6, i).Value = Catalog.PICX    'X
                BUFF(7, i).Value = Catalog.PICY    'Y

                ' The CRC is shown as 4 hex digits and CODE as 6, zero-padded on the left. A CRC
                ' of 26 becomes "001A", and longer hex keeps only its last digits.
                BUFF(9, i).Value = Microsoft.VisualBasic.Strings.Right("0000" & Hex(Catalog.CRC), 4)     'CRC
                BUFF(10, i).Value = Microsoft.VisualBasic.Strings.Right("000000" & Hex(Catalog.CODE), 6)     'COLOR
                BUFF(11, i).Value = Catalog.COLCODE     'HASH
            End If                                      'BLK
        Next

        'CLOSE
        CATALOG_CLOSE()

        CATBUSY = 0

        ' The first pass leaves the column 8 marks set, so this pass sees the same rows.
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(CDbl(i) / CDbl(BUFF.Rows.Count) * CDbl(100))
            If BUFF(8, i).Value > 0 Then                'BLK
                FNAME = BUFF(3, i).Value
                n3 = BUFF(16, i).Value
                n4 = BUFF(17, i).Value
                w5 = ListBox4.Items(n3)
                w6 = ListBox4.Items(n4)
                w1 = Microsoft.VisualBasic.Strings.Left(FNAME, Len(FNAME) - 4) & ".ctg"

                ' In mode 0 the original image is neither deleted nor replaced, and only its
                ' catalog file is redone.
                If MD > 0 Then
                    If Dir(w6 & "\" & FNAME, FileAttribute.Normal) = FNAME Then     'あり
                        Kill(w6 & "\" & FNAME)
                    End If
                End If

                If Dir(w6 & "\ISVCatalog\" & w1, FileAttribute.Normal) = w1 Then     'あり
                    Kill(w6 & "\ISVCatalog\" & w1)
                End If

                ' Deletion uses the column 17 folder and the copy goes to the column 16 folder, so
                ' an image is replaced in place when both index the same folder.
                If MD > 0 Then FileCopy(WORKDIR(窓NO) & "\" & FNAME, w5 & "\" & FNAME)

                ' The new .ctg is copied only when the destination already has an ISVCatalog
                ' folder, and the work-folder copy is left in place.
                If Dir(WORKDIR(窓NO) & "\" & w1, FileAttribute.Normal) = w1 And Dir(w5 & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then     'あり
                    FileCopy(WORKDIR(窓NO) & "\" & w1, w5 & "\ISVCatalog\" & w1)
                End If
                ' Marks are cleared only here, which drives INSEL back down as each row finishes.
                BUFF(8, i).Value = 0
                INSEL -= 1
            End If
        Next

        PROCBAR.Visible = False

        If DBGF > 0 Then MsgBox("CATALOG再作成-画像表示")
        If DSPSW = 0 Then 画像表示(0)

        'BUFF, LIST1とCATALOGの連動BUFF同士連動
        両窓BUFF連動()

        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then 仮置きトレイ.画面再描写1()
            If 窓NO = 2 Then 仮置きトレイ.画面再描写2()
        End If

    End Sub


    Private Sub HELPToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HELPToolStripMenuItem.Click
        HELP.HDGV初期設定()   '4)ダイアグラム用

        HELP.Show()

    End Sub

    Private Sub 名前変更ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 名前変更ToolStripMenuItem.Click
        ファイル名変更(2, 1)
    End Sub

    ''' <summary>
    ''' Stores the folder selected in DirListBox1 in LINKDIR, then opens LIMGMAKE without blocking,
    ''' centred on this form.
    ''' </summary>
    Private Sub フォルダ画像作成ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim cx As LIMGMAKE = LIMGMAKE
        Dim p1 As New Point(CType(Me.Left + Me.Width / 2 - LIMGMAKE.Width / 2, Integer), CType(Me.Top + Me.Height / 2 - LIMGMAKE.Height / 2, Integer))

        LINKDIR = DirListBox1.DirList(DirListBox1.DirListIndex)

        cx.Location = p1

        LIMGMAKE.Show()
    End Sub
End Class
