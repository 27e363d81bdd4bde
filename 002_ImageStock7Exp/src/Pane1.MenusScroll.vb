' Keeps a numbered pick order over the rows of BUFF and drives the folder menu, the file-list menu
' and the scroll bar that pages the image panels. BUFF_INPFSET adds or removes one row, or every
' row sharing its C02 value, in the order held in column C08. It colors the grid row, its panel
' and its BLKTBL cell, recounts INSEL, then passes the result to the status line, 窓2 and the tray
' grid. The Opening handlers set which menu items are enabled from the copy flags, MDIRF and DIRF.
' Copy items only record a source, which the paste items read later. Scrolling uses the shared
' flags VSBSF (drag redraw pending), VSBCF (source of a change in the handlers below) and WSYSF
' (gate for VSB_ValueChanged), and VSBCNG_EX turns the scroll value into the first visible block
' and redraws.
Imports System.IO
Imports System.ComponentModel
Imports System.Collections.Specialized
Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles row SEL in the pick order and returns 0 on every path. A negative SEL or an empty
    ''' BUFF returns before anything changes, SELN included.
    ''' </summary>
    Public Function BUFF_INPFSET(ByVal SEL As Integer) As Integer
        BUFF_INPFSET = 0
        If SEL < 0 Then
            Exit Function
        End If
        If BUFF.Rows.Count = 0 Then
            Exit Function
        End If
        ' Records the last toggled row for the current window, whether it is being added or
        ' removed.
        SELN(窓NO) = SEL
        Dim W1 As Integer
        Dim ADRXX As Integer
        Dim ADRXY As Integer
        Dim ADRYY As Integer
        Dim Ii As Integer
        Dim Ij As Integer
        Dim Ik As Integer
        Dim Il As Integer
        Dim Im As Integer
        Dim Ix As Integer
        Dim lx1 As Integer
        Dim lx2 As Integer
        Dim Imx As Integer


        Ik = 0
        If WOPENF(3) = 1 Then
            情報表示.WNO = 窓NO
            情報表示.WBUFFNO = SEL
            情報表示.IMGDSP_CALL()
        End If
        ADRYY = 0
        ' Finds the block that holds SEL: the last BBTBL row whose T02 start is not above SEL. The
        ' loop stops at the first larger start, so it relies on T02 rising; with starts 0, 5, 12
        ' and SEL 7 it ends with ADRYY 1.
        For W1 = 0 To BBTBL.Rows.Count - 1
            If BBTBL.Item("T02", W1).Value <= SEL Then
                ADRYY = W1
            Else
                Exit For
            End If
        Next
        Ix = SEL - BBTBL.Item("T02", ADRYY).Value
        ' Panel number, 1-based from the first displayed block BADR1; block 7 with BADR1 5 gives
        ' panel 3.
        ADRXX = ADRYY - BADR1 + 1
        ' With BLKINF 0 only SEL is toggled; with BLKINF 1 every row that has SEL's C02 value is
        ' toggled together.
        Select Case BLKINF
            Case 0
                '[具体的にセルを指定する] 
                If BUFF.Item("C08", SEL).Value = 0 Then
                    INSEL = INSEL + 1
                    BUFF.Item("C08", SEL).Value = INSEL
                    For Ii = 0 To 17
                        BUFF.Item(Ii, SEL).Style.BackColor = Color.Pink
                    Next Ii
                    PICA(ADRXX).BackColor = COL2
                    ' Split the panel index into grid row and column for PNLXC panels per row;
                    ' index 6 with PNLXC 4 gives row 1, column 1.
                    ADRYY = Int((ADRXX - 1) / PNLXC)
                    ADRXX = ADRXX - 1 - ADRYY * PNLXC
                    BLKTBL.Item(ADRXX, ADRYY).Style.BackColor = Color.Pink
                    Ij = 0
                    ' INSEL is rebuilt by counting positive C08 values, so it matches the grid
                    ' even if it had drifted.
                    For W1 = 0 To BUFF.Rows.Count - 1
                        If BUFF.Item("C08", W1).Value > 0 Then
                            Ij = Ij + 1
                        End If
                    Next
                    INSEL = Ij
                Else
                    ' Keeps the removed place so the later places can close the gap.
                    Imx = BUFF.Item("C08", SEL).Value
                    BUFF.Item("C08", SEL).Value = 0
                    For Ii = 0 To 17
                        BUFF.Item(Ii, SEL).Style.BackColor = Color.White
                    Next Ii
                    PICA(ADRXX).BackColor = COL
                    ADRYY = Int((ADRXX - 1) / PNLXC)
                    ADRXX = ADRXX - 1 - ADRYY * PNLXC
                    BLKTBL.Item(ADRXX, ADRYY).Style.BackColor = Color.White
                    Ij = 0
                    For W1 = 0 To BUFF.Rows.Count - 1
                        ' Places above the removed one shift down by one, so the order stays 1..n
                        ' with no holes: 1,2,3,4 with 2 removed becomes 1,2,3.
                        If BUFF.Item("C08", W1).Value > Imx Then
                            BUFF.Item("C08", W1).Value = BUFF.Item("C08", W1).Value - 1
                        End If
                        If BUFF.Item("C08", W1).Value > 0 Then
                            Ij = Ij + 1
                        End If
                    Next
                    INSEL = Ij
                End If
            Case 1
                '[ネームでまとめて指定する] 
                If BUFF.Item("C08", SEL).Value = 0 Then
                    '選択
                    Imx = BUFF.Item("C02", SEL).Value
                    ' Names of the group's rows go in unsorted and are sorted once, so the group
                    ' takes its places in C00 name order.
                    CBOX1.Items.Clear()
                    CBOX1.Sorted = False
                    For W1 = 0 To BUFF.Rows.Count - 1
                        If BUFF.Item("C02", W1).Value = Imx Then
                            CBOX1.Items.Add(BUFF.Item("C00", W1).Value)
                        End If
                    Next
                    CBOX1.Sorted = True
                    ' Each sorted name gets the next places after the existing picks, so the whole
                    ' group is numbered after what was already picked.
                    For W2 = 0 To CBOX1.Items.Count - 1
                        For W1 = 0 To BUFF.Rows.Count - 1
                            If BUFF.Item("C00", W1).Value = CBOX1.Items.Item(W2) Then
                                INSEL = INSEL + 1
                                BUFF.Item("C08", W1).Value = INSEL
                                For Ij = 0 To 17
                                    BUFF.Item(Ij, W1).Style.BackColor = Color.Pink
                                Next Ij
                                ' Only rows inside the displayed range ADR1..ADR2 have a panel to
                                ' color; this repeats the block lookup for row W1.
                                If ADR1 <= W1 And W1 <= ADR2 Then
                                    '表示位置にある場合着色する。
                                    ADRYY = 0
                                    For W3 = 0 To BBTBL.Rows.Count - 1
                                        If BBTBL.Item("T02", W3).Value <= W1 Then
                                            ADRYY = W3
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    PICA(ADRYY - BADR1 + 1).BackColor = COL2
                                    ' Same split: index 6
                                    ' with PNLXC 4 gives row 1, column 1.
                                    ADRXY = Int((ADRYY - BADR1 + 1 - 1) / PNLXC)
                                    ADRXX = ADRYY - BADR1 - ADRXY * PNLXC
                                    BLKTBL.Item(ADRXX, ADRXY).Style.BackColor = Color.Pink
                                    ' Leaves the row scan for this name once a displayed row has
                                    ' been colored; rows outside the range do not end the scan.
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                    Ij = 0
                    For W1 = 0 To BUFF.Rows.Count - 1
                        If BUFF.Item("C08", W1).Value > 0 Then
                            Ij = Ij + 1
                        End If
                    Next
                    INSEL = Ij
                Else
                    ' A picked group is cleared only when DRGKEY is 0; otherwise the click changes
                    ' nothing.
                    If DRGKEY = 0 Then
                        '非選択
                        Imx = BUFF.Item("C02", SEL).Value
                        CBOX1.Items.Clear()
                        CBOX1.Sorted = False
                        For W1 = 0 To BUFF.Rows.Count - 1
                            If BUFF.Item("C02", W1).Value = Imx Then
                                ' Places are padded to five digits so that CBOX1's string sort
                                ' follows number order: "00012" sorts after "00003", while "12"
                                ' would sort before "3".
                                CBOX1.Items.Add(Microsoft.VisualBasic.Right(("00000" & BUFF.Item("C08", W1).Value), 5))
                                BUFF.Item("C08", W1).Value = 0
                                For Ij = 0 To 17
                                    BUFF.Item(Ij, W1).Style.BackColor = Color.White
                                Next Ij
                                If ADR1 <= W1 And W1 <= ADR2 Then
                                    '表示位置にある場合着色する。
                                    ADRYY = 0
                                    For W3 = 0 To BBTBL.Rows.Count - 1
                                        If BBTBL.Item("T02", W3).Value <= W1 Then
                                            ADRYY = W3
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    PICA(ADRYY - BADR1 + 1).BackColor = COL
                                    ADRXY = Int((ADRYY - BADR1 + 1 - 1) / PNLXC)
                                    ADRXX = ADRYY - BADR1 - ADRXY * PNLXC
                                    BLKTBL.Item(ADRXX, ADRXY).Style.BackColor = Color.White
                                End If
                            End If
                        Next
                        CBOX1.Sorted = True
                        ' After sorting, item 0 is the smallest place the group held, and Val
                        ' reads "00003" as 3. The list is never empty, because SEL's own row
                        ' always matches its C02.
                        Ij = Val(CBOX1.Items.Item(0))

                        ' Places at or above that smallest one drop by the group size. If the
                        ' group held 3 and 4 (count 2), 5 becomes 3 and 6 becomes 4. The group's
                        ' rows are already 0, so they are left alone. The result has no holes when
                        ' the group's places were consecutive.
                        For W1 = 0 To BUFF.Rows.Count - 1
                            If BUFF.Item("C08", W1).Value >= Ij Then
                                BUFF.Item("C08", W1).Value = BUFF.Item("C08", W1).Value - CBOX1.Items.Count
                            End If
                        Next
                        Ij = 0
                        For W1 = 0 To BUFF.Rows.Count - 1
                            If BUFF.Item("C08", W1).Value > 0 Then
                                Ij = Ij + 1
                            End If
                        Next
                        INSEL = Ij
                    End If
                End If


        End Select
        ' Clamps the count at zero, then updates the status line and 窓2, and updates the tray grid
        ' when it is open (WOPENF(6)).
        If INSEL < 0 Then INSEL = 0
        STATUS表示()
        両窓INSEL連動()
        If WOPENF(6) = 1 Then 仮置きINSELSET()
    End Function
    ''' <summary>
    ''' Copies each BUFF row's column 8 into column 3 of the tray row that matches it, for this
    ''' window's grid (DGV1 for window 1, DGV2 for window 2), then redraws the tray. Every BUFF row
    ''' is checked against every tray row.
    ''' </summary>
    Public Sub 仮置きINSELSET()
        For W1 = 0 To BUFF.Rows.Count - 1
            Select Case 窓NO
                Case 1
                    For W2 = 0 To 仮置きトレイ.DGV1.Rows.Count - 1
                        ' A tray row matches when its column 0 equals BUFF column 3 and its column
                        ' 4 equals BUFF column 17.
                        If BUFF.Item(3, W1).Value = 仮置きトレイ.DGV1.Item(0, W2).Value And _
                            BUFF.Item(17, W1).Value = 仮置きトレイ.DGV1.Item(4, W2).Value Then
                            仮置きトレイ.DGV1.Item(3, W2).Value = BUFF.Item(8, W1).Value
                        End If
                    Next W2
                Case 2
                    For W2 = 0 To 仮置きトレイ.DGV2.Rows.Count - 1
                        If BUFF.Item(3, W1).Value = 仮置きトレイ.DGV2.Item(0, W2).Value And _
                            BUFF.Item(17, W1).Value = 仮置きトレイ.DGV2.Item(4, W2).Value Then
                            仮置きトレイ.DGV2.Item(3, W2).Value = BUFF.Item(8, W1).Value
                        End If
                    Next W2
            End Select
        Next W1
        仮置きトレイ.INPPIC再描写()
    End Sub
''' <summary>
''' Copies this window's buffer and pick count to 窓2, but only when 窓2 is open, shows the same
''' folder and its TABP is above 1.
''' </summary>
Public Sub 両窓INSEL連動()
    If WOPENF(2) > 0 Then
        If FileListBox1.Path = 窓2.FileListBox1.Path Then
            If 窓2.TABP > 1 Then
                窓2.処理中表示()
                窓2.RESIZEF = 1
                窓2.BK14退避()
                ' The copy runs between 窓2's BK14退避 and BK14復帰INSEL calls, with 窓2.RESIZEF raised,
                ' and INSEL is set after the restore.
                Call 両窓BUFFCOPY1TO2()
                窓2.BK14復帰INSEL()
                窓2.INSEL = INSEL
                窓2.RESIZEF = 0
                窓2.処理中消去()
            End If
        End If
    End If
End Sub

    ''' <summary>
    ''' Clears every pick and its row color and zeroes INSEL; panel and BLKTBL colors are not reset
    ''' here.
    ''' </summary>
    Public Sub INSEL_ALLCLR()
        Dim W1 As Integer
        Dim W2 As Integer
        For W1 = 0 To BUFF.Rows.Count - 1
            BUFF.Item("C08", W1).Value = 0
            For W2 = 0 To 17
                BUFF.Item(W2, W1).Style.BackColor = Color.White
            Next W2
        Next W1
        INSEL = 0
    End Sub
    Public Sub 退避BUFF初期設定()
        Dim OBJROW As DataGridViewRow
        BKBUFF.SelectAll()
        ' Iterates a snapshot array, so removing rows does not break the loop. The new-row
        ' placeholder is skipped because it cannot be removed.
        For Each OBJROW In BKBUFF.Rows.Cast(Of DataGridViewRow).ToArray()
            If OBJROW.IsNewRow = False Then
                BKBUFF.Rows.Remove(OBJROW)
            End If
        Next OBJROW
        BKBUFFC = 0
    End Sub
    Private Sub MenuDirB_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MenuDirB.Opening
        MENUDIR制御()
    End Sub
    ''' <summary>
    ''' Runs as the folder menu opens. Paste items first follow the copy flags; the MDIRF and DIRF
    ''' checks below run later and can switch them off.
    ''' </summary>
    Sub MENUDIR制御()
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
        If MDIRF = 0 Then
            Select Case DIRF(窓NO)
                ' When DIRF for this window is above 1, copying and both pastes are off; otherwise
                ' the paste items keep the state set by the flags above.
                Case Is > 1
                    フォルダ作成ToolStripMenuItem.Enabled = True
                    フォルダコピーToolStripMenuItem.Enabled = False
                    フォルダー貼付ToolStripMenuItem.Enabled = False
                    フォルダ削除ToolStripMenuItem.Enabled = True
                    フォルダ名変更ToolStripMenuItem.Enabled = True
                    ファイル貼付ToolStripMenuItem1.Enabled = False
                    リンク変換ToolStripMenuItem.Enabled = True
                Case Else
                    フォルダ作成ToolStripMenuItem.Enabled = True
                    フォルダコピーToolStripMenuItem.Enabled = True
                    フォルダ削除ToolStripMenuItem.Enabled = True
                    フォルダ名変更ToolStripMenuItem.Enabled = True
                    リンク変換ToolStripMenuItem.Enabled = True
            End Select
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
        フォルダ作成(1)
    End Sub
    Private Sub フォルダコピーToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles フォルダコピーToolStripMenuItem.Click
        フォルダコピー()
    End Sub
    Private Sub フォルダー貼付ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles フォルダー貼付ToolStripMenuItem.Click
        フォルダ貼付()
    End Sub
    Private Sub フォルダ削除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles フォルダ削除ToolStripMenuItem.Click
        フォルダ削除(1)
    End Sub
    Private Sub フォルダ名変更ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles フォルダ名変更ToolStripMenuItem.Click
        フォルダ名変更(1)
    End Sub
    Private Sub ファイル貼付ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ファイル貼付ToolStripMenuItem1.Click
        ファイル貼付DIR()
    End Sub
    ''' <summary>
    ''' Only records the selected folder. Nothing is copied until フォルダ貼付 runs with DIRCOPYF set.
    ''' </summary>
    Sub フォルダコピー()
        DIRCOPYF = 1
        DIRCOPYA = DirListBox1.DirList(DirListBox1.DirListIndex)
    End Sub
    Sub フォルダ貼付()
        On Error GoTo ERRHAND
        Dim W1 As String
        Dim W2 As String
        Dim W3 As String
        Dim ADR1 As Integer
        Dim W13 As Integer
        Dim W17 As Integer
        処理中表示()
        ' The destination is the folder selected in the list now, not the one recorded at copy
        ' time.
        W1 = DirListBox1.DirList(DirListBox1.DirListIndex)
        ADR1 = 0
        ' Finds the last "\" or "/" in the source path; "C:\a\b" gives 5, so W2 becomes "b".
        For W17 = 1 To Len(DIRCOPYA)
            If Mid(DIRCOPYA, W17, 1) = "\" Or Mid(DIRCOPYA, W17, 1) = "/" Then
                ADR1 = W17
            End If
        Next
        W2 = Microsoft.VisualBasic.Right(DIRCOPYA, Len(DIRCOPYA) - ADR1)
        W3 = Microsoft.VisualBasic.Left(DIRCOPYA, ADR1 - 1)
        ' Dir with vbDirectory returns the folder's name when it exists, so a match means the
        ' destination already has that name and nothing is copied.
        If Microsoft.VisualBasic.Dir(W1 & "\" & W2, vbDirectory) = W2 Then
            MsgBox("移動先に同名のフォルダが存在します。")
            GoTo JUMP1
        End If
        ' Copies the whole tree under the same last-segment name, then points the list at the
        ' destination so the new folder shows.
        My.Computer.FileSystem.CopyDirectory(DIRCOPYA, W1 & "\" & W2)
        DirListBox1.Path = W1
        DirListBox1.Refresh()
JUMP1:
        処理中消去()
        Exit Sub
' Any error from the path handling or the copy lands here; the busy display is cleared before the
' messages appear.
ERRHAND:
        処理中消去()
        MsgBox("[フォルダ貼付]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub
    End Sub
    Sub ファイル貼付DIR()
        On Error GoTo ERRHAND
        ' Only a paste from the system clipboard, marked by FILECOPYA holding "CLIPBOARD", is
        ' handled here; any other value does nothing.
        If FILECOPYA = "CLIPBOARD" Then
            Dim W1 As String
            Dim W2 As String
            Dim W3 As String
            Dim ADR1 As Integer
            Dim W13 As Integer
            Dim W17 As Integer
            Dim W18 As Integer
            If Clipboard.ContainsFileDropList() = True Then
                W1 = DirListBox1.DirList(DirListBox1.DirListIndex)
                Dim map As StringCollection = Clipboard.GetFileDropList()
                Dim filePath As String
                For Each filePath In map
                    W2 = filePath
                    ADR1 = 0
                    ' The name is the text after the last "\"; unlike フォルダ貼付, "/" is not treated
                    ' as a separator here.
                    For W17 = 1 To Len(W2)
                        If Mid(W2, W17, 1) = "\" Then
                            ADR1 = W17
                        End If
                    Next
                    W3 = Microsoft.VisualBasic.Right(W2, Len(W2) - ADR1)
                    ' A positive FNAMECHK result leads to the overwrite prompt. Yes deletes the
                    ' existing file and then copies; No offers a copy under the name from
                    ' NEWFNAME; Cancel skips the file.
                    If FNAMECHK(W1, W3) > 0 Then
                        If MsgBox("貼付先に同名ファイルが存在します。上書きしますか。", MsgBoxStyle.YesNo) = vbYes Then
                            File.Delete(W1 & "\" & W3)
                            FileCopy(W2, W1 & "\" & W3)
                        Else
                            If MsgBox("別名保存(後に追番をつけて保存)しますか。", MsgBoxStyle.OkCancel) = vbOK Then
                                Dim NFL As String
                                NFL = NEWFNAME(W1, W3)
                                FileCopy(W2, W1 & "\" & NFL)
                            End If
                        End If
                    Else
                        FileCopy(W2, W1 & "\" & W3)
                    End If
                Next
                ' The file list is reloaded once, after every file in the drop list has been
                ' handled.
                FileListBox1.Path = W1
                FileListBox1.Refresh()
            End If
        End If
        Exit Sub
' The first error ends the whole paste, so files after the failing one are not copied.
ERRHAND:
        MsgBox("[ファイル貼付DIR]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub
    End Sub
    Private Sub MenuListB_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MenuListB.Opening
        MENULIST制御()
    End Sub
    ''' <summary>
    ''' Runs as the file-list menu opens. With MDIRF nonzero every item is off.
    ''' </summary>
    Sub MENULIST制御()
        If MDIRF = 0 Then
            If FILECOPYF = 0 Then
                ファイル貼付ToolStripMenuItem.Enabled = False
            Else
                ファイル貼付ToolStripMenuItem.Enabled = True
            End If
            ' With DIRF above 1 every file action is off, paste included. Otherwise paste keeps
            ' the FILECOPYF state set just above.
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
            ' Renaming needs exactly one file, so it is turned off when more than one is selected.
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
    Private Sub ファイルコピーToolStripMenuItem_Click(ByVal sender As Object, _
           ByVal e As System.EventArgs) Handles ファイルコピーToolStripMenuItem.Click
        ファイルコピー(1)
    End Sub
    Private Sub ファイル貼付ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル貼付ToolStripMenuItem.Click
        ファイル貼付FILE(1)
    End Sub
    Private Sub ファイル削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル削除ToolStripMenuItem.Click
        ファイル削除(1)
    End Sub
    Private Sub ファイル名変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル名変更ToolStripMenuItem.Click
        ファイル名変更(1, 0)
    End Sub
    Private Sub 画像表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像表示ToolStripMenuItem.Click
        選択画像表示(1)
    End Sub
    ''' <summary>
    ''' Shows the scroll panel and sizes it from the block table. PARAM 0 also restores the
    ''' remembered position VSBAK and redraws; any PARAM leaves VSBSF and VSBCF at 0.
    ''' </summary>
    Sub VSB_ON(ByVal PARAM As Integer)
        Dim W1 As Integer
        Dim W2 As Integer
        W1 = Me.PNLXC
        W2 = Me.PNLCNT
        VSBASE.Visible = True
        VSBSF = PARAM
        IMGC1 = PNLXC * WDBIC(窓NO)
        ' Number of panel rows, rounded up: 10 blocks with PNLXC 4 gives Int(9/4 + 1) = 3, and 8
        ' blocks gives 2.
        TROWC = Int((BBTBL.Rows.Count - 1) / PNLXC + 1)
        If PARAM = 0 Then
            Dim WSYSFBK As Integer
            ' WSYSF is set to 0 while the bar is configured, so the value changes below do not
            ' re-enter VSB_ValueChanged; it is restored after the redraw.
            WSYSFBK = WSYSF
            WSYSF = 0
            VSB.SmallChange = 1
            ' A WinForms scroll bar can be moved by the user only up to Maximum - LargeChange + 1.
            ' That is TROWC - PNLYC + 1, the same last full page used by the clamps below.
            VSB.LargeChange = Me.PNLYC
            VSB.Maximum = TROWC
            VSB.Minimum = 1
            ' A remembered position past the last row moves back to the last full page; the next
            ' checks keep it within Maximum and at least 1.
            If Me.VSBAK > TROWC Then
                Me.VSBAK = TROWC - (PNLYC - 1)
            End If
            If VSBAK > VSB.Maximum Then
                Me.VSBAK = VSB.Maximum
            End If
            If VSBAK > 0 Then
                VSB.Value = Me.VSBAK
            Else
                VSB.Value = 1
            End If
            ' VSBAK is stored from the bar, so it holds the value the bar accepted.
            VSBAK = VSB.Value
            VSBCNG_EX()
            WSYSF = WSYSFBK
        End If
        VSBSF = 0
        VSBCF = 0
    End Sub
    Sub VSB_OFF()
        VSBASE.Visible = False
    End Sub
''' <summary>
''' Focusing the bar on hover lets it receive mouse-wheel events.
''' </summary>
Private Sub VSB_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSB.MouseHover
    VSB.Select()
End Sub
Private Sub VSB_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VSB.MouseWheel
    Dim W1 As Integer
    W1 = Me.VSB.Value
    ' Stops any pending drag redraw. VSBCF 1 lets VSB_ValueChanged redraw at once for a wheel
    ' move.
    Timer1.Enabled = False
    Me.VSBCF = 1
    If e.Delta > 0 Then
        ' Moves half a page. PNLYC/2 is a Double, so the Integer result uses Visual Basic's
        ' round-half-to-even: value 10 with PNLYC 3 gives 8.5, stored as 8.
        W1 = W1 - Me.PNLYC / 2
        If W1 < 1 Then
            W1 = 1
        End If
        If W1 < VSB.Minimum Then
            W1 = VSB.Minimum
        End If
        If W1 > VSB.Maximum Then
            W1 = VSB.Maximum
        End If
        Me.VSB.Value = W1
    Else
        W1 = W1 + Me.PNLYC / 2
        ' Scrolling down stops at the last full page, TROWC - PNLYC + 1.
        If W1 > TROWC - PNLYC + 1 Then
            W1 = TROWC - (PNLYC - 1)
        End If
        If W1 < VSB.Minimum Then
            W1 = VSB.Minimum
        End If
        If W1 > VSB.Maximum Then
            W1 = VSB.Maximum
        End If
        Me.VSB.Value = W1
    End If
End Sub
Private Sub VSB_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB.Scroll
    Dim MSBTN As Integer
    ' While the thumb is dragged with the left button, each Scroll event restarts a 500 ms timer.
    ' The redraw waits until the thumb has been still that long, instead of running on every step.
    If (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left Then
        VSBSF = 1
        Timer1.Enabled = False
        Timer1.Interval = 500
        Timer1.Enabled = True
        Timer1.Start()
    End If
End Sub
Private Sub VSBSW1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VSBSW1.Click
    Dim W1 As Integer
    W1 = Me.VSB.Value
    W1 = W1 - Me.PNLYC
    If W1 < 1 Then
        W1 = 1
    End If
    ' VSBSF is cleared before the value is set, so VSB_ValueChanged redraws at once; VSBCF 2 marks
    ' a page-up button change.
    Me.VSBSF = 0
    Me.VSBCF = 2
    Me.VSB.Value = W1
    Me.VSBAK = W1
End Sub
Private Sub VSBSW2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VSBSW2.Click
    Dim W1 As Integer
    W1 = Me.VSB.Value
    W1 = W1 + Me.PNLYC
    ' Page down is clamped to the last full page, then to at least 1 for grids shorter than one
    ' page.
    If W1 > TROWC - PNLYC + 1 Then
        W1 = TROWC - (PNLYC - 1)
    End If
    If W1 < 1 Then
        W1 = 1
    End If
    Me.VSBSF = 0
    Me.VSBCF = 3
    Me.VSB.Value = W1
    Me.VSBAK = W1
End Sub
''' <summary>
''' Ignored unless WSYSF is 1. While the left button is down nothing happens here, and the timer
''' from VSB_Scroll does the redraw.
''' </summary>
Private Sub VSB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSB.ValueChanged
    If Me.WSYSF = 1 Then
        Dim MSBTN As Integer
        If (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left Then
            MSBTN = 1
        Else
            MSBTN = 0
        End If
        ' During a resize the bar is moved to the row holding block BBTBLBAK: 9 with PNLXC 4 gives
        ' row 3. VSBSF stays 1 while the value is set, so the nested event does not take the
        ' redraw branch.
        If Me.RESIZEF = 1 And VSBSF = 0 Then
            VSBSF = 1
            VSB.Value = Int(Me.BBTBLBAK / Me.PNLXC) + 1
            VSBSF = 0
        End If
        ' A change from the wheel or the buttons (VSBCF set) with no drag pending redraws
        ' directly. Any other change with the button up rebuilds through VSB_ON(0).
        If VSBSF = 0 And MSBTN = 0 And VSBCF > 0 Then
            VSBCNG_EX()
        Else
            If MSBTN = 0 Then
                VSBCF = 0
                VSB_ON(0)
            End If
        End If
    End If
End Sub
''' <summary>
''' One-shot: the timer is turned off first. The redraw runs only if a drag is still pending,
''' because a wheel or button redraw in between has already cleared VSBSF.
''' </summary>
Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    Timer1.Enabled = False
    If VSBSF = 1 Then
        VSBCNG_EX()
    End If
End Sub
''' <summary>
''' Redraws the panels from the current scroll row; it does nothing when BUFF is empty.
''' </summary>
Public Sub VSBCNG_EX()
    Dim W1 As Integer
    Dim SBR As Integer
    If BUFF.Rows.Count > 0 Then
        処理中表示()
        ' The bar is disabled during the redraw so that new scroll input cannot start a second
        ' redraw partway through.
        VSB.Enabled = False
        ' The top visible row's first block is (Value - 1) * PNLXC; value 3 with PNLXC 4 gives
        ' block 8, and its T02 start becomes BUFFSEL.
        BUFFSEL = BBTBL.Item("T02", (VSB.Value - 1) * PNLXC).Value
        ' The images are drawn only when DSPSW is 0 and no resize is in progress; the bookkeeping
        ' below runs in either case.
        If DSPSW = 0 And Me.RESIZEF = 0 Then
            画像表示(0)
        End If
        VSBSF = 0
        VSBCF = 0
        ' Resetting both flags and saving the position ends the scroll cycle, so the next
        ' VSB_ON(0) returns to this row.
        VSBAK = VSB.Value
        VSB.Enabled = True
        処理中消去()
    End If
End Sub
''' <summary>
''' Focusing the panel area on hover lets it receive mouse-wheel events.
''' </summary>
Private Sub PBASE_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PBASE.MouseHover
    PBASE.Select()
End Sub
End Class
