' Manages image blocks in the BUFF grid: selected rows are gathered into one block, blocks are
' dissolved, selections are made or cleared, and rows are regrouped after a sort. Rows are
' reordered by moving their 18 columns (0–17) into the BKBUFF holding grid and zeroing them in
' BUFF. BUFF is then compacted or refilled in the new order, and BUFFRENUM restores the numbering.
' Shared flags control the flow: BLKINF enables block operations, BLKOUTF enables regrouping on
' sort, INSEL counts selected rows, and DSPSW=1 stops 全選択 and 選択解除 from redrawing the image view.
' BUFF.Sort raises the Sorted event, so BUFF_Sorted also runs inside BLK登録 and BLK解除.
Imports System.ComponentModel

Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    'ブロック寄せサブ
    '************************************************************************************************
    Public Sub BLK寄せ()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim G6 As Integer
        Dim KK As Integer

        退避BUFF初期設定()
        For j = 0 To BUFF.Rows.Count - 1
            If BUFF.Item("C00", j).Value > 0 Then
                ' BKBUFFC must equal the row count before each Add, so that it indexes the row
                ' just added.
                BKBUFF.Rows.Add()
                BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                For i = 0 To 17
                    BKBUFF.Item(i, BKBUFFC).Value = BUFF.Item(i, j).Value
                    BUFF.Item(i, j).Value = 0
                Next
                BKBUFFC = BKBUFFC + 1
            End If
        Next j
        k = 0
        For j = 0 To BKBUFF.Rows.Count - 1
            If BKBUFF.Item(0, j).Value > 0 Then
                For i = 0 To 17
                    BUFF.Item(i, k).Value = BKBUFF.Item(i, j).Value
                    BKBUFF.Item(i, j).Value = 0
                Next
                ' G6 is the group of the row just placed. The scan below pulls every remaining row
                ' of that group right after it. Rows already moved have been zeroed, so they
                ' cannot match a positive G6.
                G6 = BUFF.Item(2, k).Value
                k = k + 1
                If BKBUFF.Rows.Count > 1 And BUFF.Rows.Count > k And G6 > 0 Then
                    For KK = 0 To BKBUFF.Rows.Count - 1
                        If BKBUFF.Item(2, KK).Value = G6 Then
                            For i = 0 To 17
                                BUFF.Item(i, k).Value = BKBUFF.Item(i, KK).Value
                                BKBUFF.Item(i, KK).Value = 0
                            Next
                            k = k + 1
                        End If
                    Next KK
                End If
            End If
        Next j
    End Sub


    ''' <summary>
    ''' Runs after every sort of BUFF, including the sorts by C00 inside BLK登録 and BLK解除, but does
    ''' nothing unless WSYSF = 1.
    ''' </summary>
    Private Sub BUFF_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles BUFF.Sorted
        If WSYSF = 1 Then
            Call 処理中表示()
            'MERGEBLKを行わない場合（他窓コピー時）
            If BLKOUTF = 1 Then
                BLK寄せ()
            End If
            Call BBTBLSET()
            ' VSBSF is 1 only while the scroll bar is reset to its first position.
            VSBSF = 1
            VSB.Value = 1
            VSBSF = 0
            If DSPSW = 0 Then
                Call 画像表示(0)
            End If
            ' A sort on column 8 (the selection order column) leaves 並FLG unchanged and skips
            ' 順列表示. Other columns map to 並FLG by index, except that 12–15 are remapped: 12→14,
            ' 13→15, 14→12, 15→13. Columns 16 and 17 keep the old 並FLG but still call 順列表示.
            If BUFF.SortedColumn.Index <> 8 Then
                Select Case BUFF.SortedColumn.Index
                    Case 0 : 並FLG = 0
                    Case 1 : 並FLG = 1
                    Case 2 : 並FLG = 2
                    Case 3 : 並FLG = 3
                    Case 4 : 並FLG = 4
                    Case 5 : 並FLG = 5
                    Case 6 : 並FLG = 6
                    Case 7 : 並FLG = 7
                    Case 9 : 並FLG = 9
                    Case 10 : 並FLG = 10
                    Case 11 : 並FLG = 11
                    Case 12 : 並FLG = 14
                    Case 13 : 並FLG = 15
                    Case 14 : 並FLG = 12
                    Case 15 : 並FLG = 13
                End Select
                Call 順列表示(1)
            End If

            Call 処理中消去()
        End If
    End Sub
    Private Sub BLK登録ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLK登録ToolStripMenuItem.Click
        Call 処理中表示()
        ' With blocks enabled but nothing selected, nothing happens and no message is shown.
        If BLKINF = 1 And INSEL > 0 Then
            BLK登録()
        Else
            If BLKINF = 0 Then
                MsgBox("BLK選択が無効です。BLK選択を有効にして下さい。")
            End If
        End If
        Call 処理中消去()
    End Sub

    Private Sub BLK解除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLK解除ToolStripMenuItem.Click
        Call 処理中表示()
        BLK解除()
        Call 処理中消去()
    End Sub
    Private Sub 全選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全選択ToolStripMenuItem.Click
        Call 処理中表示()
        全選択()
        Call 処理中消去()
    End Sub
    Private Sub 選択解除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択解除ToolStripMenuItem.Click
        Call 処理中表示()
        選択解除()
        Call 処理中消去()
    End Sub
    ''' <summary>
    ''' Returns 0 when the selected rows (C08 &gt; 0) all have the same C00 − C08 difference, or
    ''' when nothing is selected, and 1 otherwise. Example: rows 5, 6, 7 selected as 1, 2, 3 all
    ''' give 4, so the result is 0. Rows 5 and 9 selected as 1 and 2 give 4 and 7, so the result is
    ''' 1.
    ''' </summary>
    Private Function INSELCHK() As Integer
        Dim 情報値 As Integer
        Dim BLK無しSW As Integer
        情報値 = -1
        BLK無しSW = -1
        For i = 0 To BUFF.Rows.Count - 1
            If BUFF.Item("C08", i).Value > 0 Then
                If 情報値 = -1 And BLK無しSW = -1 Then
                    BLK無しSW = 0
                    情報値 = BUFF.Item("C00", i).Value - BUFF.Item("C08", i).Value
                End If
                If 情報値 <> BUFF.Item("C00", i).Value - BUFF.Item("C08", i).Value Then
                    BLK無しSW = 1
                    Exit For
                End If
            End If
        Next i
        If BLK無しSW = 1 Then
            INSELCHK = 1
        Else
            INSELCHK = 0
        End If
    End Function

    ''' <summary>
    ''' Gathers the selected rows into one block placed where the first selected row was. Example:
    ''' rows 1–6 with 2 and 5 selected: BKBUFF gets [2,5], then the later rows 3, 4, 6. After
    ''' compaction BUFF keeps [1], and writing back gives [1,2,5,3,4,6].
    ''' </summary>
    Sub BLK登録()
        Dim F1 As Integer
        Dim F2 As Integer
        Dim INF As Integer
        Dim w1 As Integer
        Dim BLK無しSW As Integer
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim NG As Integer
        Dim G2 As Integer
        ' DSPSW = 1 keeps the 選択解除 call at the end from redrawing images.
        DSPSW = 1
        INF = -1
        F2 = 0
        BLK無しSW = 0

        If BKBUFF.Rows.Count > 0 Then
            退避BUFF初期設定()
        End If
        If BLKINF = 1 And INSEL > 0 Then
            BK14退避()
            ' Rows are handled in C00 order, so the first selected row of each column 16 value
            ' becomes that value's anchor in MBUFF.
            BUFF.Sort(BUFF.Columns("C00"), ListSortDirection.Ascending)
            並FLG = 0
            ' MBUFF has 100 entries; column 0 is the anchor row's C00, column 1 its column 2
            ' value, and column 2 the distinct column 16 value.
            For G2 = 0 To 99
                MBUFF(G2, 0) = 0
                MBUFF(G2, 1) = 0
                MBUFF(G2, 2) = 0
            Next
            MBCT = 0
            For I = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C08", I).Value > 0 Then
                    If MBCT = 0 Then
                        MBUFF(MBCT, 0) = BUFF.Item(0, I).Value
                        MBUFF(MBCT, 1) = BUFF.Item(2, I).Value
                        MBUFF(MBCT, 2) = BUFF.Item(16, I).Value
                        MBCT = MBCT + 1
                    Else
                        w1 = 0
                        For NG = 0 To MBCT - 1
                            If BUFF.Item(16, I).Value = MBUFF(NG, 2) Then
                                w1 = 1
                                Exit For
                            End If
                        Next
                        If w1 = 0 Then
                            MBUFF(MBCT, 0) = BUFF.Item(0, I).Value
                            MBUFF(MBCT, 1) = BUFF.Item(2, I).Value
                            MBUFF(MBCT, 2) = BUFF.Item(16, I).Value
                            MBCT = MBCT + 1
                        End If
                    End If
                    BKBUFF.Rows.Add()
                    BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                    For J = 0 To 17
                        BKBUFF.Item(J, BKBUFFC).Value = BUFF.Item(J, I).Value
                        BUFF.Item(J, I).Value = 0
                    Next
                    BKBUFFC = BKBUFFC + 1
                End If
            Next I
            ' When the selection spans more than one column 16 value, the dialog chooses MBNO. If
            ' MBNO is still −1 afterwards, the else branch below puts the rows back.
            MBNO = -1
            If MBCT > 1 Then
                MDIR選択.LISTSET(窓NO)
                MDIR選択.Location = New System.Drawing.Point(Me.Left + Me.Width / 2 - MDIR選択.Width / 2, Me.Top + Me.Height / 2 - MDIR選択.Height / 2)
                MDIR選択.ShowDialog()
            Else
                MBNO = MBUFF(0, 2)
            End If
            If MBNO > -1 Then
                For J = 0 To MBCT - 1
                    If MBUFF(J, 2) = MBNO Then
                        F1 = MBUFF(J, 0)
                        F2 = MBUFF(J, 1)
                        Exit For
                    End If
                Next
                ' Every block row takes the chosen group's column 2 and column 16 values, so the
                ' whole block joins that group.
                For I = 0 To BKBUFF.Rows.Count - 1
                    BKBUFF.Item(2, I).Value = F2
                    BKBUFF.Item(16, I).Value = MBNO
                Next
                ' Rows after the anchor (C00 > F1) follow the selected rows in BKBUFF. Zeroed rows
                ' have C00 = 0 and are skipped.
                For I = 0 To BUFF.Rows.Count - 1
                    If BUFF.Item(0, I).Value > F1 Then
                        BKBUFF.Rows.Add()
                        BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                        For J = 0 To 17
                            BKBUFF.Item(J, BKBUFFC).Value = BUFF.Item(J, I).Value
                            BUFF.Item(J, I).Value = 0
                        Next
                        BKBUFFC = BKBUFFC + 1
                    End If
                Next I
                BUFF前詰()

                For I = 0 To BUFF.Rows.Count - 1
                    If BUFF.Item("C00", I).Value = 0 Then
                        Exit For
                    End If
                Next
                For J = 0 To BKBUFF.Rows.Count - 1
                    For K = 0 To 17
                        BUFF.Item(K, I).Value = BKBUFF.Item(K, J).Value
                    Next
                    I = I + 1
                Next

                ' Mode 0 renumbers C00 and, for DIRF(窓NO) < 2, also the C02 groups.
                BUFFRENUM(0)
                DSPSW = 1
                BK14復帰(0, 0)
                両窓BUFF連動()
                DATA変更F = 1
            Else
                ' Restores the selected rows into the empty slots in order. The slots were zeroed
                ' in place after the sort by C00, so each row returns to its original position.
                K = 0
                For I = 0 To BUFF.Rows.Count - 1
                    If K < BKBUFF.Rows.Count And BUFF.Item("C00", I).Value = 0 Then
                        For J = 0 To 17
                            BUFF.Item(J, I).Value = BKBUFF.Item(J, K).Value
                        Next
                        K = K + 1
                    End If
                Next I
            End If
        Else
            If BLKINF = 0 Then
                MsgBox("BLK選択が無効です。BLK選択を有効にして下さい。")
            End If
        End If
        If WOPENF(6) = 1 Then
            Call 仮置きINSELSET()
        End If
        選択解除()
    End Sub
    ''' <summary>
    ''' Moves rows with C00 &gt; 0 up into the earliest empty rows, keeping their order. SN is the
    ''' first free slot. Example: [a,0,b,0,c] becomes [a,b,c,0,0], because each move empties its
    ''' source row, so every row from SN to F stays free.
    ''' </summary>
    Public Sub BUFF前詰()
        Dim F As Integer
        Dim SN As Integer
        SN = -1
        For F = 0 To BUFF.Rows.Count - 1
            If BUFF.Item("C00", F).Value = 0 And (SN < 0) Then
                SN = F
            End If
            If BUFF.Item("C00", F).Value > 0 And (SN > -1) Then
                For G5 = 0 To 17
                    BUFF.Item(G5, SN).Value = BUFF.Item(G5, F).Value
                    BUFF.Item(G5, F).Value = 0
                Next
                SN = SN + 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets C00 to 1..N for every row, including empty ones. In mode 0 with DIRF(窓NO) &lt; 2, each
    ''' change of C02 from the previous row starts the next group number. Example: [7,7,3,3,7]
    ''' becomes [1,1,2,2,3]. A leading C02 of 0 stays 0 because W0 starts at 0.
    ''' </summary>
    Public Sub BUFFRENUM(ByVal MODE As Integer)
        Dim I As Integer
        Dim J As Integer
        Dim W0 As Integer
        J = 0
        W0 = 0
        For I = 0 To BUFF.Rows.Count - 1
            BUFF.Item("C00", I).Value = I + 1
            If MODE = 0 And DIRF(窓NO) < 2 Then
                If W0 <> BUFF.Item("C02", I).Value Then
                    W0 = BUFF.Item("C02", I).Value
                    J = J + 1
                End If
                BUFF.Item("C02", I).Value = J
            End If
        Next
    End Sub

    ''' <summary>
    ''' Dissolves the selected rows' blocks. For DIRF(窓NO) &lt; 2, each selected row gets C02 = C00,
    ''' a group of its own. For DIRF(窓NO) = 2, it gets C01, and the image record named by column 1
    ''' is read and rewritten.
    ''' </summary>
    Public Sub BLK解除()
        Dim SN As Integer
        Dim W0 As Integer
        If BLKINF = 1 And INSEL > 0 Then
            DSPSW = 1
            BK14退避()
            BUFF.Sort(BUFF.Columns("C00"), ListSortDirection.Ascending)
            並FLG = 0
            W0 = 0
            SN = IMGCNT + 1
            ' After the assignments just above, this condition is always true.
            If 並FLG = 0 And BLKINF = 1 And INSEL > 0 Then
                For A = 0 To BUFF.Rows.Count - 1
                    If BUFF.Item("C08", A).Value > 0 Then
                        SN = SN + 1
                        If DIRF(窓NO) < 2 Then
                            BUFF.Item("C02", A).Value = BUFF.Item("C00", A).Value
                        End If
                        If DIRF(窓NO) = 2 Then
                            BUFF.Item("C02", A).Value = BUFF.Item("C01", A).Value
                            DBF(4, 1) = BUFF.Item(1, A).Value
                            Call DBREAD_IMAGE()
                            DBF(4, 1) = BUFF.Item(1, A).Value
                            DBF(4, 2) = BUFF.Item(1, A).Value
                            Call DBEDIT_IMAGE()
                        End If
                        W0 = BUFF.Item("C02", A).Value
                        BUFF.Item("C08", A).Value = 0

                        For B = 0 To 17
                            BUFF.Item(B, A).Style.BackColor = Color.White
                        Next
                    Else
                        ' Once a selected row has set W0 > 0, each later unselected row gets 10000
                        ' added to C02, so its group value differs from the new per-row values
                        ' before BUFFBLK初期割当 runs.
                        If W0 > 0 Then
                            BUFF.Item("C02", A).Value = BUFF.Item("C02", A).Value + 10000
                        End If
                    End If
                Next
                INSEL = 0
                BUFFBLK初期割当(1)
            End If
            DSPSW = 1
            BK14復帰(1, 0)
            両窓BUFF連動()
            DATA変更F = 1
        Else
            If BLKINF = 0 Then
                MsgBox("BLK選択が無効です。BLK選択を有効にして下さい。")
            End If
        End If
        If WOPENF(6) = 1 Then
            Call 仮置きINSELSET()
        End If
    End Sub

    Private Sub BLKIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLKIN.Click
        If BLKINF = 0 Then
            Call BLKSW_ON()
        Else
            Call BLKSW_OFF()
        End If
    End Sub
    Public Sub BLKSW_ON()
        BLKINF = 1
        BLKIN.BackColor = Color.LightGreen
    End Sub
    Public Sub BLKSW_OFF()
        ' Block mode can be switched off only when WDBIC(窓NO) = 1; otherwise the button stays on.
        If WDBIC(窓NO) = 1 Then
            BLKINF = 0
            BLKIN.BackColor = Color.LightSteelBlue
        End If
    End Sub
    Private Sub BLKOUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLKOUT.Click
        If BLKOUTF = 0 Then
            Call BLKOUT_ON()
        Else
            Call BLKOUT_OFF()
        End If
    End Sub
    Public Sub BLKOUT_ON()
        BLKOUTF = 1
        BLKOUT.BackColor = Color.LightGreen
    End Sub
    Public Sub BLKOUT_OFF()
        BLKOUTF = 0
        BLKOUT.BackColor = Color.LightSteelBlue
    End Sub
    ''' <summary>
    ''' Selects every row, including empty ones, numbering C08 1..N in grid order so that INSEL
    ''' equals the row count.
    ''' </summary>
    Public Sub 全選択()
        INSEL = 0
        For F = 0 To BUFF.Rows.Count - 1
            INSEL = INSEL + 1
            BUFF.Item("C08", F).Value = INSEL
            For G5 = 0 To 17
                BUFF.Item(G5, F).Style.BackColor = Color.Pink
            Next
        Next
        If DSPSW = 0 Then
            Call 画像表示(0)
        End If
        両窓INSEL連動()
        ' Window 6 is synced through 仮置きトレイ only for windows 1 and 2.
        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then
                仮置きトレイ.DGV1全選択()
            End If
            If 窓NO = 2 Then
                仮置きトレイ.DGV2全選択()
            End If
        End If
    End Sub
    Public Sub 選択解除()
        INSEL_ALLCLR()
        If DSPSW = 0 Then
            Call 画像表示(0)
        End If
        両窓INSEL連動()
        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then
                仮置きトレイ.DGV1全選択解除()
            End If
            If 窓NO = 2 Then
                仮置きトレイ.DGV2全選択解除()
            End If
        End If
    End Sub
    Private Sub 編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集ToolStripMenuItem.Click
        ' Tab 0 enables the folder and file menus, and tab 1 enables the image menu and opens
        ' MenuPIC at the cursor. Tab 2 leaves the menu states as they were.
        Select Case TC.SelectedIndex
            Case 0
                Me.画像ToolStripMenuItem.Enabled = False
                Me.フォルダToolStripMenuItem.Enabled = True
                Me.ファイルToolStripMenuItem1.Enabled = True
            Case 1
                Me.画像ToolStripMenuItem.Enabled = True
                Me.フォルダToolStripMenuItem.Enabled = False
                Me.ファイルToolStripMenuItem1.Enabled = False
                MenuPIC.Show()
                ' MSX and MSY store the cursor's screen position used to place the popup.
                MSX = Windows.Forms.Cursor.Position.X
                MSY = Windows.Forms.Cursor.Position.Y
                MenuPIC.Left = MSX
                MenuPIC.Top = MSY
            Case 2

        End Select

    End Sub
    Private Sub 画像ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像ToolStripMenuItem.Click
        MenuPIC.Show()
        MSX = Windows.Forms.Cursor.Position.X
        MSY = Windows.Forms.Cursor.Position.Y
        MenuPIC.Left = MSX
        MenuPIC.Top = MSY
    End Sub
    Private Sub フォルダToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダToolStripMenuItem.Click
        MenuDirB.Show()
        MSX = Windows.Forms.Cursor.Position.X
        MSY = Windows.Forms.Cursor.Position.Y
        MenuDirB.Left = MSX
        MenuDirB.Top = MSY
    End Sub
    Private Sub ファイルToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルToolStripMenuItem1.Click
        MenuListB.Show()
        MSX = Windows.Forms.Cursor.Position.X
        MSY = Windows.Forms.Cursor.Position.Y
        MenuListB.Left = MSX
        MenuListB.Top = MSY
    End Sub

    Private Sub BUFF_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles BUFF.CellMouseClick
        ' With DBGF = 1, only clicks in column 0 select, so other columns are free for dragging.
        ' Header clicks (row −1) are ignored, and other DBGF values do nothing.
        Select Case DBGF
            Case 0
                If 0 <= e.RowIndex Then
                    BUFF_INPFSET(e.RowIndex)
                End If
            Case 1   'Drag Control
                If e.ColumnIndex = 0 Then
                    If 0 <= e.RowIndex Then
                        BUFF_INPFSET(e.RowIndex)
                    End If
                Else
                    Exit Sub
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Converts a picture position into a BUFF row. BBTBL row BADR1 + SELC gives the start index
    ''' (column 2) and item count (column 3). W1 is the zero-based offset of SELA within that row.
    ''' Example: WDBIC = 5, SELC = 2, SELA = 13 gives W1 = 2, so W2 = start + 2.
    ''' </summary>
    Public Sub BUFF_INPPIC(ByVal SELC As Integer, ByVal SELA As Integer)
        Dim BADR As Integer
        Dim W1 As Integer
        Dim W2 As Integer
        Dim AA1 As Integer
        Dim AA2 As Integer
        If SELC < 0 Then Exit Sub
        If SELA < 0 Then Exit Sub
        'SELC→:数値（B行番号）は画像開始位置となる（0:無効）
        'SELA→:数値（A行列番号）はSELB行の何番目かを示す（0:無し）
        On Error GoTo L0
        BADR = BBTBL.Item(2, BADR1 + SELC).Value
        W1 = SELA - SELC * WDBIC(窓NO) - 1
        W2 = BADR + W1
        AA1 = 0
        AA2 = 0

        ' An offset past the last item in that BBTBL row turns W2 into −1.
        If W1 > BBTBL.Item(3, BADR1 + SELC).Value - 1 Then
            W2 = -1
        End If

        ' With DRGKEY = 2, every row after SELNBAK(窓NO) up to W2 is selected. If W2 is −1 or not
        ' beyond SELNBAK, nothing is selected.
        If DRGKEY = 2 Then
            Call 処理中表示()
            For J = SELNBAK(窓NO) + 1 To W2
                BUFF_INPFSET(J)
            Next

            Call 処理中消去()
        Else
            BUFF_INPFSET(W2)
        End If
        Exit Sub
' Any runtime error in the lookup or selection ends here with a message box.
L0:
        MsgBox("BUFF_INPPIC ERR")
    End Sub

End Class
