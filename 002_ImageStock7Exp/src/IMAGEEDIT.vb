Public Class IMAGEEDIT

    Private Sub IMAGEEDIT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DSP()
    End Sub

    ''' <summary>
    ''' The callers set WOPENF(7) to 1 after the first Show; closing disposes this form, and the
    ''' next call shows a new one.
    ''' </summary>
    Private Sub IMAGEEDIT_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        WOPENF(7) = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the list from MAIN.EDITBUFF (the selected rows, columns 0 to 17, of window
    ''' EDIT窓NO), shows the first image and brings the window forward.
    ''' </summary>
    Public Sub DSP()
        Dim I As Integer
        Me.Text = "画像編集 [" & EDITDIR & "]"
        ListBox1.Items.Clear()
        For I = 0 To MAIN.EDITBUFF.Rows.Count - 1
            ListBox1.Items.Add(MAIN.EDITBUFF.Item(3, I).Value)
        Next I
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Column 17 indexes the calling window's ListBox4, the folder the file is in. A file that
    ''' is not an image (a link file, for example) or cannot be read shows nothing.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim I As Integer = ListBox1.SelectedIndex
        Dim FN As String = ""
        If I < 0 Then Exit Sub
        Select Case EDIT窓NO
            Case 1
                FN = 窓1.ListBox4.Items(MAIN.EDITBUFF.Item(17, I).Value) & "\" & MAIN.EDITBUFF.Item(3, I).Value
            Case 2
                FN = 窓2.ListBox4.Items(MAIN.EDITBUFF.Item(17, I).Value) & "\" & MAIN.EDITBUFF.Item(3, I).Value
        End Select
        Dim OLD As Image = PIC1.Image
        PIC1.Image = Nothing
        If OLD IsNot Nothing Then OLD.Dispose()
        Try
            ' A copy is kept, so the file is not held open while it is shown.
            Using FS As New System.IO.FileStream(FN, IO.FileMode.Open, IO.FileAccess.Read)
                Using IMG As Image = Image.FromStream(FS)
                    PIC1.Image = New Bitmap(IMG)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub
End Class
