Public Class 名前入力
    ''' <summary>
    ''' Set to 0 by the callers before their loop and to 1 by OK.
    ''' </summary>
    Public INPF As Integer

    ''' <summary>
    ''' The callers show this same instance again while FMODE stays 0 (a name that already
    ''' exists), so the text is filled from FNAME at every showing. FMODE is 1 (cancel) from here
    ''' until OK sets 2, so Cancel and the window's X both leave it at 1.
    ''' </summary>
    Private Sub 名前入力_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            TextBox1.Text = FNAME
            FMODE = 1
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FNAME = TextBox1.Text
        FMODE = 2
        INPF = 1
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
