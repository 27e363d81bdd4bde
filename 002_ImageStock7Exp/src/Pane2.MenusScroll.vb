' Marks and unmarks rows of the BUFF grid as selected, giving each marked row a 1-based order
' number in column C08 and painting its cells, its panel in PICA and its cell in BLKTBL. After
' each change it refreshes the status, copies the selection into 窓1 when both windows show the
' same folder, and pushes the order numbers into the tray grids. It also enables and runs the
' folder-list and file-list context menus, including folder copy-and-paste and pasting files from
' the clipboard. The scrollbar code turns a scroll row into a BBTBL block and the buffer row
' BUFFSEL, then redraws through VSBCNG_EX. The flags VSBSF, VSBCF, WSYSF and RESIZEF decide
' whether a value change redraws at once, waits for Timer1, or rebuilds the bar.
Imports System.ComponentModel
Imports System.IO
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form
    '仮置きバッファスタート
    Function BUFF_INPFSET(ByVal SEL As Integer) As Integer
        ' Nothing else is assigned to the result, so every path returns 0 and callers depend only
        ' on the side effects.
        BUFF_INPFSET = 0

        ' A negative index or an empty buffer returns before SELN or any colour is touched.
        If SEL < 0 Then Exit Function
        If BUFF.Rows.Count = 0 Then Exit Function
        SELN(窓NO) = SEL

        Dim A, B, X, Y As Integer
        B = 0
        ' When window 3 is open, it shows the clicked row whether the click selects or deselects
        ' it.
        If WOPENF(3) = 1 Then
            With 情報表示
                .WNO = 窓NO
                .WBUFFNO = SEL
                .IMGDSP_CALL()
            End With
        End If

        Dim IX, IY, IC, INL As Integer
        X = 0 : INL = 0
        ' Finds the last BBTBL row whose T02 start is at or below SEL, so T02 must rise from row
        ' to row; with starts 0, 10, 20 and SEL 15 the block is X 1, and IY becomes its 1-based
        ' panel number counted from BADR1.
        For IX = 0 To BBTBL.Rows.Count - 1
            If BBTBL("T02", IX).Value <= SEL Then
                X = IX
            Else
                Exit For
            End If
        Next
        IX = SEL - BBTBL("T02", X).Value
        IY = X - BADR1 + 1
        ' Mode 0 toggles the single row; mode 1 toggles every row that shares SEL's C02 value.
        Select Case BLKINF
            'BLKINF=0
            Case 0
                ' A C08 of 0 means unselected; any other value is the row's place in the selection
                ' order.
                If BUFF("C08", SEL).Value = 0 Then
                    '個数チェック
                    INSEL = INSEL + 1
                    ' The new row takes the next number after the current count.
                    BUFF("C08", SEL).Value = INSEL
                    For IC = 0 To 17
                        BUFF(IC, SEL).Style.BackColor = Color.Pink
                    Next
                    ' COL2 paints a selected panel and COL restores an unselected one.
                    PICA(IY).BackColor = COL2
                    ' Converts the panel number to grid cells, e.g. PNLXC 4 and IY 6 give Y 1 and
                    ' X 1.
                    Y = Int((IY - 1) / PNLXC)
                    X = IY - 1 - Y * PNLXC
                    BLKTBL(X, Y).Style.BackColor = Color.Pink
                    B = 0
                    ' INSEL is recounted from C08, so it always equals the number of rows that
                    ' hold a positive number.
                    For A = 0 To BUFF.Rows.Count - 1
                        If BUFF("C08", A).Value > 0 Then
                            B = B + 1
                        End If
                    Next
                    INSEL = B
                Else
                    ' Deselecting keeps the removed number so the numbers above it can close the
                    ' gap.
                    INL = BUFF("C08", SEL).Value
                    BUFF("C08", SEL).Value = 0
                    For IC = 0 To 17
                        BUFF(IC, SEL).Style.BackColor = Color.White
                    Next
                    PICA(IY).BackColor = COL
                    Y = Int((IY - 1) / PNLXC)
                    X = IY - 1 - Y * PNLXC
                    BLKTBL(X, Y).Style.BackColor = Color.White
                    B = 0
                    For A = 0 To BUFF.Rows.Count - 1
                        ' Shifts higher numbers down by one; with rows numbered 1, 2, 3, removing
                        ' 2 turns 3 into 2 and leaves INSEL at 2.
                        If BUFF("C08", A).Value > INL Then
                            BUFF("C08", A).Value = BUFF("C08", A).Value - 1
                        End If
                        If BUFF("C08", A).Value > 0 Then
                            B = B + 1
                        End If
                    Next
                    INSEL = B
                End If
                'BLKINF=1
            Case 1
                If BUFF("C08", SEL).Value = 0 Then
                    '個数チェック
                    INL = BUFF("C02", SEL).Value
                    ' CBOX1 serves as a sort buffer: it collects the C00 values of the group, and
                    ' setting Sorted to True puts them in alphabetical order.
                    CBOX1.Items.Clear()
                    CBOX1.Sorted = False
                    For A = 0 To BUFF.Rows.Count - 1
                        If BUFF("C02", A).Value = INL Then
                            CBOX1.Items.Add(BUFF("C00", A).Value)
                        End If
                    Next
                    CBOX1.Sorted = True
                    ' Numbers are handed out in the sorted C00 order, not in grid order.
                    For IX = 0 To CBOX1.Items.Count - 1
                        ' Matches on C00 across the whole buffer; the inner loop leaves only after
                        ' a match that lies inside ADR1..ADR2.
                        For A = 0 To BUFF.Rows.Count - 1
                            If BUFF("C00", A).Value = CBOX1.Items(IX) Then
                                INSEL = INSEL + 1
                                BUFF("C08", A).Value = INSEL
                                For IC = 0 To 17
                                    BUFF(IC, A).Style.BackColor = Color.Pink
                                Next
                                ' Only rows from ADR1 to ADR2 have a panel on screen, so only they
                                ' repaint PICA and BLKTBL.
                                If ADR1 <= A And A <= ADR2 Then
                                    B = 0
                                    For Y = 0 To BBTBL.Rows.Count - 1
                                        If BBTBL("T02", Y).Value <= A Then
                                            B = Y
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    PICA(B - BADR1 + 1).BackColor = COL2
                                    ' Uses the same panel-to-cell mapping as mode 0; B - BADR1 is
                                    ' the same as (B - BADR1 + 1) - 1.
                                    Y = Int((B - BADR1 + 1 - 1) / PNLXC)
                                    X = B - BADR1 - Y * PNLXC
                                    BLKTBL(X, Y).Style.BackColor = Color.Pink
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                    B = 0
                    For A = 0 To BUFF.Rows.Count - 1
                        If BUFF("C08", A).Value > 0 Then
                            B = B + 1
                        End If
                    Next
                    INSEL = B
                Else
                    ' When DRGKEY is not 0, clicking a selected row in mode 1 leaves the numbers
                    ' alone, but the status and links below still refresh.
                    If DRGKEY = 0 Then
                        '個数チェック CTRL押下時
                        INL = BUFF("C02", SEL).Value
                        CBOX1.Items.Clear()
                        CBOX1.Sorted = False
                        For A = 0 To BUFF.Rows.Count - 1
                            If BUFF("C02", A).Value = INL Then
                                ' Each number is zero-padded to five digits so that an
                                ' alphabetical sort matches numeric order; 7 becomes "00007" and
                                ' 12 becomes "00012".
                                CBOX1.Items.Add(Microsoft.VisualBasic.Right(("00000" & BUFF("C08", A).Value), 5))
                                BUFF("C08", A).Value = 0
                                For IC = 0 To 17
                                    BUFF(IC, A).Style.BackColor = Color.White
                                Next
                                If ADR1 <= A And A <= ADR2 Then
                                    B = 0
                                    For Y = 0 To BBTBL.Rows.Count - 1
                                        If BBTBL("T02", Y).Value <= A Then
                                            B = Y
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    PICA(B - BADR1 + 1).BackColor = COL
                                    Y = Int((B - BADR1 + 1 - 1) / PNLXC)
                                    X = B - BADR1 - Y * PNLXC
                                    BLKTBL(X, Y).Style.BackColor = Color.White
                                End If
                            End If
                        Next
                        CBOX1.Sorted = True
                        ' Takes the smallest removed number. If the group held the consecutive
                        ' numbers 3 and 4 out of 1..6, then INL is 3, and 5 and 6 drop by the
                        ' group size of 2 to become 3 and 4.
                        INL = Val(CBOX1.Items(0))
                        For A = 0 To BUFF.Rows.Count - 1
                            If BUFF("C08", A).Value >= INL Then
                                BUFF("C08", A).Value = BUFF("C08", A).Value - CBOX1.Items.Count
                            End If
                        Next
                        ' The count is rebuilt from C08 and not reduced by the group size.
                        INL = 0
                        For A = 0 To BUFF.Rows.Count - 1
                            If BUFF("C08", A).Value > 0 Then
                                INL = INL + 1
                            End If
                        Next
                        INSEL = INL
                    End If
                End If
        End Select
        ' Clamps the count at zero before it is shown and passed on.
        If INSEL < 0 Then INSEL = 0
        ' The order matters: the status is shown first, then 窓1 is synced, then the tray takes the
        ' final numbers.
        STATUS表示()
        両窓INSEL連動()
        If WOPENF(6) = 1 Then
            仮置きINSELSET()
        End If
    End Function
    ''' <summary>
    ''' For every buffer row and every tray row it copies the C08 order into each tray row with the
    ''' same key pair, then redraws the tray pictures once at the end.
    ''' </summary>
    Sub 仮置きINSELSET()
        Dim X, B As Integer
        For X = 0 To BUFF.Rows.Count - 1
            Select Case 窓NO
                Case 1
                    For B = 0 To 仮置きトレイ.DGV1.Rows.Count - 1
                        ' Rows are matched on BUFF columns 3 and 17 against tray columns 0 and 4,
                        ' and the order number goes into tray column 3; 窓NO picks DGV1 or DGV2.
                        If BUFF(3, X).Value = 仮置きトレイ.DGV1(0, B).Value And BUFF(17, X).Value = 仮置きトレイ.DGV1(4, B).Value Then
                            仮置きトレイ.DGV1(3, B).Value = BUFF(8, X).Value
                        End If
                    Next
                Case 2
                    For B = 0 To 仮置きトレイ.DGV2.Rows.Count - 1
                        If BUFF(3, X).Value = 仮置きトレイ.DGV2(0, B).Value And BUFF(17, X).Value = 仮置きトレイ.DGV2(4, B).Value Then
                            仮置きトレイ.DGV2(3, B).Value = BUFF(8, X).Value
                        End If
                    Next
            End Select
        Next X
        仮置きトレイ.INPPIC再描写()
    End Sub
    Sub 両窓INSEL連動()
        Dim X As Integer
        X = 0
        ' The sync runs only when window 1 is open, shows the same folder, and has TABP above 1.
        If WOPENF(1) <= 0 Then Exit Sub
        If FileListBox1.Path <> 窓1.FileListBox1.Path Then Exit Sub
        If 窓1.TABP <= 1 Then Exit Sub
        With 窓1
            .処理中表示()
            ' The copy is bracketed in order: RESIZEF is set and 窓1's data is backed up, this
            ' window's buffer is copied over, the backup is restored, INSEL is carried across, and
            ' only then is RESIZEF cleared.
            .RESIZEF = 1
            .BK14退避()
            両窓BUFFCOPY2TO1()
            .BK14復帰INSEL()
            .INSEL = INSEL
            .RESIZEF = 0
            .処理中消去()
        End With
    End Sub
    ''' <summary>
    ''' Clears every C08 number and row colour in BUFF and zeroes INSEL; PICA and BLKTBL colours are
    ''' left as they are.
    ''' </summary>
    Sub INSEL_ALLCLR()
        Dim IX, IY As Integer
        For IX = 0 To BUFF.Rows.Count - 1
            BUFF("C08", IX).Value = 0
            For IY = 0 To 17
                BUFF(IY, IX).Style.BackColor = Color.White
            Next
        Next

        INSEL = 0

    End Sub
    Sub 退避BUFF初期設定()
        Dim ROW As DataGridViewRow
        BKBUFF.SelectAll()
        ' Walks a copied array because removing rows from the live collection while enumerating it
        ' would fail; the new-row placeholder cannot be removed and is skipped.
        For Each ROW In BKBUFF.Rows.Cast(Of DataGridViewRow).ToArray()
            If ROW.IsNewRow = False Then
                BKBUFF.Rows.Remove(ROW)
            End If
        Next
        ' The row counter is reset to match the now-empty backup grid.
        BKBUFFC = 0
    End Sub
