Imports Xunit
Imports IMGDSP3

' The viewer IMGDSP3: its real MAIN form and handlers, on images the tests make.
Public Class IMGDSP3Tests
    Implements IDisposable

    ''' <summary>
    ''' Three images of distinct shapes, A wider than tall, B taller than wide and C a very wide
    ''' bitmap, so the title and the fitted zoom tell which one is shown.
    ''' </summary>
    Private ReadOnly D As String = TempDir()
    Private ReadOnly A As String = MakeImage(IO.Path.Combine(D, "a.jpg"), 400, 300, Color.Red)
    Private ReadOnly B As String = MakeImage(IO.Path.Combine(D, "b.jpg"), 200, 500, Color.Blue)
    Private ReadOnly C As String = MakeImage(IO.Path.Combine(D, "c.bmp"), 640, 200, Color.Green)
    Private ReadOnly F As New MAIN

    Public Sub New()
        F.Size = New Size(500, 400)
        F.Show()
        Pump(50)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit builds a new instance for every test and disposes it afterwards, so each test has
        ' a fresh MAIN and its own image list.
        F.Close()
        F.Dispose()
    End Sub

    Private Sub Drop(ByVal ParamArray files() As String)
        ' Calls the private drop handler with PIC2 as sender and a FileDrop of the given paths;
        ' with no paths it is an empty drop.
        Dim data As New DataObject(DataFormats.FileDrop, files)
        CallMember(F, "PIC2_DragDrop", F.PIC2, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Private ReadOnly Property Zoom As Double
        Get
            Return FieldOf(F, "ZOOM")
        End Get
    End Property

    ''' <summary>Puts the pointer on the picture at (x, y) of the panel, as the handlers read it.</summary>
    Private Sub PointAt(ByVal x As Integer, ByVal y As Integer)
        ' The handlers take the pointer from Cursor.Position rather than from the event's X and Y,
        ' so the tests move the real pointer; 4 and 24 are the offsets from the form's corner that
        ' this mapping uses.
        Cursor.Position = New Point(F.Location.X + 4 + x, F.Location.Y + 24 + y)
    End Sub

    <Fact>
    Public Sub ClipboardListFromImageStockOpensFirstImage()
        ' Started as ImageStock starts it, in its own process, with the paths on the clipboard as text;
        ' a line that names no file is no path (the viewer died on it).
        Clipboard.SetText("hello world" & vbLf & "file://" & A & vbLf & B)
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(SystemDir, "IMGDSP3.exe") & """ CLIPBOARD") With {.UseShellExecute = False})
        Try
            Dim found As String = ""
            For i = 1 To 300
                Pump(100)
                ' xdotool prints the ids of the windows whose title matches the anchored pattern
                ' and nothing while there are none; the loop gives up after 300 rounds.
                Dim x = Process.Start(New ProcessStartInfo("xdotool", "search --name ""^\[1/2\]a\.jpg$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                found = x.StandardOutput.ReadToEnd()
                x.WaitForExit()
                If found <> "" Then Exit For
            Next
            Assert.NotEqual("", found)
        Finally
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub DropReplacesListAndFitsFirstImage_EmptyDropKeepsIt()
        Drop(A, B)
        ' The second drop replaces the list instead of adding to it.
        Drop(C, A, B)
        Assert.Equal(3, F.ListBox1.Items.Count)
        Assert.Equal("[1/3]c.bmp", F.Text)
        ' Fitted: the smaller of panel/image ratios, whole percent.
        Dim fit = Math.Min(Int(F.Panel1.Width / 640 * 100), Int(F.Panel1.Height / 200 * 100))
        Assert.Equal(fit, Zoom)
        Assert.Equal("Zoom:" & fit & "%", F.LB1.Text)
        Drop()
        Assert.Equal(3, F.ListBox1.Items.Count)
        ' A folder is no image: the viewer says so, and the next image still opens.
        Using boxes As New MsgBoxAnswerer
            ' The folder counts as entry 1 of 2, and BTN2 then opens A as entry 2.
            Drop(D, A)
            F.BTN2.PerformClick()
            Assert.Equal({D & " 処理出来ません"}, boxes.Said)
        End Using
        Assert.Equal("[2/2]a.jpg", F.Text)
    End Sub

    <Fact>
    Public Sub StepButtonsMoveAndClamp()
        Drop(A, B, C)
        F.BTN2.PerformClick()
        Assert.Equal("[2/3]b.jpg", F.Text)
        ' From 2 of 3, BTN4 then BTN2 end on 3 of 3, and below BTN5 then BTN3 end on 1 of 3: a
        ' step past either end stays there rather than wrapping.
        F.BTN4.PerformClick()
        F.BTN2.PerformClick()
        Assert.Equal("[3/3]c.bmp", F.Text)
        F.BTN5.PerformClick()
        F.BTN3.PerformClick()
        Assert.Equal("[1/3]a.jpg", F.Text)
        Assert.Equal(200, F.PIC0.Image.Width \ 2)
    End Sub

    <Fact>
    Public Sub SlideShowWrapsAndStops()
        Drop(A, B)
        F.BTN6.PerformClick()
        Assert.True(F.MENU1.Visible)
        F.MENU1.Items.Cast(Of ToolStripItem).First(Function(i) i.Name = "スライドT0secToolStripMenuItem").PerformClick()
        Assert.True(F.Timer1.Enabled)
        Assert.Equal(10, F.Timer1.Interval)
        Dim seen As New HashSet(Of String)
        For i = 1 To 200
            Pump(10)
            seen.Add(F.Text)
            ' Stops after the titles have run 1, 2 and 1 again, which shows that the show wraps
            ' from the last image to the first.
            If seen.Count = 2 AndAlso F.Text.StartsWith("[1/") Then Exit For
        Next
        Assert.Contains("[2/2]b.jpg", seen)
        Assert.Equal("[1/2]a.jpg", F.Text)
        F.BTN1.PerformClick()
        Assert.False(F.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub FitButtonAndResizeRefit()
        Drop(A)
        Dim fit = Zoom
        F.PIC2.Image = Nothing
        CallMember(F, "PRESIZE")
        Assert.NotNull(F.PIC2.Image)
        F.Size = New Size(F.Width + 200, F.Height)
        CallMember(F, "PRESIZE")
        Assert.True(Zoom > fit)
        ' AUTOSW refits A (400 by 300) whatever zoom the resize left, and the fitted image spans
        ' the panel's width.
        F.AUTOSW.PerformClick()
        Assert.Equal(Math.Min(Int(F.Panel1.Width / 400 * 100), Int(F.Panel1.Height / 300 * 100)), Zoom)
        Assert.Equal(F.Panel1.Width, F.PIC2.Image.Width)
    End Sub

    <Fact>
    Public Sub ClickZoomsInAndOutWithinLimits()
        Drop(A)
        Dim fit = Zoom
        PointAt(100, 80)
        CallMember(F, "PIC2_MouseClick", F.PIC2, New MouseEventArgs(MouseButtons.Left, 1, 100, 80, 0))
        ' A left click adds 5 to the zoom and a right click takes 5 off.
        Assert.Equal(fit + 5, Zoom)
        ' The clicked image point stays under the pointer: the view centre moved towards it.
        Assert.True(CInt(FieldOf(F, "IX")) < 200)
        CallMember(F, "PIC2_MouseClick", F.PIC2, New MouseEventArgs(MouseButtons.Right, 1, 100, 80, 0))
        Assert.Equal(fit, Zoom)
        For i = 1 To 100
            CallMember(F, "PIC2_MouseClick", F.PIC2, New MouseEventArgs(MouseButtons.Left, 1, 100, 80, 0))
        Next
        ' The zoom stops at 400 going up and stays above 0 going down.
        Assert.Equal(400.0, Zoom)
        For i = 1 To 100
            CallMember(F, "PIC2_MouseClick", F.PIC2, New MouseEventArgs(MouseButtons.Right, 1, 100, 80, 0))
        Next
        Assert.True(Zoom > 0)
        Assert.Equal("Zoom:" & Int(Zoom) & "%", F.LB1.Text)
    End Sub

    <Fact>
    Public Sub DraggedRectangleZoomsToIt()
        Drop(A)
        Dim fit = Zoom
        Dim args = New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        PointAt(100, 100)
        CallMember(F, "PIC2_MouseDown", F.PIC2, args)
        PointAt(150, 140)
        CallMember(F, "PIC2_MouseMove", F.PIC2, args)
        PointAt(200, 160)
        CallMember(F, "PIC2_MouseMove", F.PIC2, args)
        Assert.True(F.PIC3.Visible)
        ' The rubber band runs from the press at (100, 100) to the last move at (200, 160), so it
        ' is 100 wide and 60 high.
        Assert.Equal(New Rectangle(100, 100, 100, 60), F.PIC3.Bounds)
        CallMember(F, "PIC2_MouseUp", F.PIC2, args)
        Assert.False(F.PIC3.Visible)
        Assert.True(Zoom > fit * 2)
        ' The next click does not zoom: a drag just ended.
        Dim z = Zoom
        CallMember(F, "PIC2_MouseClick", F.PIC2, args)
        Assert.Equal(z, Zoom)
    End Sub

    <Fact>
    Public Sub ScrollBarsPanTheView()
        Drop(A)
        PointAt(F.Panel1.Width \ 2, F.Panel1.Height \ 2)
        ' Up to 40 steps of 5, capped at 400, make the image larger than the panel, so both bars
        ' have room to move.
        For i = 1 To 40
            CallMember(F, "PIC2_MouseClick", F.PIC2, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Next
        Dim ix As Integer = FieldOf(F, "IX"), iy As Integer = FieldOf(F, "IY")
        F.HSB.Value = F.HSB.Value - 30
        Assert.True(ix <> CInt(FieldOf(F, "IX")), F.HSB.Value & " " & F.HSB.Maximum & " " & F.HSB.LargeChange & " " & ix)
        F.VSB.Value = F.VSB.Value - 30
        Assert.True(iy <> CInt(FieldOf(F, "IY")), F.VSB.Value & " " & F.VSB.Maximum & " " & F.VSB.LargeChange & " " & iy)
    End Sub

End Class
