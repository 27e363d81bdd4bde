Public Class 同一画像条件

    ''' <summary>
    ''' CheckBox1 to CheckBox5 show RP1 to RP5: file size (C05), width and height (C06, C07), CRC
    ''' (C09), CODE (C10) and CCODE (C11).
    ''' </summary>
    Private Sub 同一画像条件_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            CheckBox1.Checked = RP1 > 0
            CheckBox2.Checked = RP2 > 0
            CheckBox3.Checked = RP3 > 0
            CheckBox4.Checked = RP4 > 0
            CheckBox5.Checked = RP5 > 0
        End If
    End Sub

    ''' <summary>
    ''' RP0 is the number of checked criteria. BLK registration takes rows matching exactly RP0 of
    ''' them and the same-image selection at least RP0, so both need every checked one to match.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        RP1 = IIf(CheckBox1.Checked, 1, 0)
        RP2 = IIf(CheckBox2.Checked, 1, 0)
        RP3 = IIf(CheckBox3.Checked, 1, 0)
        RP4 = IIf(CheckBox4.Checked, 1, 0)
        RP5 = IIf(CheckBox5.Checked, 1, 0)
        RP0 = RP1 + RP2 + RP3 + RP4 + RP5
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel and the window's X leave RP0 to RP5 as they were.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
