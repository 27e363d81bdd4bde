Public Class LKSEL

    ''' <summary>
    ''' The caller presets LKTYPE (1 LKF file, 2 LKB block, 3 LKD folder). It is 0 from here until
    ''' OK writes the choice, so Cancel and the window's X leave 0 and no conversion runs.
    ''' </summary>
    Private Sub LKSEL_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            RadioButton1.Checked = LKTYPE = 1
            RadioButton2.Checked = LKTYPE = 2
            RadioButton3.Checked = LKTYPE = 3
            LKTYPE = 0
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If RadioButton1.Checked Then LKTYPE = 1
        If RadioButton2.Checked Then LKTYPE = 2
        If RadioButton3.Checked Then LKTYPE = 3
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
