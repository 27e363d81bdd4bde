Imports Xunit
Imports IMGDSP3

' The viewer IMGDSP3: its real MAIN form, fed the way ImageStock feeds it.
Public Class IMGDSP3Tests

    Private Shared Function Open(ByVal files() As String) As MAIN
        Clipboard.SetText(String.Join(vbLf, files))
        Dim f As New MAIN
        f.Size = New Size(500, 400)
        f.Show()
        Pump(100)
        Return f
    End Function

    <Fact>
    Public Sub ClipboardTextListOpensFirstImageFitted()
        Dim d = TempDir()
        Dim a = MakeImage(IO.Path.Combine(d, "a.jpg"), 400, 300, Color.Red)
        Dim b = MakeImage(IO.Path.Combine(d, "b.jpg"), 200, 500, Color.Blue)
        Dim f = Open({"file://" & a, b})
        Try
            Assert.Equal(2, f.ListBox1.Items.Count)
            Assert.Equal("[1/2]a.jpg", f.Text)
            Assert.Equal(400, f.PIC0.Image.Width)
            Assert.StartsWith("Zoom:", f.LB1.Text)
        Finally
            f.Close()
        End Try
    End Sub

End Class
