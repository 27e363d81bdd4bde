' Block editing for the BUFF grid, whose rows are 18 columns keyed by C00 (order number), C02
' (block number), C08 (selection order) and column 16 (group). Registration moves the selected
' rows, then every later row, into the staging grid BKBUFF, and copies them back so the selection
' becomes one contiguous block. Release gives each selected row its own block number. A BUFF sort
' can optionally regroup rows by block. Both edits call BK14退避 and sort by C00 first, then finish
' with BK14復帰, 両窓BUFF連動 and DATA変更F = 1, so the other window and the change flag follow every
' edit.
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Regroups rows so that rows sharing a column 2 value sit together, in order of first
    ''' appearance. For example, column 2 values 1,2,1,3,2 come back as 1,1,2,2,3.
    ''' </summary>
    Public Sub BLK寄せ()
        Dim ERF, IX, ICT, IDX, U, O1, O2 As Integer
        退避BUFF初期設定() '2010.11.05
        ' Moves every used row (C00 > 0) to BKBUFF and blanks it in BUFF, so BUFF can be refilled
        ' from index 0.
        For U = 0 To BUFF.Rows.Count - 1
            If BUFF("C00", U).Value > 0 Then
                BKBUFF.Rows.Add()
                BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                For O1 = 0 To 17
                    BKBUFF(O1, BKBUFFC).Value = BUFF(O1, U).Value
                    BUFF(O1, U).Value = 0
                Next
                BKBUFFC = BKBUFFC + 1
            End If
        Next
        ' ICT is the next free BUFF row. A row copied back has its BKBUFF cells zeroed, so the
        ' outer loop skips rows already pulled forward by an earlier group.
        ICT = 0
        For U = 0 To BKBUFF.Rows.Count - 1
            If BKBUFF(0, U).Value > 0 Then
                For O1 = 0 To 17
                    BUFF(O1, ICT).Value = BKBUFF(O1, U).Value
                    BKBUFF(O1, U).Value = 0
                Next
                IX = BUFF(2, ICT).Value
                ICT = ICT + 1
                ' The gather runs only when IX is positive. Zeroed rows have column 2 = 0, so they
                ' never match a positive IX.
                If (BKBUFF.Rows.Count > 1) And
                        (BUFF.Rows.Count > ICT) And
                        (IX > 0) Then

                    For O2 = 0 To BKBUFF.Rows.Count - 1
                        If BKBUFF(2, O2).Value = IX Then
                            For O1 = 0 To 17
                                BUFF(O1, ICT).Value = BKBUFF(O1, O2).Value
                                BKBUFF(O1, O2).Value = 0
                            Next
                            ICT = ICT + 1
                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reacts only when WSYSF is 1. With BLKOUTF on, it regroups blocks after the user's sort and
    ''' rebuilds the table before redisplaying.
    ''' </summary>
    Private Sub BUFF_Sorted(sender As Object, e As System.EventArgs) Handles BUFF.Sorted
        If WSYSF <> 1 Then Exit Sub
        処理中表示()

        If BLKOUTF = 1 Then
            BLK寄せ()
        End If

        BBTBLSET()
        ' VSBSF is 1 only while the scroll bar is reset to 1, so code reading VSBSF can tell this
        ' change from a user scroll.
        VSBSF = 1
        VSB.Value = 1
        VSBSF = 0
        If DSPSW = 0 Then 画像表示(0)
        ' Sorting by column 8 redisplays but leaves 並FLG and the order view untouched.
        If BUFF.SortedColumn.Index = 8 Then
            GoTo L10
        End If
        ' Maps the sorted column to 並FLG. Columns 0–11 map to the same value, while 12↔14 and
        ' 13↔15 are swapped. A column above 15 leaves 並FLG as it was.
        Select Case BUFF.SortedColumn.Index
            Case 0
                並FLG = 0
            Case 1
                並FLG = 1
            Case 2
                並FLG = 2
            Case 3
                並FLG = 3
            Case 4
                並FLG = 4
            Case 5
                並FLG = 5
            Case 6
                並FLG = 6
            Case 7
                並FLG = 7
            Case 8
                並FLG = 0
            Case 9
                並FLG = 9
            Case 10
                並FLG = 10
            Case 11
                並FLG = 11
            Case 12
                並FLG = 14
            Case 13
                並FLG = 15
            Case 14
                並FLG = 12
            Case 15
                並FLG = 13
        End Select
        順列表示(1)