#Region "右クリックメニュー MenuDirB"
    Private Sub MenuDirB_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MenuDirB.Opening
        MENUDIR制御()
    End Sub
    Sub MENUDIR制御()
        ' The paste items follow the copy flags first; the later branches may then override them.
        If DIRCOPYF = 0 Then
            フォルダー貼付ToolStripMenuItem.Enabled = False
        Else
            フォルダー貼付ToolStripMenuItem.Enabled = True
        End If
        If FILECOPYF = 0 Then
            ファイル貼付ToolStripMenuItem1.Enabled = False
        Else
            ファイル貼付ToolStripMenuItem1.Enabled = True
        End If
        ' A nonzero MDIRF disables every item; otherwise a DIRF above 1 disables copy and both
        ' pastes, while the other branch leaves the pastes as the flags set them.
        If MDIRF = 0 Then
            If DIRF(窓NO) > 1 Then
                フォルダ作成ToolStripMenuItem.Enabled = True
                フォルダコピーToolStripMenuItem.Enabled = False
                フォルダー貼付ToolStripMenuItem.Enabled = False
                フォルダ削除ToolStripMenuItem.Enabled = True
                フォルダ名変更ToolStripMenuItem.Enabled = True
                ファイル貼付ToolStripMenuItem1.Enabled = False
                リンク変換ToolStripMenuItem.Enabled = True
            Else
                フォルダ作成ToolStripMenuItem.Enabled = 1
                フォルダコピーToolStripMenuItem.Enabled = 1
                フォルダ削除ToolStripMenuItem.Enabled = True
                フォルダ名変更ToolStripMenuItem.Enabled = True
                リンク変換ToolStripMenuItem.Enabled = True
            End If
        Else
            フォルダ作成ToolStripMenuItem.Enabled = False
            フォルダコピーToolStripMenuItem.Enabled = False
            フォルダー貼付ToolStripMenuItem.Enabled = False
            フォルダ削除ToolStripMenuItem.Enabled = False
            フォルダ名変更ToolStripMenuItem.Enabled = False
            ファイル貼付ToolStripMenuItem1.Enabled = False
            リンク変換ToolStripMenuItem.Enabled = False
        End If
    End Sub
    Private Sub フォルダ作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ作成ToolStripMenuItem.Click

        IS標準Module1.フォルダ作成(2)

    End Sub
    Private Sub フォルダコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダコピーToolStripMenuItem.Click
        フォルダコピー()
    End Sub
    Private Sub フォルダー貼付ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダー貼付ToolStripMenuItem.Click
        フォルダ貼付()
    End Sub
    Private Sub フォルダ削除ToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ削除ToolStripMenuItem.Click

        IS標準Module1.フォルダ削除(2)

    End Sub
    Private Sub フォルダ名変更ToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ名変更ToolStripMenuItem.Click

        IS標準Module1.フォルダ名変更(2)

    End Sub
    Private Sub ファイル貼付ToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル貼付ToolStripMenuItem1.Click
        ファイル貼付DIR()
    End Sub
    Sub フォルダコピー()
        ' Copying only records the source folder; the actual copy happens at paste time.
        DIRCOPYF = 1
        DIRCOPYA = DirListBox1.DirList(DirListBox1.DirListIndex)
    End Sub
    Sub フォルダ貼付()
        On Error GoTo L0
        Dim DIRL, S1, S2 As String
        Dim A, X As Integer
        Call 処理中表示()

        DIRL = DirListBox1.DirList(DirListBox1.DirListIndex)

        ' X ends at the last "\" or "/"; for "C:\a\b" X is 5 and S1 is "b". A path with no
        ' separator makes Left receive -1, which raises an error and jumps to L0.
        X = 0
        For A = 1 To Len(DIRCOPYA)
            If Mid(DIRCOPYA, A, 1) = "\" Or Mid(DIRCOPYA, A, 1) = "/" Then
                X = A
            End If
        Next
        S1 = Microsoft.VisualBasic.Right(DIRCOPYA, Len(DIRCOPYA) - X)
        S2 = Microsoft.VisualBasic.Left(DIRCOPYA, X - 1)
        ' Dir with vbDirectory returns the folder name when that folder already exists in the
        ' target.
        If Dir(DIRL & "\" & S1, vbDirectory) = S1 Then
            MsgBox("移動先に同名のフォルダが存在します。")
        Else
            ' CopyDirectory copies the whole tree, then the list is pointed back at the target and
            ' refreshed.
            My.Computer.FileSystem.CopyDirectory(DIRCOPYA, DIRL & "\" & S1)
            DirListBox1.Path = DIRL
            DirListBox1.Refresh()
        End If
        Call 処理中消去()
        Exit Sub
' Any error hides the busy indicator and shows a title box followed by the error number and text.
L0:
        処理中消去()
        MsgBox("[フォルダ貼付]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
    End Sub
    Sub ファイル貼付DIR()
        On Error GoTo L0
        Dim DIRL, FNAME, FFROMT, FFROMK As String
        Dim A, X As Integer
        Dim DROPLIST As System.Collections.Specialized.StringCollection
        Dim S As System.Collections.Specialized.StringEnumerator

        ' Runs only for copies that came from the clipboard and only when it holds a file drop
        ' list.
        If FILECOPYA <> "CLIPBOARD" Then Exit Sub
        If Clipboard.ContainsFileDropList() = False Then Exit Sub

        DIRL = DirListBox1.DirList(DirListBox1.DirListIndex)

        DROPLIST = Clipboard.GetFileDropList()
        S = DROPLIST.GetEnumerator()

        While S.MoveNext
            FFROMT = S.Current
            FFROMK = FFROMT
            X = 0
            ' Only "\" counts as a separator here, so the name is everything after the last
            ' backslash.
            For A = 1 To Len(FFROMK)
                If Mid(FFROMK, A, 1) = "\" Then
                    X = A
                End If
            Next
            FNAME = Microsoft.VisualBasic.Right(FFROMK, Len(FFROMK) - X)
            ' A positive FNAMECHK result means the name is taken: Yes deletes the old file and
            ' copies over it, No offers a NEWFNAME copy, and Cancel skips that file.
            If FNAMECHK(DIRL, FNAME) > 0 Then
                If MsgBox("貼付先に同名ファイルが存在します。上書きしますか。", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    File.Delete(DIRL & "\" & FNAME)
                    FileCopy(FFROMK, DIRL & "\" & FNAME)
                Else
                    If MsgBox("別名保存(後に追番をつけて保存)しますか。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                        FileCopy(FFROMK, DIRL & "\" & NEWFNAME(DIRL, FNAME))
                    End If
                End If
            Else
                FileCopy(FFROMK, DIRL & "\" & FNAME)
            End If
        End While
        ' The file list is refreshed once, after every file has been handled.
        FileListBox1.Path = DIRL
        FileListBox1.Refresh()
        Exit Sub
' An error stops the files not yet copied; no busy indicator was shown, so none is hidden.
L0:
        MsgBox("[ファイル貼付DIR]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
    End Sub
#End Region

#Region "右クリックメニュー MenuListB"
    Private Sub MenuListB_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MenuListB.Opening
        MENULIST制御()
    End Sub
    Sub MENULIST制御()
        ' Same pattern as the folder menu: a nonzero MDIRF disables every item, a DIRF above 1
        ' disables the file actions, and rename needs exactly one selected file.
        If MDIRF = 0 Then
            If FILECOPYF = 0 Then
                ファイル貼付ToolStripMenuItem.Enabled = False
            Else
                ファイル貼付ToolStripMenuItem.Enabled = True
            End If
            If DIRF(窓NO) > 1 Then
                ファイルコピーToolStripMenuItem.Enabled = False
                ファイル削除ToolStripMenuItem.Enabled = False
                ファイル名変更ToolStripMenuItem.Enabled = False
                画像表示ToolStripMenuItem.Enabled = False
                ファイル貼付ToolStripMenuItem.Enabled = False
            Else
                ファイルコピーToolStripMenuItem.Enabled = True
                ファイル削除ToolStripMenuItem.Enabled = True
                ファイル名変更ToolStripMenuItem.Enabled = True
                画像表示ToolStripMenuItem.Enabled = True
            End If
            If FileListBox1.SelectedItems.Count > 1 Then
                ファイル名変更ToolStripMenuItem.Enabled = False
            End If
        Else
            ファイルコピーToolStripMenuItem.Enabled = False
            ファイル削除ToolStripMenuItem.Enabled = False
            ファイル名変更ToolStripMenuItem.Enabled = False
            画像表示ToolStripMenuItem.Enabled = False
            ファイル貼付ToolStripMenuItem.Enabled = False
        End If
    End Sub
    Private Sub ファイルコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルコピーToolStripMenuItem.Click

        IS標準Module1.ファイルコピー(2)

    End Sub
    Private Sub ファイル貼付ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル貼付ToolStripMenuItem.Click

        IS標準Module1.ファイル貼付FILE(2)

    End Sub
    Private Sub ファイル削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル削除ToolStripMenuItem.Click

        IS標準Module1.ファイル削除(2)

    End Sub
    Private Sub ファイル名変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル名変更ToolStripMenuItem.Click

        IS標準Module1.ファイル名変更(2, 0)

    End Sub
    Private Sub 画像表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像表示ToolStripMenuItem.Click

        IS標準Module1.選択画像表示(2)

    End Sub

#End Region
    'スクロールバー
    Sub VSB_ON(ByVal PARAM As Integer)
        Dim BADR1BAK As Integer
        VSBASE.Visible = True
        VSBSF = PARAM
        ' IMGC1 is the per-window WDBIC count times the panels per row.
        IMGC1 = PNLXC * WDBIC(窓NO)
        ' TROWC is the number of block rows rounded up; 10 blocks with PNLXC 4 give Int(9 / 4 + 1)
        ' = 3.
        TROWC = Int((BBTBL.Rows.Count - 1) / PNLXC + 1)
        If PARAM = 0 Then
            ' WSYSF is cleared while the bar is set up, so the ValueChanged handler ignores these
            ' changes; it is restored afterwards.
            BADR1BAK = WSYSF
            WSYSF = 0
            VSB.SmallChange = 1
            VSB.LargeChange = PNLYC
            VSB.Maximum = TROWC
            VSB.Minimum = 1
            ' A saved position past the end goes back to the last full page; TROWC 3, PNLYC 2 and
            ' VSBAK 5 give 2. Values of 0 or less fall back to 1 below, since Value must stay
            ' between Minimum and Maximum.
            If VSBAK > TROWC Then VSBAK = TROWC - PNLYC + 1
            If VSBAK > VSB.Maximum Then VSBAK = VSB.Maximum
            If VSBAK > 0 Then
                VSB.Value = VSBAK
            Else
                VSB.Value = 1
            End If
            VSBAK = VSB.Value
            ' Calls the redraw directly because ValueChanged is muted here.
            VSBCNG_EX()
            WSYSF = BADR1BAK
        End If
        ' Both flags are reset for any PARAM; a nonzero PARAM only shows the bar.
        VSBSF = 0
        VSBCF = 0
    End Sub
    Sub VSB_OFF()
        VSBASE.Visible = False
    End Sub
    Private Sub VSB_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles VSB.MouseHover
        VSB.Select()
    End Sub
    Private Sub VSB_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VSB.MouseWheel
        '[Scroll]で発生　[MouseWheel]でも発生する
        Dim VALBK As Integer
        VALBK = VSB.Value
        ' Stopping Timer1 drops any drag redraw still waiting, and VSBCF 1 lets ValueChanged
        ' redraw at once.
        Timer1.Enabled = False    'Timerを使用禁止にする
        VSBCF = 1
        If e.Delta > 0 Then
            ' PNLYC / 2 is a Double and is rounded to even when stored; VALBK 10 with PNLYC 5
            ' gives 7.5, which is stored as 8.
            VALBK = VALBK - PNLYC / 2
            If VALBK < 1 Then VALBK = 1
            If VALBK < VSB.Minimum Then VALBK = VSB.Minimum
            If VALBK > VSB.Maximum Then VALBK = VSB.Maximum
            VSB.Value = VALBK
        Else
            VALBK = VALBK + PNLYC / 2
            ' Scrolling down stops at the start of the last full page, TROWC - PNLYC + 1.
            If VALBK > (TROWC - PNLYC + 1) Then VALBK = TROWC - PNLYC + 1
            If VALBK < VSB.Minimum Then VALBK = VSB.Minimum
            If VALBK > VSB.Maximum Then VALBK = VSB.Maximum
            VSB.Value = VALBK
        End If
    End Sub
    Private Sub VSB_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB.Scroll
        '[Scroll]で発生　[MouseWheel]では発生しない
        'マウス左ボタンが押されているか調べる
        If (System.Windows.Forms.Control.MouseButtons And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            '左ボタンが押されている時は、タイマーで処理
            VSBSF = 1
            Timer1.Enabled = False
            Timer1.Interval = 500
            Timer1.Enabled = True
            Timer1.Start()
        End If
    End Sub
    Private Sub VSBSW1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VSBSW1.Click
        Dim VALBK As Integer
        VALBK = VSB.Value
        ' Pages up by a whole screen of rows; VSBCF 2 marks a button source so ValueChanged
        ' redraws.
        VALBK = VALBK - PNLYC
        If VALBK < 1 Then VALBK = 1
        VSBSF = 0
        VSBCF = 2
        VSB.Value = VALBK
        VSBAK = VALBK
    End Sub
    Private Sub VSBSW2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VSBSW2.Click
        Dim VALBK As Integer
        VALBK = VSB.Value
        VALBK = VALBK + PNLYC
        ' Pages down and stops at the last full page; TROWC 10 and PNLYC 4 give 7.
        If VALBK > (TROWC - PNLYC + 1) Then VALBK = TROWC - PNLYC + 1
        If VALBK < 1 Then VALBK = 1
        VSBSF = 0
        VSBCF = 3
        VSB.Value = VALBK
        VSBAK = VALBK
    End Sub
    Private Sub VSB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSB.ValueChanged
        Dim Y As Integer
        ' Value changes are acted on only while WSYSF is 1.
        If WSYSF = 1 Then
            If (System.Windows.Forms.Control.MouseButtons And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
                '左ボタンが押されている時は、タイマーで処理
                Y = 1
            Else
                Y = 0
            End If
            ' During a resize it snaps to the row that holds BBTBLBAK, so 9 with PNLXC 4 gives row
            ' 3; VSBSF stays 1 during the assignment so the nested event does not snap again.
            If RESIZEF = 1 And VSBSF = 0 Then
                VSBSF = 1
                VSB.Value = Int(BBTBLBAK / PNLXC) + 1
                VSBSF = 0
            End If
            ' It redraws at once only when nothing is pending, the button is up, and a wheel or
            ' button set VSBCF; otherwise, once the button is up, VSB_ON(0) rebuilds the bar and
            ' redraws.
            If VSBSF = 0 And Y = 0 And VSBCF > 0 Then
                VSBCNG_EX()
            Else
                If Y = 0 Then
                    VSBCF = 0
                    VSB_ON(0)
                End If
            End If

        End If

    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The timer fires once; it runs the redraw only when a drag is still pending.
        Timer1.Enabled = False    'Timerを使用禁止にする
        If VSBSF = 1 Then
            VSBCNG_EX()
        End If
    End Sub
    Sub VSBCNG_EX()
        Dim VALBK As Integer
        Dim X As Integer
        If BUFF.Rows.Count <= 0 Then Exit Sub
        Call 処理中表示()
        ' The bar is disabled during the redraw so no new scroll events arrive.
        VSB.Enabled = False
        VALBK = VSB.Value
        X = VALBK
        ' Turns the 1-based top row into its first BBTBL index, so row 3 with PNLXC 4 gives 8,
        ' whose T02 start becomes BUFFSEL.
        X = (X - 1) * PNLXC
        BUFFSEL = BBTBL("T02", X).Value
        ' With DSPSW set or a resize in progress, the redraw is skipped but the position is still
        ' saved in VSBAK.
        If DSPSW = 0 And RESIZEF = 0 Then
            画像表示(0)
        End If
        VSBSF = 0
        VSBCF = 0
        VSBAK = VSB.Value
        VSB.Enabled = True
        Call 処理中消去()
    End Sub
    Private Sub PBASE_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PBASE.MouseHover
        PBASE.Select()
    End Sub
    Private Sub PBASE_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PBASE.MouseWheel
        '[Scroll]で発生　[MouseWheel]でも発生する
        Dim VALBK As Integer
        VALBK = VSB.Value
        ' Wheel turns over the image area work only while the scrollbar is shown.
        If VSBASE.Visible = False Then Exit Sub
        ' VSBCF is 4 only while Value is being assigned, so the ValueChanged it raises sees a
        ' wheel source; unlike the scrollbar's own wheel handler, this one does not stop Timer1.
        VSBCF = 4
        If e.Delta > 0 Then
            VALBK = VALBK - PNLYC / 2
            If VALBK < 1 Then VALBK = 1
            If VALBK < VSB.Minimum Then VALBK = VSB.Minimum
            If VALBK > VSB.Maximum Then VALBK = VSB.Maximum
            VSB.Value = VALBK
        Else
            VALBK = VALBK + PNLYC / 2
            If VALBK > (TROWC - PNLYC + 1) Then VALBK = TROWC - PNLYC + 1
            If VALBK < VSB.Minimum Then VALBK = VSB.Minimum
            If VALBK > VSB.Maximum Then VALBK = VSB.Maximum
            If VSB.Value <= VSB.Maximum Then
                VSB.Value = VALBK
            Else
                VSB.Value = VSB.Maximum
            End If

        End If
        VSBCF = 0
    End Sub
End Class
