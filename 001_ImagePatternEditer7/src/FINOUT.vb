''' <summary>
''' File IN/OUT dialog. In: FMODE 1 Load or 2 Save, FDIR the start folder, FNAME the extension to
''' list. Out: FDIR and FNAME (without folder) name the chosen file; FMODE 1 Load of an existing
''' file, 2 Save over an existing file, 3 Save to a new file, 0 cancel.
''' </summary>
Public Class FINOUT
    Dim WMODE As Integer
    Dim WEXT As String

    Private Sub FINOUT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WMODE = FMODE
        WEXT = FNAME
        ' Cancel unless OK finds a usable file; closing the window leaves this.
        FMODE = 0
        If WMODE = 1 Then Me.Text = "File Load" Else Me.Text = "File Save"
        TXFNAME.Text = ""
        TXDIR.Text = FDIR
        Call FLISTSET()
    End Sub

    Public Sub FLISTSET()
        Dim W1() As String
        FLIST.Items.Clear()
        If IO.Directory.Exists(TXDIR.Text) Then
            W1 = IO.Directory.GetFiles(TXDIR.Text, "*." & WEXT)
            Array.Sort(W1)
            For Each W2 As String In W1
                FLIST.Items.Add(IO.Path.GetFileName(W2))
            Next
        End If
    End Sub

    Private Sub TXDIR_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXDIR.TextChanged
        Call FLISTSET()
    End Sub

    Private Sub FLIST_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FLIST.SelectedIndexChanged
        TXFNAME.Text = FLIST.Text
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim WNAME As String = TXFNAME.Text
        ' A name typed without extension gets the listed one.
        If WNAME <> "" And InStr(WNAME, ".") = 0 Then WNAME = WNAME & "." & WEXT
        If WNAME <> "" And IO.Directory.Exists(TXDIR.Text) Then
            If IO.File.Exists(TXDIR.Text & "\" & WNAME) Then
                FMODE = WMODE
            ElseIf WMODE = 2 Then
                FMODE = 3
            End If
            If FMODE > 0 Then
                FDIR = TXDIR.Text
                FNAME = WNAME
            End If
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
