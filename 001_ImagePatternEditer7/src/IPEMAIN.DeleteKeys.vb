' Menu handlers, key handlers and grid events keep a ten-row DataGridView (DGV) and nine on-screen
' controls in step. Row 0 holds the base area, rows 1 to 6 belong to PIC1–PIC6 and rows 7 to 9
' belong to TX1–TX3. In each row, column 4 is Left, 5 is Top, 6 is Width and 7 is Height, as KMOVE
' applies them. Menu items either zero a row or fill it with fixed values, then move the current
' cell with IDGVF raised and call 画面表示, while arrow keys pass through the shared KCODE and ITEMF
' fields into KMOVE. Any grid value change made while SYSF is 0 clears CHKF, 登録F and
' DBPUSEF(SELNO) and disables 登録.
Partial Public Class IPEMAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zeroes row 4 in columns 1 and 4–7. PIC前詰(4) then pulls rows 5 and 6 up one place and zeroes
    ''' row 6, so no empty row is left between the PIC rows. The PIC5 and PIC6 handlers below follow
    ''' the same steps for their own rows.
    ''' </summary>
    Private Sub PIC4削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC4削除ToolStripMenuItem.Click
        DGV.Item(1, 4).Value = 0
        DGV.Item(4, 4).Value = 0
        DGV.Item(5, 4).Value = 0
        DGV.Item(6, 4).Value = 0
        DGV.Item(7, 4).Value = 0
        Call PIC前詰(4)
        Call SELECT_BASE()
        ' IDGVF = 1 makes DGV_CurrentCellChanged ignore the jump to cell (0,0), so that handler
        ' does not run its own SELECT_* call and 画面表示 here. The flag must be back at 0 afterwards,
        ' or later user moves in the grid would be ignored too.
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub PIC5削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC5削除ToolStripMenuItem.Click
        DGV.Item(1, 5).Value = 0
        DGV.Item(4, 5).Value = 0
        DGV.Item(5, 5).Value = 0
        DGV.Item(6, 5).Value = 0
        DGV.Item(7, 5).Value = 0
        Call PIC前詰(5)
        Call SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub PIC6削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC6削除ToolStripMenuItem.Click
        DGV.Item(1, 6).Value = 0
        DGV.Item(4, 6).Value = 0
        DGV.Item(5, 6).Value = 0
        DGV.Item(6, 6).Value = 0
        DGV.Item(7, 6).Value = 0
        ' For row 6 the shift in PIC前詰(6) has nothing below to move, so it only zeroes row 6
        ' again.
        Call PIC前詰(6)
        Call SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        Call 画面表示()
    End Sub
    ''' <summary>
    ''' Closes the gap at row NO among rows 1–6. Each If copies the row below into the current row,
    ''' working top-down so that each source row is read before it is overwritten, and the last step
    ''' zeroes row 6. Example with NO = 4: rows 1–3 are skipped, row 4 takes row 5, row 5 takes row
    ''' 6, and row 6 becomes 0. NO of 7 or more changes nothing, and the return value is always 0.
    ''' </summary>
    Private Function PIC前詰(ByVal NO As Integer) As Integer
        PIC前詰 = 0
        If NO < 2 Then
            DGV.Item(1, 1).Value = DGV.Item(1, 2).Value
            DGV.Item(4, 1).Value = DGV.Item(4, 2).Value
            DGV.Item(5, 1).Value = DGV.Item(5, 2).Value
            DGV.Item(6, 1).Value = DGV.Item(6, 2).Value
            DGV.Item(7, 1).Value = DGV.Item(7, 2).Value
        End If
        If NO < 3 Then
            DGV.Item(1, 2).Value = DGV.Item(1, 3).Value
            DGV.Item(4, 2).Value = DGV.Item(4, 3).Value
            DGV.Item(5, 2).Value = DGV.Item(5, 3).Value
            DGV.Item(6, 2).Value = DGV.Item(6, 3).Value
            DGV.Item(7, 2).Value = DGV.Item(7, 3).Value
        End If
        If NO < 4 Then
            DGV.Item(1, 3).Value = DGV.Item(1, 4).Value
            DGV.Item(4, 3).Value = DGV.Item(4, 4).Value
            DGV.Item(5, 3).Value = DGV.Item(5, 4).Value
            DGV.Item(6, 3).Value = DGV.Item(6, 4).Value
            DGV.Item(7, 3).Value = DGV.Item(7, 4).Value
        End If
        If NO < 5 Then
            DGV.Item(1, 4).Value = DGV.Item(1, 5).Value
            DGV.Item(4, 4).Value = DGV.Item(4, 5).Value
            DGV.Item(5, 4).Value = DGV.Item(5, 5).Value
            DGV.Item(6, 4).Value = DGV.Item(6, 5).Value
            DGV.Item(7, 4).Value = DGV.Item(7, 5).Value
        End If
        If NO < 6 Then
            DGV.Item(1, 5).Value = DGV.Item(1, 6).Value
            DGV.Item(4, 5).Value = DGV.Item(4, 6).Value
            DGV.Item(5, 5).Value = DGV.Item(5, 6).Value
            DGV.Item(6, 5).Value = DGV.Item(6, 6).Value
            DGV.Item(7, 5).Value = DGV.Item(7, 6).Value
        End If
        If NO < 7 Then
            DGV.Item(1, 6).Value = 0
            DGV.Item(4, 6).Value = 0
            DGV.Item(5, 6).Value = 0
            DGV.Item(6, 6).Value = 0
            DGV.Item(7, 6).Value = 0
        End If
    End Function
    ''' <summary>
    ''' Unlike the PIC rows, TX rows 7–9 are zeroed in place with no shifting, so the other TX rows
    ''' keep their places.
    ''' </summary>
    Private Sub TX1削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX1削除ToolStripMenuItem.Click
        DGV.Item(1, 7).Value = 0
        DGV.Item(4, 7).Value = 0
        DGV.Item(5, 7).Value = 0
        DGV.Item(6, 7).Value = 0
        DGV.Item(7, 7).Value = 0
        Call SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub TX2削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX2削除ToolStripMenuItem.Click
        DGV.Item(1, 8).Value = 0
        DGV.Item(4, 8).Value = 0
        DGV.Item(5, 8).Value = 0
        DGV.Item(6, 8).Value = 0
        DGV.Item(7, 8).Value = 0
        Call SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub TX3削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX3削除ToolStripMenuItem.Click
        DGV.Item(1, 9).Value = 0
        DGV.Item(4, 9).Value = 0
        DGV.Item(5, 9).Value = 0
        DGV.Item(6, 9).Value = 0
        DGV.Item(7, 9).Value = 0
        Call SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        Call 画面表示()
    End Sub
    ''' <summary>
    ''' Resets row 0 to a 266 by 266 area at 0,0. Columns 6 and 7 of this row are the bounds KMOVE
    ''' uses when any item moves right or down.
    ''' </summary>
    Private Sub BASEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BASEToolStripMenuItem.Click
        DGV.Item(1, 0).Value = 1
        DGV.Item(4, 0).Value = 0
        DGV.Item(5, 0).Value = 0
        DGV.Item(6, 0).Value = 266
        DGV.Item(7, 0).Value = 266
        Call SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        Call 画面表示()
    End Sub
    ''' <summary>
    ''' Places PIC1 at 5,5 with a 64 by 64 size, and 5 is the smallest Left and Top KMOVE allows.
    ''' Row 1 is then made current with IDGVF raised, so the grid event does not run SELECT_PIC1 a
    ''' second time.
    ''' </summary>
    Private Sub PIC1標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC1標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 1).Value = 1
        DGV.Item(4, 1).Value = 5
        DGV.Item(5, 1).Value = 5
        DGV.Item(6, 1).Value = 64
        DGV.Item(7, 1).Value = 64
        Call SELECT_PIC1()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 1)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub PIC2標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC2標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 2).Value = 1
        DGV.Item(4, 2).Value = 5
        DGV.Item(5, 2).Value = 5
        DGV.Item(6, 2).Value = 64
        DGV.Item(7, 2).Value = 64
        Call SELECT_PIC2()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 2)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub PIC3標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC3標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 3).Value = 1
        DGV.Item(4, 3).Value = 5
        DGV.Item(5, 3).Value = 5
        DGV.Item(6, 3).Value = 64
        DGV.Item(7, 3).Value = 64
        Call SELECT_PIC3()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 3)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub PIC4標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC4標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 4).Value = 1
        DGV.Item(4, 4).Value = 5
        DGV.Item(5, 4).Value = 5
        DGV.Item(6, 4).Value = 64
        DGV.Item(7, 4).Value = 64
        Call SELECT_PIC4()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 4)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub PIC5標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC5標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 5).Value = 1
        DGV.Item(4, 5).Value = 5
        DGV.Item(5, 5).Value = 5
        DGV.Item(6, 5).Value = 64
        DGV.Item(7, 5).Value = 64
        Call SELECT_PIC5()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 5)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub PIC6標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC6標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 6).Value = 1
        DGV.Item(4, 6).Value = 5
        DGV.Item(5, 6).Value = 5
        DGV.Item(6, 6).Value = 64
        DGV.Item(7, 6).Value = 64
        Call SELECT_PIC6()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 6)
        IDGVF = 0
        Call 画面表示()
    End Sub
    ''' <summary>
    ''' The TX1–TX3 defaults sit side by side at Top 280: TX1 spans Left 6–60, TX2 spans 70–158 and
    ''' TX3 spans 160–248, each 20 high. With the base height at 266, KMOVE's bound for Top is 266 −
    ''' 5 − 20 = 241. So Up on one of these rows gives 279, and Down gives 241.
    ''' </summary>
    Private Sub TX1標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX1標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 7).Value = 1
        DGV.Item(4, 7).Value = 6
        DGV.Item(5, 7).Value = 280
        DGV.Item(6, 7).Value = 54
        DGV.Item(7, 7).Value = 20
        Call SELECT_TX1()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 7)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub TX2標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX2標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 8).Value = 1
        DGV.Item(4, 8).Value = 70
        DGV.Item(5, 8).Value = 280
        DGV.Item(6, 8).Value = 88
        DGV.Item(7, 8).Value = 20
        Call SELECT_TX2()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 8)
        IDGVF = 0
        Call 画面表示()
    End Sub
    Private Sub TX3標準値設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TX3標準値設定ToolStripMenuItem.Click
        DGV.Item(1, 9).Value = 1
        DGV.Item(4, 9).Value = 160
        DGV.Item(5, 9).Value = 280
        DGV.Item(6, 9).Value = 88
        DGV.Item(7, 9).Value = 20
        Call SELECT_TX3()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 9)
        IDGVF = 0
        Call 画面表示()
    End Sub
    ''' <summary>
    ''' Each control's PreviewKeyDown records the key in KCODE and its grid row in ITEMF before
    ''' KMOVE reads both fields. PIC1–PIC6 use 1–6 and TX1–TX3 use 7–9. ITEMF keeps this value
    ''' afterwards, and SC_PreviewKeyDown relies on it.
    ''' </summary>
    Private Sub PIC1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles PIC1.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 1
        Call KMOVE()
    End Sub
    Private Sub PIC2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles PIC2.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 2
        Call KMOVE()
    End Sub
    Private Sub PIC3_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles PIC3.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 3
        Call KMOVE()
    End Sub
    Private Sub PIC4_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles PIC4.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 4
        Call KMOVE()
    End Sub
    Private Sub PIC5_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles PIC5.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 5
        Call KMOVE()
    End Sub
    Private Sub PIC6_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles PIC6.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 6
        Call KMOVE()
    End Sub
    Private Sub TX1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TX1.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 7
        Call KMOVE()
    End Sub
    Private Sub TX2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TX2.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 8
        Call KMOVE()
    End Sub
    Private Sub TX3_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TX3.PreviewKeyDown
        KCODE = e.KeyCode
        ITEMF = 9
        Call KMOVE()
    End Sub
    ''' <summary>
    ''' Moves the item in row ITEMF one unit per arrow key by changing column 4 (Left) or column 5
    ''' (Top), clamps the result, then copies columns 4–7 onto the matching control and makes it
    ''' visible. Keys other than the four arrows change nothing in the grid but still reapply the
    ''' row to its control.
    ''' </summary>
    Public Sub KMOVE()
        ' ITEMF 0 is the base row, which is never moved or reapplied here.
        If ITEMF > 0 Then
            Select Case KCODE
                Case Keys.Up
                    ' Up and Left stop at 5, keeping a 5-unit margin at the top and left edges.
                    DGV.Item(5, ITEMF).Value = DGV.Item(5, ITEMF).Value - 1
                    If DGV.Item(5, ITEMF).Value < 5 Then
                        DGV.Item(5, ITEMF).Value = 5
                    End If
                Case Keys.Down
                    DGV.Item(5, ITEMF).Value = DGV.Item(5, ITEMF).Value + 1
                    ' Down stops where the item's bottom stays 5 inside the base height in row 0.
                    ' Example with base height 266 and item height 64: Top may be at most 266 − 5
                    ' − 64 = 197. Down from 197 gives 198, which is reset to 197.
                    If (DGV.Item(5, ITEMF).Value + DGV.Item(7, ITEMF).Value) > (DGV.Item(7, 0).Value - 5) Then
                        DGV.Item(5, ITEMF).Value = (DGV.Item(7, 0).Value - 5) - DGV.Item(7, ITEMF).Value
                    End If
                Case Keys.Left
                    DGV.Item(4, ITEMF).Value = DGV.Item(4, ITEMF).Value - 1
                    If DGV.Item(4, ITEMF).Value < 5 Then
                        DGV.Item(4, ITEMF).Value = 5
                    End If
                Case Keys.Right
                    DGV.Item(4, ITEMF).Value = DGV.Item(4, ITEMF).Value + 1
                    ' Same rule horizontally with the widths in column 6: Left + Width may not
                    ' exceed the base width − 5.
                    If (DGV.Item(4, ITEMF).Value + DGV.Item(6, ITEMF).Value) > (DGV.Item(6, 0).Value - 5) Then
                        DGV.Item(4, ITEMF).Value = (DGV.Item(6, 0).Value - 5) - DGV.Item(6, ITEMF).Value
                    End If
            End Select
            ' Writing the clamped values back to the control makes the move appear on screen.
            ' After this step the grid row and the control hold the same geometry.
            Select Case ITEMF
                Case 1
                    PIC1.Visible = True
                    PIC1.Left = DGV.Item(4, ITEMF).Value
                    PIC1.Top = DGV.Item(5, ITEMF).Value
                    PIC1.Width = DGV.Item(6, ITEMF).Value
                    PIC1.Height = DGV.Item(7, ITEMF).Value
                Case 2
                    PIC2.Visible = True
                    PIC2.Left = DGV.Item(4, ITEMF).Value
                    PIC2.Top = DGV.Item(5, ITEMF).Value
                    PIC2.Width = DGV.Item(6, ITEMF).Value
                    PIC2.Height = DGV.Item(7, ITEMF).Value
                Case 3
                    PIC3.Visible = True
                    PIC3.Left = DGV.Item(4, ITEMF).Value
                    PIC3.Top = DGV.Item(5, ITEMF).Value
                    PIC3.Width = DGV.Item(6, ITEMF).Value
                    PIC3.Height = DGV.Item(7, ITEMF).Value
                Case 4
                    PIC4.Visible = True
                    PIC4.Left = DGV.Item(4, ITEMF).Value
                    PIC4.Top = DGV.Item(5, ITEMF).Value
                    PIC4.Width = DGV.Item(6, ITEMF).Value
                    PIC4.Height = DGV.Item(7, ITEMF).Value
                Case 5
                    PIC5.Visible = True
                    PIC5.Left = DGV.Item(4, ITEMF).Value
                    PIC5.Top = DGV.Item(5, ITEMF).Value
                    PIC5.Width = DGV.Item(6, ITEMF).Value
                    PIC5.Height = DGV.Item(7, ITEMF).Value
                Case 6
                    PIC6.Visible = True
                    PIC6.Left = DGV.Item(4, ITEMF).Value
                    PIC6.Top = DGV.Item(5, ITEMF).Value
                    PIC6.Width = DGV.Item(6, ITEMF).Value
                    PIC6.Height = DGV.Item(7, ITEMF).Value
                Case 7
                    TX1.Visible = True
                    TX1.Left = DGV.Item(4, ITEMF).Value
                    TX1.Top = DGV.Item(5, ITEMF).Value
                    TX1.Width = DGV.Item(6, ITEMF).Value
                    TX1.Height = DGV.Item(7, ITEMF).Value
                Case 8
                    TX2.Visible = True
                    TX2.Left = DGV.Item(4, ITEMF).Value
                    TX2.Top = DGV.Item(5, ITEMF).Value
                    TX2.Width = DGV.Item(6, ITEMF).Value
                    TX2.Height = DGV.Item(7, ITEMF).Value
                Case 9
                    TX3.Visible = True
                    TX3.Left = DGV.Item(4, ITEMF).Value
                    TX3.Top = DGV.Item(5, ITEMF).Value
                    TX3.Width = DGV.Item(6, ITEMF).Value
                    TX3.Height = DGV.Item(7, ITEMF).Value
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Every cell value change raises this event, including the ones written by the menu handlers
    ''' and KMOVE above. While SYSF is 0 it clears CHKF, calls CHKBTN_COLOR, clears 登録F, disables
    ''' and greys 登録, and clears the DBPUSEF entry for SELNO. With SYSF nonzero these flags stay as
    ''' they are.
    ''' </summary>
    Private Sub DGV_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellValueChanged
        If SYSF = 0 Then
            CHKF = 0
            Call CHKBTN_COLOR()
            登録F = 0
            登録.Enabled = False
            登録.BackColor = Color.WhiteSmoke
            DBPUSEF(SELNO) = 0
        End If
    End Sub
    ''' <summary>
    ''' When the current cell moves, calls the SELECT_* routine for its row: 0 is base, 1–6 are PIC
    ''' and 7–9 are TX. It then returns focus to the grid and calls 画面表示. Nothing happens while
    ''' IDGVF is 1, which the handlers above set while moving the current cell themselves.
    ''' </summary>
    Private Sub DGV_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.CurrentCellChanged
        If IDGVF = 0 Then
            Select Case DGV.CurrentCell.RowIndex
                Case Is = 0
                    IDGVF = 0
                    Call SELECT_BASE()
                Case Is = 1
                    IDGVF = 0
                    Call SELECT_PIC1()
                Case Is = 2
                    IDGVF = 0
                    Call SELECT_PIC2()
                Case Is = 3
                    IDGVF = 0
                    Call SELECT_PIC3()
                Case Is = 4
                    IDGVF = 0
                    Call SELECT_PIC4()
                Case Is = 5
                    IDGVF = 0
                    Call SELECT_PIC5()
                Case Is = 6
                    IDGVF = 0
                    Call SELECT_PIC6()
                Case Is = 7
                    IDGVF = 0
                    Call SELECT_TX1()
                Case Is = 8
                    IDGVF = 0
                    Call SELECT_TX2()
                Case Is = 9
                    IDGVF = 0
                    Call SELECT_TX3()
            End Select
            ' Rows outside 0–9 match no case but still reach these two calls.
            DGV.Select()
            Call 画面表示()
        End If
    End Sub
    ''' <summary>
    ''' Key presses on SC reuse the last ITEMF, which the control handlers above set. The SELECT_*
    ''' routine for that row runs first, then KMOVE acts on ITEMF with the new key. With ITEMF 0,
    ''' only SELECT_BASE runs, because KMOVE ignores row 0.
    ''' </summary>
    Private Sub SC_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles SC.PreviewKeyDown
        Select Case ITEMF
            Case Is = 0
                IDGVF = 0
                Call SELECT_BASE()
            Case Is = 1
                IDGVF = 0
                Call SELECT_PIC1()
            Case Is = 2
                IDGVF = 0
                Call SELECT_PIC2()
            Case Is = 3
                IDGVF = 0
                Call SELECT_PIC3()
            Case Is = 4
                IDGVF = 0
                Call SELECT_PIC4()
            Case Is = 5
                IDGVF = 0
                Call SELECT_PIC5()
            Case Is = 6
                IDGVF = 0
                Call SELECT_PIC6()
            Case Is = 7
                IDGVF = 0
                Call SELECT_TX1()
            Case Is = 8
                IDGVF = 0
                Call SELECT_TX2()
            Case Is = 9
                IDGVF = 0
                Call SELECT_TX3()
        End Select
        KCODE = e.KeyCode
        Call KMOVE()
    End Sub
End Class
