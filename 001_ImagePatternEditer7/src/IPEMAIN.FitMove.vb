' Resizes the frame in row 0 of the main grid so that it encloses frames 1 to 9, and opens the
' pattern-move dialog. PATMOVE sets FMODE to 0 before showing IPEPMOVE and reloads the pattern
' list only if the dialog left FMODE above 0. It holds SYSF at 1 around that reload and sets it
' back to 0 on both paths.
Partial Public Class IPEMAIN
    Inherits System.Windows.Forms.Form

    '//////////////////////////////////////////////////////////
    '//  枠Ｆｉｔ
    '//////////////////////////////////////////////////////////
    Public Sub 枠Fit()
        Dim i As Integer
        Dim c As Integer

        ' Nothing is adjusted unless at least one of rows 1 to 9 has a positive value in column 1.
        c = 0
        For i = 1 To 9
            If Val(DGV.Item(1, i).Value) > 0 Then c = c + 1
        Next

        If c > 0 Then
            '   枠初期補正
            For i = 1 To 9
                If Val(DGV.Item(4, i).Value) < 5 Then DGV.Item(4, i).Value = 5
                If Val(DGV.Item(5, i).Value) < 5 Then DGV.Item(5, i).Value = 5
            Next
            '   枠最大値チェック
            Dim HXMAX As Integer = CInt(Val(DGV.Item(4, 1).Value) + Val(DGV.Item(6, 1).Value) - 1)
            Dim HYMAX As Integer = CInt(Val(DGV.Item(5, 1).Value) + Val(DGV.Item(7, 1).Value) - 1)
            For i = 2 To 9
                If Val(DGV.Item(4, i).Value) + Val(DGV.Item(6, i).Value) - 1 > HXMAX Then _
                    HXMAX = CInt(Val(DGV.Item(4, i).Value) + Val(DGV.Item(6, i).Value) - 1)
                If Val(DGV.Item(5, i).Value) + Val(DGV.Item(7, i).Value) - 1 > HYMAX Then _
                    HYMAX = CInt(Val(DGV.Item(5, i).Value) + Val(DGV.Item(7, i).Value) - 1)
            Next

            ' Row 0 ends 5 past the furthest edge. For example, with row-0 X at 1 and HXMAX 29,
            ' the width is 29+6-1=34, so the frame ends at 1+34-1=34=29+5.
            DGV.Item(6, 0).Value = HXMAX + 6 - Val(DGV.Item(4, 0).Value)
            DGV.Item(7, 0).Value = HYMAX + 6 - Val(DGV.Item(5, 0).Value)
            画面表示()
        End If
    End Sub


    Private Sub Pat移動ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pat移動ToolStripMenuItem.Click
        PATMOVE()
    End Sub
    Public Sub PATMOVE()
        FMODE = 0
        SYSF = 1
        IPEPMOVE.ShowDialog()
        If FMODE > 0 Then
            SYSF = 1
            PATLOAD()
            CBOX_SET()
            SYSF = 0
            画面表示()
        End If
        SYSF = 0
    End Sub
    Private Sub 作成ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 作成ToolStripMenuItem1.Click
        MSX = Cursor.Position.X
        MSY = Cursor.Position.Y
        MENU2.Show()
        MENU2.Left = MSX
        MENU2.Top = MSY
    End Sub
End Class
