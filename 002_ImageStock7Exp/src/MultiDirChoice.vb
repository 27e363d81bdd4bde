Public Class MDIR選択
    Public 窓NO As Integer

    ''' <summary>
    ''' Lists one entry per MBUFF row 0 to MBCT - 1 of window NO, the full path of its column 16
    ''' folder index taken from that window's ListBox4. The first entry is preselected.
    ''' </summary>
    Public Sub LISTSET(ByVal NO As Integer)
        Dim K As Integer
        窓NO = NO
        ListBox1.Items.Clear()
        Select Case 窓NO
            Case 1
                For K = 0 To 窓1.MBCT - 1
                    ListBox1.Items.Add(窓1.ListBox4.Items(窓1.MBUFF(K, 2)))
                Next
            Case 2
                For K = 0 To 窓2.MBCT - 1
                    ListBox1.Items.Add(窓2.ListBox4.Items(窓2.MBUFF(K, 2)))
                Next
        End Select
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The caller has already moved the selected rows out, so a folder is always returned: OK and
    ''' the window's X both set the window's MBNO to the highlighted entry's folder index.
    ''' </summary>
    Private Sub MDIR選択_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim K As Integer = ListBox1.SelectedIndex
        If K < 0 Then K = 0
        Select Case 窓NO
            Case 1
                窓1.MBNO = 窓1.MBUFF(K, 2)
            Case 2
                窓2.MBNO = 窓2.MBUFF(K, 2)
        End Select
    End Sub
End Class
