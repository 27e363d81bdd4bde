Public Class DIR指定

    ''' <summary>
    ''' EXTBUF brings the title in and takes the chosen folder out. It is empty (no choice) from
    ''' here until OK, so Cancel and the window's X return "". The callers set DirListBox1.Path
    ''' before showing and dispose the form afterwards, so Load runs once per use.
    ''' </summary>
    Private Sub DIR指定_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = EXTBUF
        EXTBUF = ""
    End Sub

    ''' <summary>
    ''' The highlighted folder is taken, which may differ from DirListBox1.Path until it is
    ''' opened.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        EXTBUF = DirListBox1.DirList(DirListBox1.DirListIndex)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
