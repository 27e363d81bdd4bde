Public Class SORT入力
    ''' <summary>
    ''' Above 0 after OK. The callers never reset it, so it is cleared at every showing.
    ''' </summary>
    Public INPF As Integer

    ''' <summary>
    ''' TextBox1 is filled with SPCNO by the callers before showing. CheckBox1 keeps its state
    ''' between showings: checked puts CPAT (C14), unchecked CODE (C10), after the colour digits.
    ''' </summary>
    Private Sub SORT入力_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then INPF = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        INPF = 1
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
