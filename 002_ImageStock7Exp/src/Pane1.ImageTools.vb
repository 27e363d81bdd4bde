' Menu handlers on the main window that work on the rows of the BUFF grid, where a positive column
' 8 marks a row as selected (INSEL tracks the count) and columns 16 and 17 index the destination
' and source folders held in ListBox4. CATALOG再作成 runs two passes. The first reloads each selected
' image through the Catalog form, writes the rebuilt image and its .ctg picture into WORKDIR and
' refreshes columns 4–7 and 9–11. The second, which runs only after CATALOG_CLOSE has released the
' Catalog, moves the files into the destination folders. The similarity grouping and duplicate
' selection handlers compare exactly those refreshed columns, switched on by RP1–RP5 and weighed
' against RP0. 連番変更 renames selected files to a prefix plus a zero-padded counter and moves each
' image's .ctg files with it.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Imaging
Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the placeholder image in mode 0 before disposing PIC0–PIC4 and the form. CATALOG再作成
    ''' calls this between its two passes, so the Catalog is closed and disposed before any selected
    ''' file is deleted or overwritten.
    ''' </summary>
    Sub CATALOG_CLOSE()
        Catalog.IMGLOAD(PRGDIR & "\Non.JPG", 0)
        Catalog.PIC0.Dispose()
        Catalog.PIC1.Dispose()
        Catalog.PIC2.Dispose()
        Catalog.PIC3.Dispose()
        Catalog.PIC4.Dispose()
        Catalog.Close()
        Catalog.Dispose()
    End Sub
    ''' <summary>
    ''' The four transform menus differ only in the mode passed to CATALOG再作成: 1 to 4 here, against
    ''' 0 for the forced rebuild. A non-zero mode also makes the rebuilt image replace the original
    ''' file.
    ''' </summary>
    Private Sub 右90回転ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 右90回転ToolStripMenuItem.Click
        CATALOG再作成(1)
    End Sub
    Private Sub 左90回転ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 左90回転ToolStripMenuItem.Click
        CATALOG再作成(2)
    End Sub
    Private Sub 左右反転ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 左右反転ToolStripMenuItem.Click
        CATALOG再作成(3)
    End Sub
    Private Sub 上下反転ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上下反転ToolStripMenuItem.Click
        CATALOG再作成(4)
    End Sub
    ''' <summary>
    ''' Groups images that match row i on the enabled criteria by giving them row i's column 2 and
    ''' column 16 values.
    ''' </summary>
    Private Sub 類似画BLK登録ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 類似画BLK登録ToolStripMenuItem.Click
        Dim s1 As String, s2 As String, s3 As String, s4 As String, s5 As String, s6 As String
        Dim i As Integer, k As Integer, m As Integer, a6 As Integer
        Dim jibun As Integer, kazu As Integer
        Dim dspos As New Point
        ' Centres the dialog on this form. With Left 100, Width 800 and a dialog 400 wide, X = 100
        ' + 400 - 200 = 300.
        dspos.X = Me.Left + Me.Width / 2 - 同一画像条件.Width / 2
        dspos.Y = Me.Top + Me.Height / 2 - 同一画像条件.Height / 2
        同一画像条件.Location = dspos
        同一画像条件.ShowDialog()
        kazu = RP0
        処理中表示()
        ' Column 8 is reused as a "already grouped" flag during the scan, so any prior selection
        ' is cleared first.
        For i = 0 To BUFF.Rows.Count - 1
            BUFF(8, i).Value = 0
        Next i
        m = 0
        kazu = RP0
        PROCBAR.Visible = True
        For i = 0 To BUFF.Rows.Count - 1
            ' i is always below the row count, so the bar runs from 0 to 99.
            PROCBAR.Value = Int(i / BUFF.Rows.Count * 100)
            s2 = BUFF(5, i).Value
            s3 = BUFF(6, i).Value
            s4 = BUFF(7, i).Value
            s5 = BUFF(9, i).Value
            s1 = BUFF(10, i).Value
            s6 = BUFF(11, i).Value
            jibun = BUFF(2, i).Value
            ' A row already absorbed into an earlier group is neither a group head nor compared
            ' again.
            If BUFF(8, i).Value = 0 Then
                For k = i + 1 To BUFF.Rows.Count - 1
                    ' kazu starts at RP0 and drops by one per enabled criterion that matches, and
                    ' a row joins only when it reaches exactly 0. With RP0 = 2 and RP1 and RP3 on,
                    ' equal size (column 5) and equal column 9 give 2 → 1 → 0.
                    kazu = RP0
                    If BUFF(8, k).Value = 0 Then
                        If RP1 > 0 Then
                            If BUFF(5, k).Value = s2 Then kazu -= 1
                        End If
                        If RP2 > 0 Then
                            ' Width and height (columns 6 and 7) count as one criterion and must
                            ' both match.
                            If BUFF(6, k).Value = s3 And BUFF(7, k).Value = s4 Then kazu -= 1
                        End If
                        If RP3 > 0 Then
                            If BUFF(9, k).Value = s5 Then kazu -= 1
                        End If
                        If RP4 > 0 Then
                            If BUFF(10, k).Value = s1 Then kazu -= 1
                        End If
                        If RP5 > 0 Then
                            If BUFF(11, k).Value = s6 Then kazu -= 1
                        End If
                        If kazu = 0 Then
                            BUFF(2, k).Value = jibun
                            BUFF(8, k).Value = 1
                            BUFF(16, k).Value = BUFF(16, i).Value
                            m += 1
                        End If
                    End If
                Next k
            End If
        Next i
        ' Saves the current sort flag, then sorts by codes 20 and 22 so column 0 can be renumbered
        ' 1, 2, 3… in that order. The saved flag plus 20 is then used to sort again, and WSYSF is
        ' held at 0 for the duration.
        a6 = 並FLG
        WSYSF = 0
        SORT_EXE(20, 0)
        SORT_EXE(22, 0)
        k = 1
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(i / BUFF.Rows.Count * 100)
            BUFF(0, i).Value = k
            ' Clears the temporary grouping marks, so no row is left selected afterwards.
            BUFF(8, i).Value = 0
            k += 1
        Next i
        SORT_EXE(a6 + 20, 0)
        WSYSF = 1
        PROCBAR.Visible = False
        If DSPSW = 0 Then 画像表示(0)
        両窓BUFF連動()
        ' The tray window (WOPENF(6)) is redrawn for whichever pane, 1 or 2, this form is.
        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then 仮置きトレイ.画面再描写1()
            If 窓NO = 2 Then 仮置きトレイ.画面再描写2()
        End If
        処理中消去()
        MsgBox("類似画登録 " & CStr(m) & " 件登録しました。")
    End Sub

    Private Sub 名前連番変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 名前連番変更ToolStripMenuItem.Click
        Dim dspos As New Point
        dspos.X = Me.Left + Me.Width / 2 - 連番入力.Width / 2
        dspos.Y = Me.Top + Me.Height / 2 - 連番入力.Height / 2
        連番入力.Location = dspos
        連番入力.ShowDialog()
        ' Runs the renumbering only when the dialog reports input through INPF.
        If 連番入力.INPF > 0 Then 連番変更()
    End Sub
    Sub 連番変更()
        Dim b1 As String, b2 As String
        Dim kensuu As Integer, jibun As Integer, way As Integer
        Dim sName As String, fname1 As String, fname2 As String
        Dim No As Integer, i As Integer, j As Integer, keta As Integer
        Dim path1 As String, path2 As String
        ' TextBox1 gives the prefix and TextBox2 the starting number, whose length fixes the digit
        ' count. "007" gives No = 7 and keta = 3.
        b1 = 連番入力.TextBox1.Text
        b2 = 連番入力.TextBox2.Text
        No = Val(b2)
        keta = Len(b2)
        処理中表示()
        PROCBAR.Visible = True
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(i / BUFF.Rows.Count * 100)
            If BUFF(8, i).Value > 0 Then
                fname2 = BUFF(3, i).Value
                ' The last four characters are taken as the extension including its dot, for
                ' example ".jpg". The rest is the old base name used to find the source image and
                ' its .ctg files.
                sName = Microsoft.VisualBasic.Right(fname2, 4)
                fname2 = Microsoft.VisualBasic.Left(fname2, Len(fname2) - 4)
                ' Zero-pads the counter to keta digits: prefix "img" with No = 7 and keta = 3
                ' gives "img007".
                fname1 = b1 & Microsoft.VisualBasic.Right("0000000000" & CStr(No), keta)
                FNAME = fname1 & sName
                way = BUFF(16, i).Value
                jibun = BUFF(17, i).Value
                ' Column 16 selects the destination folder and column 17 the source folder from
                ' ListBox4.
                path1 = ListBox4.Items(way)
                path2 = ListBox4.Items(jibun)
                'ディレクトリ衝突チェック
                If FNAMECHK(path1, FNAME) > 0 Then
                    ' If the new name already exists in the destination, NEWFNAME supplies a
                    ' replacement, and fname1 is re-derived from it.
                    FNAME = NEWFNAME(path1, FNAME)
                End If
                fname1 = Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4)
                'ファイル名変更
                On Error GoTo JIKKOU1
                ' The image is moved by copying to the new path and then deleting the source.
                FileCopy(path2 & "\" & fname2 & sName, path1 & "\" & fname1 & sName)
                'ターゲットディレクトリからオリジナルの画像ファイルを消去(KILL)します。
                On Error GoTo JIKKOU2
                Kill(path2 & "\" & fname2 & sName)
                'Catalogファイルの消去(COPY/KILL)
                If Dir(path2 & "\ISVCatalog\" & fname2 & ".ctg", 0) = fname2 & ".ctg" Then
                    On Error GoTo JIKKOU3
                    FileCopy(path2 & "\ISVCatalog\" & fname2 & ".ctg", path1 & "\ISVCatalog\" & fname1 & ".ctg")
                    On Error GoTo JIKKOU4
                    Kill(path2 & "\ISVCatalog\" & fname2 & ".ctg")
                End If
                ' The working copy of the .ctg in WORKDIR is renamed in place.
                If Dir(WORKDIR(窓NO) & "\" & fname2 & ".ctg", 0) = fname2 & ".ctg" Then
                    On Error GoTo JIKKOU5
                    FileCopy(WORKDIR(窓NO) & "\" & fname2 & ".ctg", WORKDIR(窓NO) & "\" & fname1 & ".ctg")
                    On Error GoTo JIKKOU6
                    Kill(WORKDIR(窓NO) & "\" & fname2 & ".ctg")
                End If
                On Error GoTo JIKKOU7
                BUFF(3, i).Value = fname1 & sName
                ' Column 12 gets a path starting at "\ISVCatalog" when the destination has that
                ' folder, and otherwise the full WORKDIR path.
                BUFF(12, i).Value = If(Dir(path1 & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog", "\ISVCatalog", WORKDIR(窓NO)) & "\" & fname1 & ".ctg"
                ' Each renamed row is deselected, INSEL decremented and its cells 0–17 painted
                ' white.
                BUFF(8, i).Value = 0
                INSEL -= 1
                For j = 0 To 17
                    BUFF(j, i).Style.BackColor = Color.White
                Next j
                No += 1
                連番入力.TextBox2.Text = Microsoft.VisualBasic.Right("0000000000" & CStr(No), keta)
            End If
        Next i
' Reached normally or when a copy failure aborts the loop. It refreshes the file list, directory
' view, status and both windows, and sets DATA変更F to record the change.
JIKKOUEND:
        PROCBAR.Visible = False
        FileListBox1.Refresh()
        DirModeCHK(1, 0, PDIR(窓NO))
        STATUS表示()
        If DSPSW = 0 Then 画像表示(0)
        両窓BUFF連動()
        DATA変更F = 1
        If WOPENF(6) = 1 Then
            仮置きトレイ.選択画削除()
            仮置きトレイ.画面再描写()
        End If
        処理中消去()
        Exit Sub
' A copy that still fails after the retries ends the whole run, leaving the remaining selected
' rows untouched.
JIKKOU1:
        If kensuu < 100 Then
            kensuu += 1
            Resume
        End If
        MsgBox("[連番変更ERR1]ERR")
        kensuu = 0
        Resume JIKKOUEND
' Handlers 2–6 report the error and skip only the failing statement, so the loop carries on.
JIKKOU2:
        If kensuu < 100 Then
            kensuu += 1
            Resume
        End If
        MsgBox("[連番変更ERR2]ERR")
        kensuu = 0
        Resume Next
JIKKOU3:
        If kensuu < 100 Then
            kensuu += 1
            Resume
        End If
        MsgBox("[連番変更ERR3]ERR")
        kensuu = 0
        Resume Next
JIKKOU4:
        If kensuu < 100 Then
            kensuu += 1
            Resume
        End If
        MsgBox("[連番変更ERR4]ERR")
        kensuu = 0
        Resume Next
JIKKOU5:
        If kensuu < 100 Then
            kensuu += 1
            Resume
        End If
        MsgBox("[連番変更ERR5]ERR")
        kensuu = 0
        Resume Next
JIKKOU6:
        If kensuu < 100 Then
            kensuu += 1
            Resume
        End If
        MsgBox("[連番変更ERR6]ERR")
        kensuu = 0
        Resume Next
' Failures while updating the grid are reported without any retry.
JIKKOU7:
        MsgBox("[連番変更ERR7]ERR")
        kensuu = 0
        Resume Next
    End Sub
    Private Sub 再選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 再選択ToolStripMenuItem.Click
        Dim i As Integer, k As Integer
        処理中表示()
        k = 1
        ' Renumbers positive C08 values into a consecutive sequence in row order, leaving zeros
        ' alone. Values 3, 0, 7, 2 become 1, 0, 2, 3.
        For i = 0 To BUFF.Rows.Count - 1
            If BUFF("C08", i).Value > 0 Then
                BUFF("C08", i).Value = k
                k += 1
            End If
        Next i
        処理中消去()
    End Sub

    ''' <summary>
    ''' Selects rows that duplicate an earlier row of the same group, and counts duplicates that sit
    ''' in a different group.
    ''' </summary>
    Private Sub 同一画像削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 同一画像削除ToolStripMenuItem.Click
        Dim s1 As String, s2 As String, s3 As String, s4 As String, s5 As String, s6 As String
        Dim i As Integer, k As Integer, m As Integer
        Dim jibun As Integer, kazu As Integer, kensuu As Integer
        処理中表示()
        For i = 0 To BUFF.Rows.Count - 1
            BUFF(8, i).Value = 0
        Next i
        m = 0
        kensuu = 0
        PROCBAR.Visible = True
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(i / BUFF.Rows.Count * 100)
            s2 = BUFF(5, i).Value
            s3 = BUFF(6, i).Value
            s4 = BUFF(7, i).Value
            s5 = BUFF(9, i).Value
            s1 = BUFF(10, i).Value
            s6 = BUFF(11, i).Value
            jibun = BUFF(2, i).Value
            If BUFF(8, i).Value = 0 Then
                For k = i + 1 To BUFF.Rows.Count - 1
                    ' Here kazu counts matching enabled criteria, and a row qualifies when at
                    ' least RP0 of them match. With RP0 = 2 and RP1 and RP2 on, equal size and
                    ' equal dimensions give kazu = 2.
                    kazu = 0
                    If RP1 > 0 Then
                        If BUFF(5, k).Value = s2 Then kazu += 1
                    End If
                    If RP2 > 0 Then
                        If BUFF(6, k).Value = s3 And BUFF(7, k).Value = s4 Then kazu += 1
                    End If
                    If RP3 > 0 Then
                        If BUFF(9, k).Value = s5 Then kazu += 1
                    End If
                    If RP4 > 0 Then
                        If BUFF(10, k).Value = s1 Then kazu += 1
                    End If
                    If RP5 > 0 Then
                        If BUFF(11, k).Value = s6 Then kazu += 1
                    End If
                    If kazu >= RP0 Then
                        ' A duplicate with a different column 2 is only counted and marked 1 for
                        ' now. One in the same group gets m + 1, so selected rows carry values of
                        ' 2 or more.
                        If BUFF(2, k).Value <> jibun Then
                            kensuu += 1
                            BUFF(8, k).Value = 1
                        Else
                            m += 1
                            BUFF(8, k).Value = m + 1
                        End If
                    End If
                Next k
            End If
        Next i
        ' Clears the temporary 1 marks, leaving only same-group duplicates selected. INSEL then
        ' takes their count.
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(i / BUFF.Rows.Count * 100)
            If BUFF(8, i).Value = 1 Then BUFF(8, i).Value = 0
        Next i
        PROCBAR.Visible = False
        INSEL = m
        STATUS表示()
        If m = 0 And kensuu = 0 Then MsgBox("同一画像なし")
        If m > 0 Then
            画像表示INSEL()
        End If
        If kensuu > 0 Then
            MsgBox("BLK化されていない同一画像が " & CStr(kensuu) & " 件あります。BLK化してから再度選択して下さい。")
        End If
        処理中消去()
    End Sub

    Private Sub 強制PAT作成読込ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 強制PAT作成読込ToolStripMenuItem1.Click
        処理中表示()
        CATALOG再作成(0)
        処理中消去()
    End Sub
    Sub CATALOG再作成(ByVal MD As Integer)
        Dim jibun As String, Fkey As String
        Dim i As Integer, FMSZ As String
        Dim way As Integer, jibunNo As Integer
        Dim fname1 As String, fname2 As String
        Dim BITCOUNT As Integer
        Dim dinfo As System.IO.FileInfo
        Dim size As Long
        ' Does nothing when no row is selected.
        If INSEL <= 0 Then Exit Sub
        PROCBAR.Visible = True
        CATBUSY = 1
        Catalog.Show()
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(i / BUFF.Rows.Count * 100)
            If BUFF(8, i).Value > 0 Then
                FNAME = BUFF(3, i).Value
                way = BUFF(16, i).Value
                jibunNo = BUFF(17, i).Value
                fname1 = ListBox4.Items(way)
                fname2 = ListBox4.Items(jibunNo)
                jibun = Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4) & ".ctg"
                ' Loads the image from the source folder in the given mode.
                BITCOUNT = Catalog.IMGLOAD(fname2 & "\" & FNAME, MD)
                ' With a non-zero mode, the transformed image PIC0 is saved into WORKDIR under the
                ' original file name. PIC1 is always saved there as the .ctg picture.
                If MD > 0 Then Catalog.PIC0.Image.Save(Replace(WORKDIR(窓NO) & "\" & FNAME, "\", IO.Path.DirectorySeparatorChar))
                Catalog.PIC1.Image.Save(Replace(WORKDIR(窓NO) & "\" & jibun, "\", IO.Path.DirectorySeparatorChar)) '拡大画作成
                Dim srcPath As String = fname2 & "\" & FNAME
                ' The date and size are read from the working copy when the image was rewritten,
                ' and otherwise from the source file.
                If MD > 0 Then srcPath = WORKDIR(窓NO) & "\" & FNAME
                Fkey = Format(System.IO.File.GetLastWriteTime(srcPath), "yyyy/MM/dd HH:mm:ss")
                BUFF(4, i).Value = Fkey
                dinfo = New System.IO.FileInfo(srcPath)
                size = dinfo.Length
                FMSZ = Int(size)
                BUFF(5, i).Value = FMSZ
                BUFF(6, i).Value = Catalog.PICX
                BUFF(7, i).Value = Catalog.PICY
                ' Column 9 keeps the low four hex digits of CRC, zero-padded, so 0xAB becomes
                ' "00AB". Column 10 does the same for CODE with six digits.
                BUFF(9, i).Value = Microsoft.VisualBasic.Right("0000" & Hex(Catalog.CRC), 4)
                BUFF(10, i).Value = Microsoft.VisualBasic.Right("000000" & Hex(Catalog.CODE), 6)
                BUFF(11, i).Value = Catalog.COLCODE
            End If
        Next i
        'Catalog開放
        CATALOG_CLOSE()
        CATBUSY = 0
        For i = 0 To BUFF.Rows.Count - 1
            PROCBAR.Value = Int(i / BUFF.Rows.Count * 100)
            If BUFF(8, i).Value > 0 Then
                FNAME = BUFF(3, i).Value
                way = BUFF(16, i).Value
                jibunNo = BUFF(17, i).Value
                fname1 = ListBox4.Items(way)
                fname2 = ListBox4.Items(jibunNo)
                jibun = Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4) & ".ctg"
                If MD > 0 Then
                    ' In the second pass the source image is deleted only in a transform mode, but
                    ' its old .ctg is always removed.
                    If Dir(fname2 & "\" & FNAME, 0) = FNAME Then
                        Kill(fname2 & "\" & FNAME)
                    End If
                End If
                If Dir(fname2 & "\ISVCatalog\" & jibun, 0) = jibun Then
                    Kill(fname2 & "\ISVCatalog\" & jibun)
                End If
                ' The rewritten image and the new .ctg are copied to the destination folder. The
                ' .ctg is copied only if the destination has an ISVCatalog folder.
                If MD > 0 Then FileCopy(WORKDIR(窓NO) & "\" & FNAME, fname1 & "\" & FNAME)
                If Dir(WORKDIR(窓NO) & "\" & jibun, 0) = jibun And Dir(fname1 & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                    FileCopy(WORKDIR(窓NO) & "\" & jibun, fname1 & "\ISVCatalog\" & jibun)
                End If
                BUFF(8, i).Value = 0 'SELECTを外す
                INSEL -= 1
            End If
        Next i
        PROCBAR.Visible = False
        If DBGF > 0 Then
            MsgBox("CATALOG再作成-画像表示")
        End If
        If DSPSW = 0 Then 画像表示(0)
        両窓BUFF連動()
        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then 仮置きトレイ.画面再描写1()
            If 窓NO = 2 Then 仮置きトレイ.画面再描写2()
        End If
    End Sub

    Private Sub HELPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HELPToolStripMenuItem.Click
        ' Prepares the help grid before showing the window.
        HELP.HDGV初期設定()
        HELP.Show()
    End Sub

    Private Sub 名前変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 名前変更ToolStripMenuItem.Click
        ファイル名変更(1, 1)
    End Sub

    Private Sub フォルダ画像作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Records the folder currently selected in DirListBox1, centres LIMGMAKE over this form
        ' and opens it without blocking.
        LINKDIR = DirListBox1.DirList(DirListBox1.DirListIndex)
        Dim dspos As New Point
        dspos.X = Me.Left + Me.Width / 2 - LIMGMAKE.Width / 2
        dspos.Y = Me.Top + Me.Height / 2 - LIMGMAKE.Height / 2
        LIMGMAKE.Location = dspos
        LIMGMAKE.Show()
    End Sub
End Class
