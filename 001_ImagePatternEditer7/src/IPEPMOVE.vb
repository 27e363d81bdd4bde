' Shows the 200 pattern names as a 10-column by 20-row grid, where column i and row j stand for
' slot i*20+j+1. Dragging a cell to another cell moves that slot's name, use flag and ten DBPDT
' records; holding a modifier key copies them instead. Typing in a cell renames the slot. A press
' sets MSMF to 1, and enough pointer travel moves it to 2 and starts the drag. SYSF at 1 keeps
' CellValueChanged from writing back while the code fills cells itself. Any change sets FMODE to
' 1, which tells PATMOVE to reload.
Partial Public Class IPEPMOVE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MSCX and MSCY hold the cell under the pointer, later the drop target. MSCXOLD and MSCYOLD
    ''' hold the pressed cell, which is the drag source.
    ''' </summary>
    Public MSCX, MSCY As Integer
    Public MSCXOLD, MSCYOLD As Integer
    ''' <summary>
    ''' DRGSELF is True only while DoDragDrop from this grid is running, so drags that start
    ''' elsewhere are refused.
    ''' </summary>
    Private DRGSELF As Boolean

    '/////////////////////////////////////////////////////
    '   フォームロード処理                              /
    '/////////////////////////////////////////////////////
    Private Sub IPEPMOVE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filling the grid with SYSF at 1 stops CellValueChanged from writing every name back into
        ' DBPNAME.
        SYSF = 1
        DGV2初期設定()
        PATTBLLOAD()
        SYSF = 0
    End Sub

    '/////////////////////////////////////////////////////
    '   ＤＧＶ初期化
    '/////////////////////////////////////////////////////
    Public Sub DGV2初期設定()
        Dim i As Integer
        ' Rows are added until there are 20, and each header shows its index from 0 to 19.
        If DGV2.RowCount < 20 Then
            For i = DGV2.RowCount To 19
                DGV2.Rows.Add()
                DGV2.Rows(i).HeaderCell.Value = i.ToString
            Next
        End If

        DGV2.Columns("C01").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C02").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C03").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C04").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C05").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C06").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C07").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C08").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C09").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DGV2.Columns("C10").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

    End Sub

    '/////////////////////////////////////////////////////
    '   パターン名テーブルロード
    '/////////////////////////////////////////////////////
    Public Sub PATTBLLOAD()
        Dim i, j, k As Integer
        For i = 0 To 9
            For j = 0 To 19
                ' For example, column 2, row 5 is slot 2*20+5+1=46; slots run from 1 to 200.
                k = i * 20 + j + 1
                DGV2.Item(i, j).Value = IPEMAIN.DBPNAME(k)
            Next
        Next
    End Sub

    Private Sub DGV2_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV2.CellMouseDown
        ' MSBTN is 1 for the left button, 2 for the right and 0 for any other.
        MSBTN = 0   '   左クリック補正
        DRGKEY = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then MSBTN = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then MSBTN = 2
        ' Later checks override earlier ones, so Alt wins over Shift and Shift over Ctrl. Any
        ' nonzero DRGKEY makes the drop a copy.
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then DRGKEY = 1
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then DRGKEY = 2
        If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then DRGKEY = 3
        ' The drop handler converts the pointer to a cell using these same 5 and 88 offsets.
        MSX = Cursor.Position.X - Me.Location.X - 5
        MSY = Cursor.Position.Y - Me.Location.Y - 88
        MSCXOLD = e.ColumnIndex
        MSCYOLD = e.RowIndex
        ' Headers report index -1, so only a press on a data cell arms the drag.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then MSMF = 1 Else MSMF = 0
    End Sub

    Private Sub DGV2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV2.MouseUp
        MSBTN = 0
        MSMF = 0
    End Sub
    Private Sub DGV2_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV2.CellMouseMove
        Dim mx, my As Integer
        mx = Cursor.Position.X - Me.Location.X - 5
        my = Cursor.Position.Y - Me.Location.Y - 88
        MSCX = e.ColumnIndex : MSCY = e.RowIndex
        Select Case MSMF
            Case 0  '   未クリック時<処理不要>
            Case 1  '   クリック時（20Dot超えればドラッグモード移行）
                ' Travel over 20 in either axis enters drag mode, but the drag starts only past 50
                ' with the left button. A 30-pixel move arms it without starting.
                If Math.Abs(MSX - mx) > 20 Or Math.Abs(MSY - my) > 20 Then MSMF = 2
            Case 2  '   ドラッグモード時
                If (Math.Abs(MSX - mx) > 50 Or Math.Abs(MSY - my) > 50) AndAlso MSBTN = 1 Then
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        Dim dgv As DataGridView = CType(sender, DataGridView)
                        Dim obj As String
                        Dim dde As DragDropEffects
                        ' The source cell's text is the drag data, but the drop handler reads the
                        ' source from MSCXOLD and MSCYOLD instead.
                        obj = CStr(DGV2.Item(MSCXOLD, MSCYOLD).Value)
                        DRGSELF = True
                        Try
                            ' DoDragDrop blocks until the drop ends, so DragDrop runs while
                            ' DRGSELF is still True; Finally clears it even if an exception is
                            ' thrown.
                            dde = dgv.DoDragDrop(obj, DragDropEffects.Scroll Or DragDropEffects.Link Or DragDropEffects.Copy Or DragDropEffects.Move)
                        Finally
                            DRGSELF = False
                        End Try
                    End If
                    ' Resetting both flags lets one press start at most one drag.
                    MSBTN = 0 : MSMF = 0
                End If
        End Select
    End Sub

    Private Sub DGV2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DGV2.DragEnter
        If Not DRGSELF Then
            e.Effect = DragDropEffects.None
        ElseIf DRGKEY = 0 Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub DGV2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DGV2.DragDrop
        Dim i, j, k As Integer
        ' A press on the current cell opens its editor, whose commit after the drop would write
        ' the name back into the cleared source; it is committed first.
        DGV2.EndEdit()
        ' The target cell comes from fixed 120-by-18 cells. An offset of (250, 100) gives
        ' Int(250/120)=2 and Int(100/18)=5, which is column 2, row 5.
        MSCX = CInt(Int((Cursor.Position.X - Me.Location.X - 5) / 120))
        MSCY = CInt(Int((Cursor.Position.Y - Me.Location.Y - 88) / 18))
        ' With SYSF at 1, the cell writes below do not also rename slots through CellValueChanged.
        SYSF = 1
        Dim d1, d2 As Integer
        d1 = MSCXOLD * 20 + MSCYOLD + 1
        d2 = MSCX * 20 + MSCY + 1
        ' Dropping onto the source slot changes nothing and leaves FMODE as it was.
        If d1 = d2 Then
            SYSF = 0
            Exit Sub
        End If
        ' The target slot's name and use flag are overwritten whether or not it held anything.
        DGV2.Item(MSCX, MSCY).Value = DGV2.Item(MSCXOLD, MSCYOLD).Value
        IPEMAIN.DBPNAME(d2) = IPEMAIN.DBPNAME(d1)
        IPEMAIN.DBPUSEF(d2) = IPEMAIN.DBPUSEF(d1)

        ' A DRGKEY of 0 means a move, so the source name, flag and cell are cleared.
        If DRGKEY = 0 Then
            IPEMAIN.DBPNAME(d1) = "" : IPEMAIN.DBPUSEF(d1) = 0
            DGV2.Item(MSCXOLD, MSCYOLD).Value = ""
        End If
        ' Slot d owns DBPDT rows (d-1)*10+1 to (d-1)*10+10; for example, slot 3 owns rows 21 to
        ' 30. Only columns 1, 3, 4, 5 and 6 are copied or cleared.
        For i = 0 To 9
            j = (d1 - 1) * 10 + 1 + i
            k = (d2 - 1) * 10 + 1 + i
            IPEMAIN.DBPDT(k, 1) = IPEMAIN.DBPDT(j, 1)
            IPEMAIN.DBPDT(k, 3) = IPEMAIN.DBPDT(j, 3)
            IPEMAIN.DBPDT(k, 4) = IPEMAIN.DBPDT(j, 4)
            IPEMAIN.DBPDT(k, 5) = IPEMAIN.DBPDT(j, 5)
            IPEMAIN.DBPDT(k, 6) = IPEMAIN.DBPDT(j, 6)
            If DRGKEY = 0 Then
                IPEMAIN.DBPDT(j, 1) = 0
                IPEMAIN.DBPDT(j, 3) = 0
                IPEMAIN.DBPDT(j, 4) = 0
                IPEMAIN.DBPDT(j, 5) = 0
                IPEMAIN.DBPDT(j, 6) = 0
            End If
        Next

        FMODE = 1
        SYSF = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub DGV2_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV2.CellValueChanged
        Dim i As Integer
        ' Only user edits rename a slot. For example, column 1, row 0 writes slot 21.
        If SYSF = 0 Then
            MSCX = e.ColumnIndex : MSCY = e.RowIndex
            i = MSCX * 20 + MSCY + 1
            IPEMAIN.DBPNAME(i) = CStr(DGV2.Item(MSCX, MSCY).Value)

            FMODE = 1

        End If

    End Sub
End Class
