Imports Xunit
Imports ImageStock7Exp
Imports ImageStock7Exp.IS標準Module1

' ImageStock from its start: MAIN, TITLE, 窓1, the thumbnails of a plain folder and the hand-off
' of the selected images to the viewer IMGDSP3.
Public Class ImageStockStartTests

    Private ReadOnly W As 窓1 = StartImageStock()

    Private Function ImageFolder() As String
        Dim d = TempDir()
        MakeImage(IO.Path.Combine(d, "a.jpg"), 400, 300, Color.Red)
        MakeImage(IO.Path.Combine(d, "b.jpg"), 200, 500, Color.Blue)
        MakeImage(IO.Path.Combine(d, "c.bmp"), 640, 200, Color.Green)
        Return d
    End Function

    Private Sub ShowImages(ByVal d As String)
        ShowImagesIn(W, d)
    End Sub

    ''' <summary>
    ''' It is shared and takes the window as a parameter, so the closing test can run it on the
    ''' second 窓1 it starts.
    ''' </summary>
    Private Shared Sub ShowImagesIn(ByVal W As 窓1, ByVal d As String)
        ' The folder is set with tab 0 selected, and then tab 1 is selected, which is where the
        ' tests find the folder's thumbnails.
        W.TC.SelectedIndex = 0
        W.DirListBox1.Path = d
        Pump(100)
        W.TC.SelectedIndex = 1
        Pump(300)
    End Sub

    <Fact>
    Public Sub StartOpensPane1OnSysdirWithMainHidden()
        ' Closed first: the tests before leave 窓1 open on their folders (and an open 窓2 would
        ' take over from it).
        If WOPENF(2) > 0 Then ImageStock7Exp.My.MyProject.Forms.窓2.Close()
        W.Close()
        Pump(200)
        Dim started = StartImageStock()
        Assert.True(started.Visible)
        Assert.Equal(SYSDIR, started.DirListBox1.Path)
        Assert.Equal(SYSDIR, started.FileListBox1.Path)
        Assert.Contains("Debug", started.DirListBox1.Items.Cast(Of String))
        Assert.False(ImageStock7Exp.My.MyProject.Forms.MAIN.Visible)
        Assert.Equal(0.0, ImageStock7Exp.My.MyProject.Forms.MAIN.Opacity)
        Assert.False(Application.OpenForms.OfType(Of TITLE).Any(Function(t) t.Visible))
        ' The three layouts of the shipped Pat.ipe.
        Assert.Equal("□64", DBPNAME(1))
    End Sub

    <Fact>
    Public Sub PlainFolderShowsThumbnailsFromWorkFolder()
        Dim d = ImageFolder()
        ShowImages(d)
        Assert.Equal(3, W.BUFF.Rows.Count)
        For Each n In {"a.ctg", "b.ctg", "c.ctg"}
            ' Each image gets a .ctg file of the same name in the 窓1WORK folder under PRGDIR.
            Assert.True(IO.File.Exists(IO.Path.Combine(PRGDIR, "窓1WORK", n)), n)
        Next
        For p = 1 To 3
            Assert.True(W.PICB(p).Visible)
            ' The thumbnails sit in a row, each one thumbnail width to the right of the one
            ' before, and the fourth stays hidden.
            Assert.Equal(W.PICB(1).Width * (p - 1), W.PICB(p).Left)
        Next
        Assert.False(W.PICB(4).Visible)
        Assert.Equal("c.bmp", W.TXNA(3).Text)
        Assert.Contains("IMG[3件]", W.STDSP1.Text)
    End Sub

    <Fact>
    Public Sub SelectedImagesOpenInViewer()
        Dim d = ImageFolder()
        ShowImages(d)
        Dim click = New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        ' Picking c and then a sets the order of the hand-off: the clipboard holds their full
        ' paths, one per line, as the viewer's CLIPBOARD start reads them, and the viewer opens on
        ' [1/2]c.bmp.
        CallMember(W, "PICA_Click", W.PICA(3), click)
        CallMember(W, "PICA_Click", W.PICA(1), click)
        CallMember(W, "選択ToolStripMenuItem_Click", W, EventArgs.Empty)
        ' In the order picked, as text the viewer reads.
        Assert.Equal(W.FileListBox1.Path & "\c.bmp" & vbLf & W.FileListBox1.Path & "\a.jpg", Clipboard.GetText())
        Dim found = ""
        For i = 1 To 300
            Pump(100)
            Dim x = Process.Start(New ProcessStartInfo("xdotool", "search --name ""^\[1/2\]c\.bmp$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            found = x.StandardOutput.ReadToEnd().Trim()
            x.WaitForExit()
            If found <> "" Then Exit For
        Next
        Assert.NotEqual("", found)
        ' Ends the viewer that the hand-off started, so its window is gone before other tests
        ' search for titles.
        Started("IMGDSP3.exe").Kill()
        ' After the hand-off no row keeps a C08 value above 0, so the picks are cleared.
        Assert.Equal(0, W.BUFF.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Cells("C08").Value > 0))
    End Sub

    <Fact>
    Public Sub ClosingPane1SavesTheChangedLayoutAndClosesEverything()
        If WOPENF(2) > 0 Then ImageStock7Exp.My.MyProject.Forms.窓2.Close()
        Dim d = ImageFolder()
        ShowImages(d)
        ' Saves the folder's layout, and the answerer deals with the boxes this shows.
        Using New MsgBoxAnswerer
            CallMember(W, "Dir構成isb保存ToolStripMenuItem_Click", W, EventArgs.Empty)
        End Using
        ' BLKIN_Click is called only when BLKINF is 0; a and c are then picked and registered as
        ' one block.
        If W.BLKINF = 0 Then CallMember(W, "BLKIN_Click", W, EventArgs.Empty)
        Dim click = New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        CallMember(W, "PICA_Click", W.PICA(1), click)
        CallMember(W, "PICA_Click", W.PICA(3), click)
        CallMember(W, "BLK登録ToolStripMenuItem_Click", W, EventArgs.Empty)
        W.Close()
        Pump(200)
        Assert.Equal(0, WOPENF(1))
        ' Closing 窓1 closes the app's other windows too, so MAIN is not left visible behind it.
        Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible AndAlso (TypeOf f Is 窓1 OrElse TypeOf f Is MAIN)))
        ' Started again, the folder shows the blocks as they were when 窓1 closed.
        Dim again = StartImageStock()
        ShowImagesIn(again, d)
        Dim c02 = Function(n As String) again.BUFF.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("C03").Value = n).Cells("C02").Value
        ' Column C02 is the same for a and c and differs for b, so the block made before the close
        ' was saved and read back.
        Assert.Equal(c02("a.jpg"), c02("c.bmp"))
        Assert.NotEqual(c02("a.jpg"), c02("b.jpg"))
    End Sub

End Class