L10:
        処理中消去()
    End Sub

    Private Sub BLK登録ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles BLK登録ToolStripMenuItem.Click
        処理中表示() '処理時間に大きく係わる為　最初へ移動 2013.03/14
        ' With BLK selection on but nothing selected (INSEL = 0), nothing happens and no message
        ' is shown.
        If (BLKINF = 1) And (INSEL > 0) Then
            BLK登録()
        ElseIf BLKINF = 0 Then
            MsgBox("BLK選択が無効です。BLK選択を有効にして下さい。")
        End If
        処理中消去()
    End Sub

    Private Sub BLK解除ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles BLK解除ToolStripMenuItem.Click
        処理中表示()
        BLK解除()
        処理中消去()
    End Sub
    Private Sub 全選択ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 全選択ToolStripMenuItem.Click
        処理中表示()
        全選択()
        処理中消去()
    End Sub
    Private Sub 選択解除ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 選択解除ToolStripMenuItem.Click
        処理中表示()
        選択解除()
        処理中消去()
    End Sub

    ''' <summary>
    ''' Returns 1 when the selected rows do not all have the same C00 − C08 difference, otherwise 0,
    ''' including when nothing is selected. For example, C00 5,6,7 with C08 1,2,3 gives 4,4,4 and
    ''' returns 0, while C00 5,7 with C08 1,2 gives 4,5 and returns 1.
    ''' </summary>
    Private Function INSELCHK() As Integer
        Dim U, INA As Integer
        Dim ERF, BNO, SNO As Integer
        INSELCHK = 0
        BNO = -1
        SNO = 0
        ERF = -1

        For U = 0 To BUFF.Rows.Count - 1
            If BUFF("C08", U).Value > 0 Then
                If (BNO = -1) And (ERF = -1) Then
                    ERF = 0
                    BNO = BUFF("C00", U).Value - BUFF("C08", U).Value
                End If
                If BNO <> BUFF("C00", U).Value - BUFF("C08", U).Value Then
                    ERF = 1
                    Exit For
                End If
            End If
        Next
        If ERF = 1 Then
            INSELCHK = 1
        Else
            INSELCHK = 0
        End If
        Exit Function

    End Function
    ''' <summary>
    ''' Moves the selected rows into one block at the place of the first selected row of the chosen
    ''' group. For example, with rows 1–6 where 2 and 5 are selected in one group, BL1 = 2, BKBUFF
    ''' holds 2,5,3,4,6, and BUFF ends as 1,2,5,3,4,6, then renumbered.
    ''' </summary>
    Public Sub BLK登録()
        Dim ERF, SNO, LNO, BL1, BN, BX, BY, ICT, U, O1, O2 As Integer
        DSPSW = 1
        SNO = -1
        LNO = 0
        BL1 = 0
        If BKBUFF.Rows.Count > 0 Then 退避BUFF初期設定() '13.03/14 ここに移動
        If (BLKINF = 1) And (INSEL > 0) Then
            BK14退避() '_EXP
            ''14の退避に最大13'2012/10/31
            '14とBK14の番号が重複の恐れ
            BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
            並FLG = 0
            ' MBUFF holds one entry per distinct column 16 value among the selected rows: C00,
            ' column 2 and column 16 of the first such row.
            For O1 = 0 To 99
                MBUFF(O1, 0) = 0
                MBUFF(O1, 1) = 0
                MBUFF(O1, 2) = 0
            Next
            MBCT = 0
            ' The rows were sorted by C00 just before, so each entry is the group's topmost
            ' selected row.
            For U = 0 To BUFF.Rows.Count - 1
                If BUFF("C08", U).Value > 0 Then
                    If MBCT = 0 Then
                        MBUFF(MBCT, 0) = BUFF(0, U).Value
                        MBUFF(MBCT, 1) = BUFF(2, U).Value
                        MBUFF(MBCT, 2) = BUFF(16, U).Value
                        MBCT = MBCT + 1
                    Else
                        ERF = 0
                        For O2 = 0 To MBCT - 1
                            If BUFF(16, U).Value = MBUFF(O2, 2) Then
                                ERF = 1
                                Exit For
                            End If
                        Next
                        If ERF = 0 Then
                            MBUFF(MBCT, 0) = BUFF(0, U).Value
                            MBUFF(MBCT, 1) = BUFF(2, U).Value
                            MBUFF(MBCT, 2) = BUFF(16, U).Value
                            MBCT = MBCT + 1
                        End If
                    End If
                    BKBUFF.Rows.Add()
                    BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                    For O1 = 0 To 17
                        BKBUFF(O1, BKBUFFC).Value = BUFF(O1, U).Value
                        BUFF(O1, U).Value = 0
                    Next
                    BKBUFFC = BKBUFFC + 1
                End If
            Next
            MBNO = -1
            ' When there is more than one group, a dialog centred on this form decides MBNO. MBNO
            ' stays −1 unless the dialog sets it.
            If MBCT > 1 Then
                MDIR選択.LISTSET(窓NO)
                MDIR選択.Location = New Point(CInt(Me.Left + Me.Width / 2 - MDIR選択.Width / 2), CInt(Me.Top + Me.Height / 2 - MDIR選択.Height / 2))
                MDIR選択.ShowDialog()
            Else
                ' With a single group that group is used. If no row had C08 > 0, MBUFF(0, 2) is
                ' the cleared 0.
                MBNO = MBUFF(0, 2)
            End If
            ' MBNO = −1 goes to the Else branch, which puts the rows back unchanged.
            If MBNO > -1 Then
                For O2 = 0 To MBCT - 1
                    If MBUFF(O2, 2) = MBNO Then
                        BL1 = MBUFF(O2, 0)
                        LNO = MBUFF(O2, 1)
                        Exit For
                    End If
                Next

                ' Every staged row takes the chosen group's block number and group, so the whole
                ' block joins that group.
                For U = 0 To BKBUFF.Rows.Count - 1
                    BKBUFF(2, U).Value = LNO
                    BKBUFF(16, U).Value = MBNO '2012/03/26
                Next

                ' Selected rows in BUFF were already zeroed, so only unselected rows after BL1
                ' move, and they land after the block.
                For U = 0 To BUFF.Rows.Count - 1
                    If BUFF(0, U).Value > BL1 Then
                        BKBUFF.Rows.Add()
                        BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                        For O1 = 0 To 17
                            BKBUFF(O1, BKBUFFC).Value = BUFF(O1, U).Value
                            BUFF(O1, U).Value = 0
                        Next
                        BKBUFFC = BKBUFFC + 1
                    End If
                Next


                ' After compacting, ICT is the first empty row, where the staged rows are appended
                ' in order.
                BUFF前詰()
                For ICT = 0 To BUFF.Rows.Count - 1
                    If BUFF("C00", ICT).Value = 0 Then
                        Exit For
                    End If
                Next

                For U = 0 To BKBUFF.Rows.Count - 1
                    For O1 = 0 To 17
                        BUFF(O1, ICT).Value = BKBUFF(O1, U).Value
                    Next
                    ICT = ICT + 1
                Next


                ' Rewrites C00 as 1..n and packs C02 into consecutive block numbers.
                BUFFRENUM(0) 'Call 2011/05/27
                DSPSW = 1
                BK14復帰(0, 0) 'Call
                両窓BUFF連動()
                DATA変更F = 1
            Else
                ' Same refill as above, but the moved rows kept their C00 values, so the sort
                ' restores the original order.
                BUFF前詰()
                For ICT = 0 To BUFF.Rows.Count - 1
                    If BUFF("C00", ICT).Value = 0 Then
                        Exit For
                    End If
                Next
                For U = 0 To BKBUFF.Rows.Count - 1
                    For O1 = 0 To 17
                        BUFF(O1, ICT).Value = BKBUFF(O1, U).Value
                    Next
                    ICT = ICT + 1
                Next
                BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
            End If
        ElseIf BLKINF = 0 Then
            MsgBox("BLK選択が無効です。BLK選択を有効にして下さい。")
        End If
        ' The selection is cleared on every path, including when BLK selection is off.
        If WOPENF(6) = 1 Then 仮置きINSELSET()
        選択解除()
    End Sub

    ''' <summary>
    ''' Packs used rows to the top in their existing order, zeroing the rows they leave. For
    ''' example, C00 3,0,0,7,0,9 becomes 3,7,9,0,0,0.
    ''' </summary>
    Public Sub BUFF前詰()
        Dim U, BLK, O1, O2 As Integer
        BLK = -1
        For U = 0 To BUFF.Rows.Count - 1
            ' BLK is the first empty slot. It only advances, and each moved row fills it.
            If (BUFF("C00", U).Value = 0) And (BLK < 0) Then
                BLK = U
            End If
            If (BUFF("C00", U).Value > 0) And (BLK > -1) Then
                For O1 = 0 To 17
                    BUFF(O1, BLK).Value = BUFF(O1, U).Value()
                    BUFF(O1, U).Value = 0
                Next
                BLK = BLK + 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Numbers C00 as 1..n. With MODE 0 and DIRF(窓NO) &lt; 2 it also renumbers C02, adding one at
    ''' each change from the previous row. For example, 7,7,3,3,9 becomes 1,1,2,2,3, and 7,3,7
    ''' becomes 1,2,3. Leading rows whose C02 is 0 keep block 0, since NNO starts at 0.
    ''' </summary>
    Public Sub BUFFRENUM(ByVal MODE As Integer)
        Dim BNO, NNO, U, ics As Integer
        BNO = 0
        NNO = 0
        For U = 0 To BUFF.Rows.Count - 1
            BUFF("C00", U).Value = U + 1
            If (MODE = 0) And (DIRF(窓NO) < 2) Then
                If NNO <> BUFF("C02", U).Value Then
                    NNO = BUFF("C02", U).Value
                    BNO = BNO + 1
                End If
                BUFF("C02", U).Value = BNO
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits the selected rows out of their blocks and clears their selection marks and pink
    ''' background.
    ''' </summary>
    Public Sub BLK解除()
        Dim U, BNO, JX, IMGCN, O1 As Integer

        If (BLKINF = 1) And (INSEL > 0) Then
            DSPSW = 1
            BK14退避() '_EXP
            BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
            並FLG = 0
            BNO = 0
            IMGCN = IMGCNT + 1

            If (並FLG = 0) And (BLKINF = 1) And (INSEL > 0) Then
                For U = 0 To BUFF.Rows.Count - 1 '2014/03/22
                    If BUFF("C08", U).Value > 0 Then
                        IMGCN = IMGCN + 1
                        ' Each selected row becomes its own block, numbered by its row number.
                        If DIRF(窓NO) < 2 Then BUFF("C02", U).Value = BUFF("C00", U).Value
                        '2011/01/26 変更あり双方曲通過変更　一括
                        If DIRF(窓NO) = 2 Then
                            ' In DIRF mode 2 the block number comes from C01, and the image record
                            ' for column 1 is read and then edited.
                            BUFF("C02", U).Value = BUFF("C01", U).Value
                            DBF(4, 1) = BUFF(1, U).Value
                            DBREAD_IMAGE()
                            ' Assigned again after the read, so the edit receives the column 1
                            ' value whatever DBREAD_IMAGE left in DBF.
                            DBF(4, 1) = BUFF(1, U).Value
                            DBF(4, 2) = BUFF(1, U).Value
                            DBEDIT_IMAGE()
                        End If
                        ' BNO becomes positive once a selected row has been handled, so only rows
                        ' after the first selected row get the offset below.
                        BNO = BUFF("C02", U).Value

                        '選択FLGのクリア
                        BUFF("C08", U).Value = 0
                        For O1 = 0 To 17
                            BUFF(O1, U).Style.BackColor = Color.White
                        Next
                    Else
                        If BNO > 0 Then
                            ' The 10000 offset lifts unselected block numbers above the per-row
                            ' numbers taken from C00, so they stay distinct while BUFF has fewer
                            ' than 10000 rows. For example, C02 3 after selected row 3 becomes
                            ' 10003.
                            BUFF("C02", U).Value = BUFF("C02", U).Value + 10000 '2017/04/06
                        End If
                    End If
                Next

                INSEL = 0 '2013.04/15
                ' INSEL is cleared first, then blocks are reassigned in mode 2.
                BUFFBLK初期割当(2)
            End If

            DSPSW = 1 'ここで再表示 2013.03/16
            BK14復帰(1, 0) '_EXP
            両窓BUFF連動()
            DATA変更F = 1 '2014/03/22
        ElseIf BLKINF = 0 Then
            MsgBox("BLK選択が無効です。BLK選択を有効にして下さい。")
        End If
        If WOPENF(6) = 1 Then 仮置きINSELSET()
    End Sub
    Private Sub BLKIN_Click(sender As System.Object, e As System.EventArgs) Handles BLKIN.Click
        If BLKINF = 0 Then
            BLKSW_ON()
        Else
            BLKSW_OFF()
        End If
    End Sub
    Public Sub BLKSW_ON()
        BLKINF = 1
        BLKIN.BackColor = Color.LightGreen
    End Sub
    ''' <summary>
    ''' Selection mode turns off only when WDBIC(窓NO) is 1; otherwise the button stays on.
    ''' </summary>
    Public Sub BLKSW_OFF()
        If WDBIC(窓NO) = 1 Then
            BLKINF = 0 '編集スレーブ
            BLKIN.BackColor = Color.LightSteelBlue
        End If
    End Sub
    Private Sub BLKOUT_Click(sender As System.Object, e As System.EventArgs) Handles BLKOUT.Click
        If BLKOUTF = 0 Then
            BLKOUT_ON()
        Else
            BLKOUT_OFF()
        End If
    End Sub
    ''' <summary>
    ''' BLKOUTF is the switch BUFF_Sorted checks before regrouping with BLK寄せ.
    ''' </summary>
    Public Sub BLKOUT_ON()
        BLKOUTF = 1 'BLK抜き寄せ
        BLKOUT.BackColor = Color.LightGreen
    End Sub
    Public Sub BLKOUT_OFF()
        BLKOUTF = 0
        BLKOUT.BackColor = Color.LightSteelBlue
    End Sub

    ''' <summary>
    ''' Numbers every row's C08 as 1..n in grid order and paints it pink, so INSEL ends equal to the
    ''' row count.
    ''' </summary>
    Public Sub 全選択()
        INSEL = 0
        For Index As Integer = 0 To BUFF.Rows.Count - 1
            INSEL = INSEL + 1
            BUFF("C08", Index).Value = INSEL
            For O1 As Integer = 0 To 17
                BUFF(O1, Index).Style.BackColor = Color.Pink
            Next
        Next

        If DSPSW = 0 Then 画像表示(0)
        両窓INSEL連動()

        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then 仮置きトレイ.DGV1全選択()
            If 窓NO = 2 Then 仮置きトレイ.DGV2全選択()
        End If
    End Sub
    Public Sub 選択解除()
        INSEL_ALLCLR()
        If DSPSW = 0 Then 画像表示(0)
        両窓INSEL連動()

        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then 仮置きトレイ.DGV1全選択解除()
            If 窓NO = 2 Then 仮置きトレイ.DGV2全選択解除()
        End If
    End Sub
    Private Sub 編集ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 編集ToolStripMenuItem.Click
        ' Menu availability follows the active tab. Tab 1 also opens the image menu at once, and
        ' tab 2 or any other index changes nothing.
        Select Case TC.SelectedIndex
            Case 0 'BUFF
                画像ToolStripMenuItem.Enabled = False
                フォルダToolStripMenuItem.Enabled = True
                ファイルToolStripMenuItem1.Enabled = True
            Case 1 'BKBUFF
                画像ToolStripMenuItem.Enabled = True
                フォルダToolStripMenuItem.Enabled = False
                ファイルToolStripMenuItem1.Enabled = False
                MenuPIC.Show()
                ' MSX and MSY keep the screen cursor position used to place the popup.
                MSX = Cursor.Position.X
                MSY = Cursor.Position.Y
                MenuPIC.Left = MSX
                MenuPIC.Top = MSY
            Case 2 'BBTBL
        End Select
    End Sub

    Private Sub 画像ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 画像ToolStripMenuItem.Click
        MenuPIC.Show()
        MSX = Cursor.Position.X
        MSY = Cursor.Position.Y
        MenuPIC.Left = MSX
        MenuPIC.Top = MSY
    End Sub

    Private Sub フォルダToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles フォルダToolStripMenuItem.Click
        MenuDirB.Show()
        MSX = Cursor.Position.X
        MSY = Cursor.Position.Y
        MenuDirB.Left = MSX
        MenuDirB.Top = MSY
    End Sub
    Private Sub ファイルToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ファイルToolStripMenuItem1.Click
        MenuListB.Show()
        MSX = Cursor.Position.X
        MSY = Cursor.Position.Y
        MenuListB.Left = MSX
        MenuListB.Top = MSY
    End Sub

    Private Sub BUFF_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles BUFF.CellMouseClick
        ' In mode 0 a click anywhere in a data row selects it; in mode 1 only a column 0 click
        ' does. Header clicks (row −1) and other modes do nothing.
        Select Case DBGF
            Case 0 '_EXP
                If e.RowIndex > -1 Then BUFF_INPFSET(e.RowIndex)
            Case 1
                If (e.ColumnIndex = 0) And (e.RowIndex > -1) Then BUFF_INPFSET(e.RowIndex)
        End Select
    End Sub

    ''' <summary>
    ''' Turns a picture-grid cell into a BUFF row index and selects it. With DRGKEY = 2 it selects
    ''' every row from SELNBAK(窓NO) + 1 through that index. Runtime errors, such as a missing BBTBL
    ''' row, show a message instead.
    ''' </summary>
    Public Sub BUFF_INPPIC(ByVal SELC As Integer, ByVal SELA As Integer)
        Dim BLEN, B1, U, UEND As Integer
        If SELC < 0 Then Exit Sub '2015/04/15
        If SELA < 0 Then Exit Sub '2015/04/15
        On Error GoTo L0
        B1 = BBTBL("T02", BADR1 + SELC).Value
        ' BLEN is the offset within block SELC. For example, with WDBIC = 4, SELC = 2 and SELA =
        ' 10, BLEN = 10 − 8 − 1 = 1, and with T02 = 20 the row is 21.
        BLEN = SELA - (SELC) * WDBIC(窓NO) - 1
        UEND = B1 + BLEN
        ' An offset beyond the block's T03 row count gives −1. For example, with T03 = 1, BLEN = 1
        ' > 0.
        If BLEN > BBTBL("T03", BADR1 + SELC).Value - 1 Then UEND = -1
        ' With UEND = −1 the range loop runs no times whenever SELNBAK(窓NO) + 1 is 0 or more.
        If DRGKEY = 2 Then
            処理中表示()
            For U = SELNBAK(窓NO) + 1 To UEND
                BUFF_INPFSET(U)
            Next

            処理中消去()
        Else
            BUFF_INPFSET(UEND)
        End If
        Exit Sub
L0:
        MsgBox("BUFF_INPPIC ERR")
    End Sub
End Class
