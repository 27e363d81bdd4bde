Imports Xunit
Imports ImageStock7Exp
Imports ImageStock7Exp.IS標準Module1

' Pane 窓2, opened from 窓1's 窓 button, and the windows 情報表示, 仮置きトレイ, Format入替, MultiDIR
' and 設定 (behind the edition gate, reached by its handlers).
Public Class Pane2Tests
    Implements IDisposable

    ''' <summary>
    ''' Each xUnit test gets a new instance of this class, so every test starts with its own
    ''' MsgBoxAnswerer and an empty Said list. Dispose releases the answerer when the test ends.
    ''' </summary>
    Private ReadOnly Boxes As New MsgBoxAnswerer
    ''' <summary>Texts of the MsgBoxes the code showed, each answered with its first button.</summary>
    Private ReadOnly Said As List(Of String) = Boxes.Said
    ''' <summary>
    ''' Collects exceptions raised on the UI thread through Application.ThreadException. Most tests
    ''' end with Assert.Empty(Errs) to show that no event handler threw while they ran.
    ''' </summary>
    Private ReadOnly Errs As New List(Of Exception)
    ''' <summary>
    ''' The handler is kept in a field so that Dispose can remove the very same delegate. In VB,
    ''' RemoveHandler with a new lambda does not match the one that was added.
    ''' </summary>
    Private ReadOnly OnErr As Threading.ThreadExceptionEventHandler = Sub(s, e) Errs.Add(e.Exception)
    ''' <summary>
    ''' This is a field initializer, so it runs before the constructor body. 窓1 therefore already
    ''' exists when New clicks its SBTN2.
    ''' </summary>
    Private ReadOnly W1 As 窓1 = StartImageStock()
    ''' <summary>
    ''' Assigned once, in New, after 窓1's SBTN2 handler has run and the messages have been pumped.
    ''' </summary>
    Private ReadOnly W As 窓2

    ''' <summary>
    ''' The order matters here. The ThreadException handler is attached first, so any exception
    ''' thrown while 窓2 opens lands in Errs. Only after the click and the pump is the 窓2 default
    ''' instance read.
    ''' </summary>
    Public Sub New()
        AddHandler Application.ThreadException, OnErr
        CallMember(W1, "SBTN2_Click", W1.SBTN2, EventArgs.Empty)
        Pump(200)
        ' The tests use this My.Forms default instance as the window that the click opened.
        ' WOPENF(2) is expected to be 1 afterwards.
        W = ImageStock7Exp.My.MyProject.Forms.窓2
    End Sub

    ''' <summary>
    ''' Boxes is disposed first and then the ThreadException handler is detached. Nothing from this
    ''' test stays hooked into Application after it finishes.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Dispose()
        RemoveHandler Application.ThreadException, OnErr
    End Sub

    ''' <summary>
    ''' The three images differ in both width and height, and later tests rely on these numbers. a
    ''' is 400×300, b is 200×500 (portrait) and c is 640×200. By width the order is b, a, c. By
    ''' height it is c, a, b.
    ''' </summary>
    Private Function ImageFolder() As String
        Dim d = TempDir()
        MakeImage(IO.Path.Combine(d, "a.jpg"), 400, 300, Color.Red)
        MakeImage(IO.Path.Combine(d, "b.jpg"), 200, 500, Color.Blue)
        MakeImage(IO.Path.Combine(d, "c.bmp"), 640, 200, Color.Green)
        Return d
    End Function

    ''' <summary>
    ''' The path is set while TC is on index 0, and the thumbnails are expected after switching to
    ''' index 1. The pumps between the steps let each change's handlers run before the next step
    ''' begins.
    ''' </summary>
    Private Sub ShowImages(ByVal d As String)
        W.TC.SelectedIndex = 0
        W.DirListBox1.Path = d
        Pump(100)
        W.TC.SelectedIndex = 1
        Pump(300)
    End Sub

    ''' <summary>As WhenShown, once ready(f) holds (a dialog whose Load waits on its own timers).</summary>
    Private Sub WhenReady(Of T As Form)(ByVal ready As Func(Of T, Boolean), ByVal answer As Action(Of T))
        ' A Windows Forms Timer ticks on the UI thread, so it also ticks inside the modal loop of
        ' a dialog shown later by the caller. It is started before that call, and it polls every
        ' 50 ms until a matching form appears.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' Only visible forms of type T that meet ready count. When several
                                ' match, FirstOrDefault takes the first in OpenForms order.
                                Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso ready(x))
                                If f IsNot Nothing Then
                                    ' The timer is stopped and disposed before answer runs. That
                                    ' way answer, which may click buttons and close the dialog, is
                                    ' called once only, even if answer itself pumps messages.
                                    tm.Stop()
                                    tm.Dispose()
                                    answer(f)
                                End If
                            End Sub
        tm.Start()
    End Sub

    Private Sub Click(ByVal n As Integer)
        ' Slot n shows row n−1 while the pane is not scrolled. So Click(1) picks row 0 and
        ' Click(4) picks row 3. The event is a single left click at 0,0.
        CallMember(W, "PICA_Click", W.PICA(n), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Private Function Col(ByVal c As String) As String
        ' Joins column c of BUFF in row order. An empty cell becomes "" through CStr. For example,
        ' after Click(2) on a fresh folder, Col("C08") gives "0,1,0".
        Return String.Join(",", W.BUFF.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(c).Value)))
    End Function

    ''' <summary>A folder with a.jpg, b.jpg, c.bmp and a subfolder S with a.jpg and z.jpg, both ISB-saved
    ''' (MultiDIR takes only such folders); 窓2 shows the top folder.</summary>
    Private Function TwoFolders() As String
        ' The three top-level images come from ImageFolder. S then gets its own a.jpg, which
        ' shares a name with the top one and is used by the tray test, and a z.jpg.
        Dim d = ImageFolder()
        Dim sd = IO.Path.Combine(d, "S")
        IO.Directory.CreateDirectory(sd)
        MakeImage(IO.Path.Combine(sd, "a.jpg"), 30, 30, Color.Blue)
        MakeImage(IO.Path.Combine(sd, "z.jpg"), 30, 30, Color.Yellow)
        ' S is saved first and the top folder last. The loop therefore leaves 窓2 showing the top
        ' folder, which the MultiDIR title check in MultiDir expects.
        For Each f In {sd, d}
            ShowImages(f)
            CallMember(W, "Dir構成isb保存ToolStripMenuItem_Click", W, EventArgs.Empty)
        Next
        Return d
    End Function

    ''' <summary>フォルダマルチ選択: in MultiDIR the user opens the top folder, selects S, picks
    ''' フォルダ選択 and then runs more on the form before the dialog closes.</summary>
    Private Sub MultiDir(ByVal more As Action(Of MultiDIR))
        ' The dialog is shown again on each call: ready once Load has named this pane's folder.
        Dim top = "[ " & IO.Path.GetFileName(W.FileListBox1.Path) & "."
        ' Both conditions must hold. The title must name the folder this pane shows, and WSYSF
        ' must be 1.
        WhenReady(Of MultiDIR)(Function(f) f.Text.Contains(top) AndAlso f.WSYSF = 1,
                               Sub(f)
                                   ' SNODE is expanded first so that its child nodes exist. First
                                   ' then takes the child whose text starts with "S.", and it
                                   ' throws if there is none.
                                   f.SNODE.Expand()
                                   f.TreeDIR.SelectedNode = f.SNODE.Nodes.Cast(Of TreeNode).First(Function(n) n.Text.StartsWith("S."))
                                   CallMember(f, "フォルダ選択ToolStripMenuItem_Click", f, EventArgs.Empty)
                                   ' more runs while the dialog is still open, so it can still
                                   ' read the dialog's fields or click one of its two buttons.
                                   more(f)
                               End Sub)
        ' The menu handler shows MultiDIR, and the timer set up above answers it. When the handler
        ' returns, TC goes to index 0 and back to 1, just as ShowImages does, so the pane lists
        ' the result.
        CallMember(W, "フォルダマルチ選択ToolStripMenuItem_Click", W, EventArgs.Empty)
        W.TC.SelectedIndex = 0
        Pump(100)
        W.TC.SelectedIndex = 1
        Pump(300)
    End Sub

    <Fact>
    Public Sub MultiDirShowsTheChosenSubfolderWithTheTop()
        ' The counts are 5 with S selected (the top folder's 3 plus S's 2) and 3 after deselecting
        ' S. S is then selected again, and Button1 accepts.
        TwoFolders()
        Dim counts As New List(Of Integer)
        MultiDir(Sub(f)
                     counts.Add(f.WDIRICOUNT)
                     ' Deselecting S takes its two images off the count again.
                     CallMember(f, "フォルダ選択解除ToolStripMenuItem_Click", f, EventArgs.Empty)
                     counts.Add(f.WDIRICOUNT)
                     CallMember(f, "フォルダ選択ToolStripMenuItem_Click", f, EventArgs.Empty)
                     f.Button1.PerformClick()
                 End Sub)
        Assert.Equal({5, 3}, counts)
        Assert.Equal(1, W.MDIRF)
        ' Rows come in folder order: the top folder's three, then S's two. The second a.jpg is
        ' S's. C17 marks them 0 for the top folder and 1 for S.
        Assert.Equal("a.jpg,b.jpg,c.bmp,a.jpg,z.jpg", Col("C03"))
        Assert.Equal("0,0,0,1,1", Col("C17"))
        Assert.True(W.PICB(5).Visible)
        Assert.Contains("IMG[5件]", W.STDSP1.Text)
        Assert.Empty(Said)
        Assert.Empty(Errs)
    End Sub

    <Fact>
    Public Sub MultiFolderDragListTakesEachImagesOwnFolder()
        TwoFolders()
        ' Button1 accepts the selection, so the pane holds five rows from two folders.
        MultiDir(Sub(f) f.Button1.PerformClick())
        ' S's a.jpg (row 3), then the top folder's c.bmp.
        Click(4)
        Click(3)
        CallMember(W, "FILEL_SET")
        ' Each entry in filesL must join its own folder with its name. Ordering by length puts the
        ' top folder's path first: for example, d\c.bmp is two characters shorter than d\S\a.jpg.
        ' ListBox4 item 0 is taken as the top folder and item 1 as S.
        Assert.Equal({CStr(W.ListBox4.Items(0)) & "\c.bmp", CStr(W.ListBox4.Items(1)) & "\a.jpg"}, filesL.OrderBy(Function(x) x.Length))
        ' Both file checks are evaluated, because And does not short-circuit.
        Assert.True(IO.File.Exists(filesL(0)) And IO.File.Exists(filesL(1)))
    End Sub

    <Fact>
    Public Sub MultiFolderViewerTakesEachImagesOwnFolder()
        TwoFolders()
        MultiDir(Sub(f) f.Button1.PerformClick())
        Click(4)
        Click(3)
        ' Menu appends "ToolStripMenuItem_Click" to the name and calls that handler on 窓2.
        Menu("選択画像表示")
        ' In the order picked, as text the viewer reads.
        Assert.Equal(CStr(W.ListBox4.Items(1)) & "\a.jpg" & vbLf & CStr(W.ListBox4.Items(0)) & "\c.bmp", Clipboard.GetText())
        ' The IMGDSP3.exe process that the menu started is killed, so it does not stay open after
        ' the test.
        Started("IMGDSP3.exe").Kill()
    End Sub

    <Fact>
    Public Sub MultiDirCancelLeavesPaneSingle()
        TwoFolders()
        ' Button2 cancels. MDIRF stays 0 and the pane keeps only the top folder's three rows.
        MultiDir(Sub(f) f.Button2.PerformClick())
        Assert.Equal(0, W.MDIRF)
        Assert.Equal("a.jpg,b.jpg,c.bmp", Col("C03"))
    End Sub

    <Fact>
    Public Sub MultiDirExpandingTheDriveListsItsRoot()
        Dim d = TwoFolders()
        Dim root As String = ""
        ' The dialog is opened only once in this test, so readiness needs no title check.
        WhenReady(Of MultiDIR)(Function(f) f.WSYSF = 1,
                               Sub(f)
                                   ' Collapsing and then expanding the first node makes the dialog
                                   ' list that node again. FileListBox1 must then show the drive
                                   ' root of d. For a temp folder on drive C, that would be "C:\".
                                   f.TreeDIR.Nodes(0).Collapse()
                                   f.TreeDIR.Nodes(0).Expand()
                                   root = f.FileListBox1.Path
                                   ' Button2 closes the dialog without changing the pane, so only
                                   ' the expansion is tested.
                                   f.Button2.PerformClick()
                               End Sub)
        CallMember(W, "フォルダマルチ選択ToolStripMenuItem_Click", W, EventArgs.Empty)
        Assert.Equal(IO.Path.GetPathRoot(d), root)
        Assert.Empty(Errs)
    End Sub

    <Fact>
    Public Sub TrayMarksOnlyTheImageOfTheSameFolder()
        TwoFolders()
        MultiDir(Sub(f) f.Button1.PerformClick())
        ' This is the same SBTN5 click that OpenTray makes. The tray is read from its default
        ' instance.
        CallMember(W, "SBTN5_Click", W.SBTN5, EventArgs.Empty)
        Pump(200)
        Dim tray = ImageStock7Exp.My.MyProject.Forms.仮置きトレイ
        Try
            ' Both a.jpg: the top folder's (row 0) and S's (row 3).
            Click(1)
            ' Both rows named a.jpg are selected, one from each folder. The tray must then hold
            ' two rows, even though the names are equal.
            Click(4)
            CallMember(W, "選択画像仮置き追加ToolStripMenuItem_Click", W, EventArgs.Empty)
            Assert.Equal(2, tray.DGV2.Rows.Count)
            ' The top folder's a.jpg is selected again in the pane. In tray column 3, only the
            ' first row is marked, "1,0", not S's a.jpg with the same name.
            Click(1)
            Assert.Equal("1,0", String.Join(",", tray.DGV2.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value))))
        Finally
            ' The tray is closed in Finally, so it does not stay open into the next test when an
            ' assert fails. WOPENF(6) must then drop back to 0.
            tray.Close()
            Pump(100)
        End Try
        Assert.Equal(0, WOPENF(6))
    End Sub

    ''' <summary>
    ''' The dialog is answered by clicking column 1 of the given row and then Button1. Every test
    ''' that changes the format ends with FormatPick(1), so later tests start from the same format.
    ''' </summary>
    Private Sub FormatPick(ByVal row As Integer)
        WhenShown(Of Format入替)(Sub(f)
                                   CallMember(f, "DGV_CellClick", f.DGV, New DataGridViewCellEventArgs(1, row))
                                   f.Button1.PerformClick()
                               End Sub)
        CallMember(W, "Format切替ToolStripMenuItem_Click", W, EventArgs.Empty)
        Pump(100)
    End Sub

    <Fact>
    Public Sub FormatSwitchListsPreviewsAndAppliesLayout()
        ShowImages(ImageFolder())
        ' These values are captured inside the callback and asserted only after the handler
        ' returns. A failure then fails the test itself, instead of being thrown inside a timer
        ' tick.
        Dim rows = 0, names = "", preview = False, whole = False
        WhenShown(Of Format入替)(Sub(f)
                                   rows = f.DGV.RowCount
                                   ' 決定 and キャンセル show whole in the form scaled for this font.
                                   whole = f.ClientRectangle.Contains(f.Button1.Bounds) And f.ClientRectangle.Contains(f.Button2.Bounds)
                                   names = f.DGV(1, 0).Value & "," & f.DGV(1, 2).Value
                                   ' Clicking the row named □96 (row 2) must show PNL and PIC1 as
                                   ' a preview before Button1 applies it.
                                   CallMember(f, "DGV_CellClick", f.DGV, New DataGridViewCellEventArgs(1, 2))
                                   preview = f.PNL.Visible And f.PIC1.Visible
                                   f.Button1.PerformClick()
                               End Sub)
        CallMember(W, "Format切替ToolStripMenuItem_Click", W, EventArgs.Empty)
        Try
            ' The grid lists 201 formats. Row 0 is 現行ISB and row 2 is □96.
            Assert.Equal(201, rows)
            Assert.Equal("現行ISB,□96", names)
            Assert.True(preview)
            Assert.True(whole)
            ' After row 2 is applied, WISENO(2) holds 2, the index of the row that was picked.
            Assert.Equal(2, WISENO(2))
            ' □96: picture slot 96 wide, base 108 by 128.
            Assert.Equal(96, WDBPDT(2, 1, 5))
            Assert.True(W.PIC(1).Visible)
        Finally
            FormatPick(1)
        End Try
    End Sub

    <Fact>
    Public Sub FormatSwitchToCurrentKeepsTheLayout()
        ShowImages(ImageFolder())
        ' A different format (row 3) is applied first. Picking row 0, 現行ISB, must then leave the
        ' panel width and the value 128 as they were.
        FormatPick(3)
        Try
            Dim before = W.PICB(1).Width
            FormatPick(0)
            Assert.Equal(before, W.PICB(1).Width)
            Assert.Equal(128, WDBPDT(2, 1, 5))
            Assert.Empty(Errs)
        Finally
            FormatPick(1)
        End Try
    End Sub

    <Fact>
    Public Sub InfoWindowShowsTheClickedImageZoomsAndCloses()
        ShowImages(ImageFolder())
        ' SBTN3 opens 情報表示. WOPENF(3) is 1 while it is open and 0 after it closes.
        CallMember(W, "SBTN3_Click", W.SBTN3, EventArgs.Empty)
        Pump(200)
        Dim f = ImageStock7Exp.My.MyProject.Forms.情報表示
        Try
            Assert.Equal(1, WOPENF(3))
            Click(2)
            Assert.Equal("b.jpg", f.TX2.Text)
            ' The size text pads each number, as in " 200× 500" for b.jpg.
            Assert.Equal(" 200× 500", f.TX3.Text)
            Assert.Equal(New IO.FileInfo(IO.Path.Combine(W.FileListBox1.Path, "b.jpg")).Length & " B", f.TX4.Text)
            ' The whole portrait picture, drawn in its proportions: 2 wide to 5 high.
            Dim p3 = CInt(FieldOf(f, "P3")), p4 = CInt(FieldOf(f, "P4"))
            ' b.jpg is 200 by 500, so P3 must be P4 × 2 \ 5 within 1. For example, if P4 is 400,
            ' P3 must be 160 ± 1.
            Assert.Equal(p4 * 2 \ 5, p3, 1.0)
            Assert.Equal(500, CInt(FieldOf(f, "PP4")))
            ' One wheel step down (delta −120) must set ZOOM to 104. PP4 must then be less than
            ' the 500 it was before.
            CallMember(f, "PIC1_MouseWheel", f.PIC1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
            Assert.Equal(104, CInt(FieldOf(f, "ZOOM")))
            Assert.True(CInt(FieldOf(f, "PP4")) < 500)
            ' Drag to pan: press, move (arms), move 20 px left, release; the mouse is placed by the
            ' form's own position.
            Dim e0 = New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
            ' Cursor.Position is what moves here; every MouseEventArgs stays at 0,0. Between the
            ' two moves the cursor goes 20 px left, and OFX must then be positive.
            Cursor.Position = New Point(f.Left + 150, f.Top + 200)
            CallMember(f, "PIC1_MouseDown", f.PIC1, e0)
            CallMember(f, "PIC1_MouseMove", f.PIC1, e0)
            Cursor.Position = New Point(f.Left + 130, f.Top + 200)
            CallMember(f, "PIC1_MouseMove", f.PIC1, e0)
            CallMember(f, "PIC1_MouseUp", f.PIC1, e0)
            Assert.True(CInt(FieldOf(f, "OFX")) > 0)
            ' A wide window lays the picture beside the data.
            f.Size = New Size(700, 300)
            Assert.Equal(Orientation.Vertical, f.SC.Orientation)
            Assert.Equal(100, CInt(FieldOf(f, "ZOOM")))
        Finally
            ' The window is closed in Finally, so WOPENF(3) can be checked after the Try block
            ' even when an assert inside fails.
            f.Close()
            Pump(100)
        End Try
        Assert.Equal(0, WOPENF(3))
        Assert.Empty(Said)
    End Sub

    Private Function OpenTray() As 仮置きトレイ
        ' The tray opens from 窓2's SBTN5 and is read from its default instance after a pump.
        CallMember(W, "SBTN5_Click", W.SBTN5, EventArgs.Empty)
        Pump(200)
        Return ImageStock7Exp.My.MyProject.Forms.仮置きトレイ
    End Function

    <Fact>
    Public Sub TrayCollectsFromBothPanesAndRemovesRowsByPane()
        Dim d = ImageFolder()
        ' 窓1 is loaded with the same folder in the same way that ShowImages loads 窓2, so both
        ' panes show a, b and c.
        W1.TC.SelectedIndex = 0
        W1.DirListBox1.Path = d
        Pump(100)
        W1.TC.SelectedIndex = 1
        Pump(300)
        ShowImages(d)
        Dim tray = OpenTray()
        Try
            ' Row 0 of 窓1 goes to the tray, and then rows 1 and 2 of 窓2 (b and c). DGV1 takes 窓1's
            ' one row, and DGV2 takes 窓2's two rows in the order they were shown.
            CallMember(W1, "PICA_Click", W1.PICA(1), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            CallMember(W1, "選択画像仮置き追加ToolStripMenuItem_Click", W1, EventArgs.Empty)
            Click(2)
            Click(3)
            CallMember(W, "選択画像仮置き追加ToolStripMenuItem_Click", W, EventArgs.Empty)
            Assert.Equal(1, tray.DGV1.Rows.Count)
            Assert.Equal("b.jpg,c.bmp", String.Join(",", tray.DGV2.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value))))
            ' The selection went to the tray.
            Assert.Equal("0,0,0", Col("C08"))
            ' Thumbnails in their shapes: b.jpg stands, c.bmp lies.
            Assert.True(tray.PIC(0, 2).Visible And tray.PIC(0, 2).Width < tray.PIC(0, 2).Height)
            Assert.True(tray.PIC(1, 2).Width > tray.PIC(1, 2).Height)
            ' On the tray, ToolStripMenuItem4 must make the portrait b.jpg 128 high.
            CallMember(tray, "ToolStripMenuItem4_Click", tray, EventArgs.Empty)
            Assert.Equal(128, tray.PIC(0, 2).Height)
            ' 窓1画削除 empties DGV1 only and leaves both 窓2 rows. 全画削除 then empties DGV2 and hides
            ' the picture of its first entry.
            CallMember(tray, "窓1画削除ToolStripMenuItem_Click", tray, EventArgs.Empty)
            Assert.Equal(0, tray.DGV1.Rows.Count)
            Assert.Equal(2, tray.DGV2.Rows.Count)
            CallMember(tray, "全画削除ToolStripMenuItem_Click", tray, EventArgs.Empty)
            Assert.Equal(0, tray.DGV2.Rows.Count)
            Assert.False(tray.PIC(0, 2).Visible)
            ' Rows only: the files stay.
            Assert.Equal(3, IO.Directory.GetFiles(d).Length)
            Assert.Empty(Said)
        Finally
            tray.Close()
            Pump(100)
        End Try
    End Sub

    <Fact>
    Public Sub TrayClickSelectsInPaneAndSelectedRowsGo()
        ShowImages(ImageFolder())
        Dim tray = OpenTray()
        Try
            Click(1)
            Click(2)
            CallMember(W, "選択画像仮置き追加ToolStripMenuItem_Click", W, EventArgs.Empty)
            ' PIC(0,2) is the first tray entry, here a.jpg. Clicking it selects row 0 in the pane
            ' and colours its tray panel pink.
            CallMember(tray, "PIC_Click", tray.PIC(0, 2), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.Equal("1,0,0", Col("C08"))
            Assert.Equal(Color.Pink, tray.PICB(0, 2).BackColor)
            ' 選択画削除 removes only the tray entry that was clicked, leaving b.jpg, and it clears the
            ' pane's selection.
            CallMember(tray, "選択画削除ToolStripMenuItem_Click", tray, EventArgs.Empty)
            Assert.Equal("b.jpg", String.Join(",", tray.DGV2.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value))))
            Assert.Equal("0,0,0", Col("C08"))
            Assert.Empty(Said)
        Finally
            tray.Close()
            Pump(100)
        End Try
    End Sub

    ''' <summary>設定 is behind the edition gate (MAIN's Button1 is off): it is shown and its handlers
    ''' called directly. Its folder choice moves the program's folders, so they are put back.</summary>
    Private Sub WithSettings(ByVal job As Action(Of 設定))
        ' The folder globals and DBCHKF are copied before the job runs and restored in Finally.
        ' This keeps the folder choice from reaching later tests. The form is closed and pumped
        ' before the restore.
        Dim keep = {SYSDIR, PRGDIR, DBDIR, IMGDIR, LISTDIR, STKDIR}
        Dim keepChk = DBCHKF
        Dim f = ImageStock7Exp.My.MyProject.Forms.設定
        Try
            f.Show()
            Pump(100)
            job(f)
        Finally
            f.Close()
            Pump(200)
            SYSDIR = keep(0) : PRGDIR = keep(1) : DBDIR = keep(2) : IMGDIR = keep(3) : LISTDIR = keep(4) : STKDIR = keep(5)
            DBCHKF = keepChk
        End Try
        Assert.Equal(0, PRGMODE)
    End Sub

    ''' <summary>A database folder as 新規DB作成 lays it out: System, Data\Image, Data\List, Data\Stock.</summary>
    Private Function DbFolder() As String
        ' Only the four folders are made, with no files in them.
        Dim t = TempDir()
        For Each s In {"System", "Data/Image", "Data/List", "Data/Stock"}
            IO.Directory.CreateDirectory(IO.Path.Combine(t, s))
        Next
        Return t
    End Function

    <Fact>
    Public Sub SettingsDirChoosesTheDbFolderAndColoursItsCheck()
        Dim t = DbFolder()
        WithSettings(Sub(f)
                         ' The DIR指定 answer is registered before BTN1_Click, because that handler
                         ' opens the dialog and waits on it.
                         WhenShown(Of DIR指定)(Sub(dlg)
                                                 dlg.DirListBox1.Path = t
                                                 dlg.Button1.PerformClick()
                                             End Sub)
                         CallMember(f, "BTN1_Click", f.BTN1, EventArgs.Empty)
                         ' TEXT1 takes the chosen folder, and TEXT5 takes its Data\List subfolder.
                         ' All five folder boxes turn DarkSeaGreen while their folders exist.
                         Assert.Equal(t, f.TEXT1.Text)
                         Assert.Equal(t & "\Data\List", f.TEXT5.Text)
                         For Each tx In {f.TEXT2, f.TEXT3, f.TEXT4, f.TEXT5, f.TEXT6}
                             Assert.Equal(Color.DarkSeaGreen, tx.BackColor)
                         Next
                         ' DB構成CHK実行 sees a folder gone.
                         IO.Directory.Delete(IO.Path.Combine(t, "Data", "List"))
                         ' After Data\List is deleted, the check turns only TEXT5 pink. TEXT4
                         ' stays DarkSeaGreen.
                         CallMember(f, "DB構成CHK実行ToolStripMenuItem_Click", f, EventArgs.Empty)
                         Assert.Equal(Color.Pink, f.TEXT5.BackColor)
                         Assert.Equal(Color.DarkSeaGreen, f.TEXT4.BackColor)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SettingsNewDbAsksANameAndMakesTheFolders()
        Dim t = TempDir()
        Dim names As New List(Of String)
        WithSettings(Sub(f)
                         ' Both dialogs are answered before the handler runs, because one call
                         ' shows DIR指定 and then 名前入力.
                         WhenShown(Of DIR指定)(Sub(dlg)
                                                 dlg.DirListBox1.Path = t
                                                 dlg.Button1.PerformClick()
                                             End Sub)
                         WhenShown(Of 名前入力)(Sub(dlg)
                                                 names.Add(dlg.Text)
                                                 dlg.TextBox1.Text = "DB1"
                                                 dlg.Button1.PerformClick()
                                             End Sub)
                         ' The copy of the program files stops at ImageStock.exe, a file this build does not have.
                         Assert.Throws(Of IO.FileNotFoundException)(Sub() CallMember(f, "新規DB作成ToolStripMenuItem_Click", f, EventArgs.Empty))
                     End Sub)
        ' 名前入力 is shown once, with the title asserted. One message box is shown, naming t\DB1.
        ' Both happen before the exception.
        Assert.Equal({"新規DB名(作成)入力"}, names)
        Assert.Equal({"新規DBフォルダ[" & t & "\DB1]を作成します。"}, Said)
        ' The folder tree is in place even though the handler threw. Data\Stock also gets a
        ' 0000000 subfolder.
        For Each d In {"System", "Data/Image", "Data/List", "Data/Stock/0000000"}
            Assert.True(IO.Directory.Exists(IO.Path.Combine(t, "DB1", d)), d)
        Next
        Assert.True(IO.File.Exists(IO.Path.Combine(t, "DB1", "System", "_ISconfig.isb")))
    End Sub

    ''' <summary>
    ''' keyState uses the DragEventArgs bits: 1 for the left button and 4 for Shift. So 5 means
    ''' Shift held and 1 means no key. Enter is raised first, and then the drop with a Copy effect.
    ''' </summary>
    Private Sub DropFiles(ByVal keyState As Integer, ByVal ParamArray files() As String)
        Dim data As New DataObject(DataFormats.FileDrop, files)
        CallMember(W, "PBASE_DragEnter", W.PBASE, New DragEventArgs(data, keyState, 0, 0, DragDropEffects.All, DragDropEffects.None))
        CallMember(W, "PBASE_DragDrop", W.PBASE, New DragEventArgs(data, keyState, 0, 0, DragDropEffects.All, DragDropEffects.Copy))
        Pump(100)
    End Sub

    Private Function Row(ByVal name As String) As DataGridViewRow
        ' Returns the first row whose C03 equals name, and throws if there is none.
        Return W.BUFF.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("C03").Value = name)
    End Function

    <Fact>
    Public Sub DeleteSelectedImageRemovesFileAndRow()
        Dim d = ImageFolder()
        ShowImages(d)
        Click(1)
        ' The confirmation shows the count ("[1 件]"), and its first button is the one pressed.
        ' After that, both the file and its row must be gone, and slot 1 shows b.jpg.
        CallMember(W, "選択画像削除ToolStripMenuItem_Click", W, EventArgs.Empty)
        Assert.Equal({"[1 件]画像を削除します。"}, Said)
        Assert.False(IO.File.Exists(IO.Path.Combine(d, "a.jpg")))
        Assert.Equal("b.jpg,c.bmp", Col("C03"))
        Assert.Equal("b.jpg", W.TXNA(1).Text)
    End Sub

    <Fact>
    Public Sub DropFromOutsideCopiesWithShiftMovesWithoutAndTakesOnlyImages()
        Dim d = ImageFolder()
        ShowImages(d)
        Dim o = TempDir()
        Dim x = MakeImage(IO.Path.Combine(o, "x.jpg"), 30, 30, Color.Red)
        Dim y = MakeImage(IO.Path.Combine(o, "y.jpg"), 30, 30, Color.Blue)
        Dim t = IO.Path.Combine(o, "n.txt")
        IO.File.WriteAllText(t, "n")
        ' With Shift held, x.jpg is copied (the original stays) and n.txt is skipped. Without
        ' Shift, y.jpg is moved. The rows grow from 3 to 5.
        DropFiles(5, x, t)
        DropFiles(1, y)
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "x.jpg")) And IO.File.Exists(x))
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "y.jpg")) And Not IO.File.Exists(y))
        Assert.False(IO.File.Exists(IO.Path.Combine(d, "n.txt")))
        Assert.Equal(5, W.BUFF.Rows.Count)
        ' Only a text file: nothing happens.
        DropFiles(1, t)
        Assert.Equal(5, W.BUFF.Rows.Count)
        Assert.True(IO.File.Exists(t))
        Assert.Empty(Said)
        ' A copy that fails (the file is gone by then) is said and adds no row.
        DropFiles(5, MakeImage(IO.Path.Combine(o, "w.jpg"), 30, 30, Color.Red), IO.Path.Combine(o, "gone.jpg"))
        Assert.Equal(6, W.BUFF.Rows.Count)
        Assert.Contains("[PDTtoBKBUF]ファイルCOPYERR", Said)
        Assert.Empty(Errs)
    End Sub

    <Fact>
    Public Sub ShiftDragWithinPane2DuplicatesTheImage()
        Dim d = ImageFolder()
        ShowImages(d)
        Click(2)
        ' The drag started on b's picture in this pane (PIC_MouseMove sets these).
        MDRAG = 1
        DRGNO = 2
        DropFiles(5, IO.Path.Combine(d, "b.jpg"))
        ' A Shift drop of b.jpg onto its own pane adds a fourth row. Its name starts with b but is
        ' not b.jpg, and both its file and its C12 file exist.
        Assert.Equal(4, W.BUFF.Rows.Count)
        Dim n = W.BUFF.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("C03").Value)).First(Function(x) x.StartsWith("b") AndAlso x <> "b.jpg")
        Assert.True(IO.File.Exists(IO.Path.Combine(d, n)))
        Assert.True(IO.File.Exists(Row(n).Cells("C12").Value))
        Assert.Empty(Said)
    End Sub

    <Fact>
    Public Sub DragFromPane1CopiesIntoPane2()
        Dim d = ImageFolder()
        ShowImages(d)
        Dim o = TempDir()
        MakeImage(IO.Path.Combine(o, "x.jpg"), 30, 30, Color.Red)
        W1.TC.SelectedIndex = 0
        W1.DirListBox1.Path = o
        Pump(100)
        W1.TC.SelectedIndex = 1
        Pump(300)
        ' BUFF_INPFSET(0) is called on 窓1 before the drag globals are set.
        W1.BUFF_INPFSET(0)
        ' The drag started on x's picture in 窓1.
        MDRAG = 1
        DRGNO = 1
        DropFiles(5, IO.Path.Combine(o, "x.jpg"))
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "x.jpg")))
        Assert.True(IO.File.Exists(IO.Path.Combine(o, "x.jpg")))
        Assert.True(IO.File.Exists(Row("x.jpg").Cells("C12").Value))
        Assert.Empty(Said)
        Assert.Empty(Errs)
    End Sub

    <Fact>
    Public Sub ImageEditWithNothingSelectedDoesNothing()
        ShowImages(ImageFolder())
        CallMember(W, "画像編集ToolStripMenuItem_Click", W, EventArgs.Empty)
        ' With nothing selected, no visible IMAGEEDIT window may open.
        Assert.False(Application.OpenForms.OfType(Of IMAGEEDIT).Any(Function(f) f.Visible))
    End Sub

    ''' <summary>Opens folder d in the Folders tab and highlights its subfolder sub.</summary>
    Private Sub OpenFolder(ByVal d As String, Optional ByVal [sub] As String = "")
        ' The pane stays on TC index 0. When sub is not in Items, IndexOf gives −1, which clears
        ' the list's selection.
        W.TC.SelectedIndex = 0
        W.DirListBox1.Path = d
        Pump(100)
        If [sub] <> "" Then
            W.DirListBox1.SelectedIndex = W.DirListBox1.Items.IndexOf([sub])
            Pump(100)
        End If
    End Sub

    <Fact>
    Public Sub FolderCopyPastesIntoHighlightedThenRefusesSameName()
        Dim d = TempDir()
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "A"))
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "B"))
        MakeImage(IO.Path.Combine(d, "A", "a.jpg"), 20, 20, Color.Red)
        OpenFolder(d, "A")
        ' The title names only the last part of the folder path, in brackets.
        Assert.Equal("窓2 [" & IO.Path.GetFileName(d) & "]", W.Text)
        CallMember(W, "フォルダコピーToolStripMenuItem_Click", W, EventArgs.Empty)
        OpenFolder(d, "B")
        ' With B highlighted, the copied A is pasted into B as B\A, files included. A second paste
        ' into B finds B\A already there and shows the refusal.
        CallMember(W, "フォルダー貼付ToolStripMenuItem_Click", W, EventArgs.Empty)
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "B", "A", "a.jpg")))
        Assert.Empty(Said)
        OpenFolder(d, "B")
        CallMember(W, "フォルダー貼付ToolStripMenuItem_Click", W, EventArgs.Empty)
        Assert.Equal({"移動先に同名のフォルダが存在します。"}, Said)
    End Sub

    <Fact>
    Public Sub FilesOnTheClipboardPasteIntoTheHighlightedFolder()
        Dim d = TempDir()
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "A"))
        MakeImage(IO.Path.Combine(d, "x.jpg"), 20, 20, Color.Red)
        OpenFolder(d)
        ' x.jpg must be selected in FileListBox1 before the copy, because the copy takes the
        ' selection.
        W.FileListBox1.SetSelected(W.FileListBox1.Items.IndexOf("x.jpg"), True)
        CallMember(W, "ファイルコピーToolStripMenuItem_Click", W, EventArgs.Empty)
        OpenFolder(d, "A")
        CallMember(W, "ファイル貼付ToolStripMenuItem1_Click_1", W, EventArgs.Empty)
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "A", "x.jpg")))
        Assert.Empty(Said)
    End Sub

    Private Sub Menu(ByVal item As String)
        CallMember(W, item & "ToolStripMenuItem_Click", W, EventArgs.Empty)
        Pump(100)
    End Sub

    ''' <summary>Clicks thumbnail n (press and release on its picture), with Shift when shift.</summary>
    Private Sub ClickImage(ByVal n As Integer, Optional ByVal shift As Boolean = False)
        ' MouseDown and MouseUp are sent in that order. DRGKEY is set between them, so only
        ' MouseUp sees Shift.
        Dim e = New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        CallMember(W, "PIC_MouseDown", W.PIC(n), e)
        ' As Control.ModifierKeys gives with Shift held.
        If shift Then DRGKEY = 2
        CallMember(W, "PIC_MouseUp", W.PIC(n), e)
    End Sub

    Private Function Rows() As String
        ' Each row is written as "name:C08", joined with spaces. C08 holds the selection order,
        ' for example "a.jpg:1 b.jpg:2 c.bmp:3".
        Return String.Join(" ", W.BUFF.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("C03").Value & ":" & r.Cells("C08").Value))
    End Function

    <Fact>
    Public Sub ShiftClickSelectsTheRangeAndAllOrNone()
        ShowImages(ImageFolder())
        ClickImage(1)
        ClickImage(3, shift:=True)
        ' A Shift-click on slot 3 after slot 1 selects rows 1 to 3, numbered in row order.
        Assert.Equal("a.jpg:1 b.jpg:2 c.bmp:3", Rows())
        Menu("選択解除")
        Assert.Equal("a.jpg:0 b.jpg:0 c.bmp:0", Rows())
        Menu("全選択")
        ' 全選択 must select all three rows. 選択解除 follows so that the selection is cleared again.
        Assert.Equal(3, W.INSEL)
        Menu("選択解除")
        Assert.Empty(Errs)
    End Sub

    <Fact>
    Public Sub SortByNameThenByWidth()
        Dim d = ImageFolder()
        ' The write times give an order, b, c, a, that differs from both the name order and the
        ' width order.
        IO.File.SetLastWriteTime(IO.Path.Combine(d, "a.jpg"), New Date(2025, 1, 5, 9, 0, 0))
        IO.File.SetLastWriteTime(IO.Path.Combine(d, "b.jpg"), New Date(2024, 12, 1, 9, 30, 0))
        IO.File.SetLastWriteTime(IO.Path.Combine(d, "c.bmp"), New Date(2024, 12, 1, 10, 0, 0))
        ShowImages(d)
        ' In SORTBOX, index 3 sorts by name (a, b, c) and index 6 by width: b at 200, a at 400, c
        ' at 640. Index 0 at the end puts the sort back.
        W.SORTBOX.SelectedIndex = 3
        Pump(100)
        Assert.Equal("a.jpg:0 b.jpg:0 c.bmp:0", Rows())
        W.SORTBOX.SelectedIndex = 6
        Pump(100)
        Assert.Equal("b.jpg:0 a.jpg:0 c.bmp:0", Rows())
        Assert.Equal("b.jpg", W.TXNA(1).Text)
        ' 更新順: by time, across years and hours.
        W.SORTBOX.SelectedIndex = 4
        Pump(100)
        Assert.Equal("b.jpg:0 c.bmp:0 a.jpg:0", Rows())
        W.SORTBOX.SelectedIndex = 0
        Pump(100)
    End Sub

    <Fact>
    Public Sub LayoutsChangeThumbnailSize()
        ShowImages(ImageFolder())
        Dim w64 = W.PICB(1).Width
        ' ToolStripMenuItem4 widens each panel by 64. The second panel's Left equals the first
        ' panel's width, so the panels sit side by side from 0. ToolStripMenuItem2 restores the
        ' first width.
        CallMember(W, "ToolStripMenuItem4_Click", W, EventArgs.Empty)
        Assert.Equal(w64 + 64, W.PICB(1).Width)
        Assert.Equal(W.PICB(1).Width, W.PICB(2).Left)
        CallMember(W, "ToolStripMenuItem2_Click", W, EventArgs.Empty)
        Assert.Equal(w64, W.PICB(1).Width)
    End Sub

    <Fact>
    Public Sub LayoutSaveWritesIsbThatLoadReadsBack()
        Dim d = ImageFolder()
        ShowImages(d)
        W.SORTBOX.SelectedIndex = 6
        Pump(100)
        ' Saving writes _ISconfig.isb into the folder. Loading it back keeps the three rows and
        ' sets ISBF to 1.
        Menu("Dir構成isb保存")
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "_ISconfig.isb")))
        Menu("Dir構成isb読込")
        Assert.Equal(3, W.BUFF.Rows.Count)
        Assert.Equal(1, W.ISBF)
        W.SORTBOX.SelectedIndex = 0
        Pump(100)
        Assert.Empty(Errs)
    End Sub

    <Fact>
    Public Sub RotateAndFlipRewriteTheImageInAPlainFolder()
        Dim d = ImageFolder()
        ShowImages(d)
        ClickImage(1)
        ' Turning a.jpg right swaps 400×300 to 300×400 in the file. C06 is updated to 300, the
        ' rotated width, and C12's file still exists.
        Menu("右90回転")
        Using b As New Bitmap(IO.Path.Combine(d, "a.jpg"))
            Assert.Equal(New Size(300, 400), b.Size)
        End Using
        Assert.Equal(300, CInt(Row("a.jpg").Cells("C06").Value))
        Assert.True(IO.File.Exists(Row("a.jpg").Cells("C12").Value))
        Assert.Empty(Said)
        Assert.Empty(Errs)
    End Sub

    <Fact>
    Public Sub RenameImageInAPlainFolder()
        Dim d = ImageFolder()
        ShowImages(d)
        ClickImage(2)
        WhenShown(Of 名前入力)(Sub(f)
                                f.TextBox1.Text = "q.jpg"
                                f.Button1.PerformClick()
                            End Sub)
        ' The row keeps its place: q.jpg stays between a.jpg and c.bmp.
        Menu("名前変更")
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "q.jpg")))
        Assert.Equal("a.jpg:0 q.jpg:0 c.bmp:0", Rows())
        Assert.True(IO.File.Exists(Row("q.jpg").Cells("C12").Value))
    End Sub

    <Fact>
    Public Sub BackReturnsToTheFolderShownBefore()
        Dim d = ImageFolder()
        Dim a = IO.Path.Combine(d, "A")
        IO.Directory.CreateDirectory(a)
        MakeImage(IO.Path.Combine(a, "x.jpg"), 20, 20, Color.Red)
        ShowImages(d)
        ShowImages(a)
        ' After d and then its subfolder A are shown, 戻り must return to d and list d's three
        ' images again.
        Menu("戻り")
        Pump(300)
        Assert.Equal(d, W.DirListBox1.Path)
        Assert.Equal("a.jpg:0 b.jpg:0 c.bmp:0", Rows())
    End Sub

    <Fact>
    Public Sub ReselectRenumbersTheSelectionInRowOrder()
        ShowImages(ImageFolder())
        ClickImage(3)
        ClickImage(1)
        ' c is clicked first (1) and a second (2). 再選択 renumbers in row order, giving a 1 and c 2.
        Menu("再選択")
        Assert.Equal("a.jpg:1 b.jpg:0 c.bmp:2", Rows())
    End Sub

    <Fact>
    Public Sub ForcedPatternRebuildRemakesTheCatalogs()
        Dim d = ImageFolder()
        ShowImages(d)
        Menu("Dir構成isb保存")
        ' The catalog for a.jpg is removed after the save. 強制PAT作成読込 must make it again and keep
        ' all three rows.
        IO.File.Delete(IO.Path.Combine(d, "ISVCatalog", "a.ctg"))
        Menu("強制PAT作成読込")
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "ISVCatalog", "a.ctg")))
        Assert.Equal(3, W.BUFF.Rows.Count)
    End Sub

    <Fact>
    Public Sub ScrollButtonsPageThroughTheThumbnails()
        Dim d = TempDir()
        ' 150 small images (001 to 150) give more rows than one page. VSBSW2 pages forward, VSBSW1
        ' back to 001, and a wheel step down (−120) moves forward again.
        For i = 1 To 150
            MakeImage(IO.Path.Combine(d, Format(i, "000") & ".jpg"), 8, 8, Color.Red)
        Next
        ShowImages(d)
        Assert.Equal("001.jpg", W.TXNA(1).Text)
        CallMember(W, "VSBSW2_Click", W.VSBSW2, EventArgs.Empty)
        Pump(100)
        Assert.NotEqual("001.jpg", W.TXNA(1).Text)
        CallMember(W, "VSBSW1_Click", W.VSBSW1, EventArgs.Empty)
        Pump(100)
        Assert.Equal("001.jpg", W.TXNA(1).Text)
        CallMember(W, "PBASE_MouseWheel", W.PBASE, New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
        Pump(100)
        Assert.NotEqual("001.jpg", W.TXNA(1).Text)
    End Sub

    <Fact>
    Public Sub BlocksChangedAreSavedOnLeavingTheFolder()
        Dim d = ImageFolder()
        ShowImages(d)
        Menu("Dir構成isb保存")
        ClickImage(1)
        ClickImage(3)
        ' a and c go into one block while b stays outside it. The folder was saved first, so the
        ' block survives a visit to S and the return.
        Menu("BLK登録")
        Dim s = IO.Path.Combine(d, "S")
        IO.Directory.CreateDirectory(s)
        ShowImages(s)
        ShowImages(d)
        Assert.Equal(Row("a.jpg").Cells("C02").Value, Row("c.bmp").Cells("C02").Value)
        Assert.NotEqual(Row("a.jpg").Cells("C02").Value, Row("b.jpg").Cells("C02").Value)
    End Sub

    <Fact>
    Public Sub LinkedPane1FollowsPane2sFolder()
        Dim d = TempDir()
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "A"))
        OpenFolder(d)
        ' 連動SW is a toggle and is LightGreen while on. The second click in Finally turns it off,
        ' so later tests don't have 窓1 following 窓2.
        CallMember(W, "連動SW_Click", W.連動SW, EventArgs.Empty)
        Try
            Assert.Equal(Color.LightGreen, W.連動SW.BackColor)
            W.DirListBox1.Path = IO.Path.Combine(d, "A")
            Pump(200)
            Assert.Equal(IO.Path.Combine(d, "A"), W1.DirListBox1.Path)
        Finally
            CallMember(W, "連動SW_Click", W.連動SW, EventArgs.Empty)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingPane2HandsTheButtonsToPane1()
        ' After 窓2 closes, WOPENF(2) is 0, 窓1's SBTNS show and ISMAINF is 1. Clicking 窓1's SBTN2
        ' must then open it again.
        W.Close()
        Pump(200)
        Assert.Equal(0, WOPENF(2))
        Assert.True(W1.SBTNS.Visible)
        Assert.Equal(1, ISMAINF)
        CallMember(W1, "SBTN2_Click", W1.SBTN2, EventArgs.Empty)
        Pump(200)
        Assert.Equal(1, WOPENF(2))
    End Sub

    <Fact>
    Public Sub FilesTabRowClickSelectsTheImage()
        ShowImages(ImageFolder())
        W.TC.SelectedIndex = 2
        Pump(100)
        ' The cell click is raised on BUFF through OnCellMouseClick, with column 3 and row 1. It
        ' selects b.jpg and leaves a and c unselected.
        CallMember(W.BUFF, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(3, 1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        Assert.Equal("a.jpg:0 b.jpg:1 c.bmp:0", Rows())
        Menu("選択解除")
    End Sub

    <Fact>
    Public Sub SimilarImagesJoinABlockAndSameImageSelectsTheCopy()
        Dim d = ImageFolder()
        ' a2.jpg is a byte copy of a.jpg. Only CheckBox3 is left checked, so the condition that
        ' matches is the one that puts the pair into one block.
        IO.File.Copy(IO.Path.Combine(d, "a.jpg"), IO.Path.Combine(d, "a2.jpg"))
        ShowImages(d)
        WhenShown(Of 同一画像条件)(Sub(f)
                                  For Each c In {f.CheckBox1, f.CheckBox2, f.CheckBox4, f.CheckBox5}
                                      c.Checked = False
                                  Next
                                  f.CheckBox3.Checked = True
                                  f.Button1.PerformClick()
                              End Sub)
        Menu("類似画BLK登録")
        Assert.Equal({"類似画登録 1 件登録しました。"}, Said)
        Assert.Equal(Row("a.jpg").Cells("C02").Value, Row("a2.jpg").Cells("C02").Value)
        Assert.NotEqual(Row("a.jpg").Cells("C02").Value, Row("b.jpg").Cells("C02").Value)
        ' 同一画像削除 here ends with one image selected, the copy a2.jpg, and both files are still
        ' listed.
        Menu("同一画像削除")
        Assert.Equal(1, W.INSEL)
        Assert.True(CInt(Row("a2.jpg").Cells("C08").Value) > 0)
        Menu("選択解除")
    End Sub

    <Fact>
    Public Sub WiderWindowTakesMorePanelsARow()
        Dim d = TempDir()
        For i = 1 To 40
            MakeImage(IO.Path.Combine(d, Format(i, "000") & ".jpg"), 8, 8, Color.Red)
        Next
        ShowImages(d)
        ' Counts the visible panels, among the 40, whose Top equals the first panel's, which gives
        ' the number of panels per row.
        Dim perRow = Function() Enumerable.Range(1, 40).Count(Function(k) W.PICB(k).Visible AndAlso W.PICB(k).Top = W.PICB(1).Top)
        Dim before = perRow()
        Dim w0 = W.Width
        ' The window is widened by three panel widths. ResizeEnd is called directly, because
        ' setting Width in code does not raise it. The width is then restored, so later tests see
        ' the same layout.
        W.Width = w0 + 3 * W.PICB(1).Width
        CallMember(W, "窓2_ResizeEnd", W, EventArgs.Empty)
        Pump(100)
        Dim after = perRow()
        W.Width = w0
        CallMember(W, "窓2_ResizeEnd", W, EventArgs.Empty)
        Assert.Equal(before + 3, after)
    End Sub

    <Fact>
    Public Sub LinkTurnsTheImageIntoAFolderLinkToPane1sSubfolder()
        Dim d = ImageFolder()
        Dim sd = IO.Path.Combine(d, "S")
        IO.Directory.CreateDirectory(sd)
        W1.TC.SelectedIndex = 0
        W1.DirListBox1.Path = sd
        Pump(100)
        W1.TC.SelectedIndex = 1
        Pump(300)
        ShowImages(d)
        ' a.jpg is selected while 窓1 shows the subfolder S. LKSEL must offer RadioButton3 checked,
        ' and a.jpg becomes a.LKD whose C13 holds "/S".
        Click(1)
        Dim offered = 0
        WhenShown(Of LKSEL)(Sub(f)
                               offered = If(f.RadioButton3.Checked, 3, 0)
                               f.Button1.PerformClick()
                           End Sub)
        Menu("リンク変換")
        Assert.Equal(3, offered)
        Assert.Empty(Said)
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "a.LKD")))
        Assert.False(IO.File.Exists(IO.Path.Combine(d, "a.jpg")))
        Assert.Equal("/S", Row("a.LKD").Cells("C13").Value)
    End Sub

    <Fact>
    Public Sub BlockOutKeepsBlocksTogetherWhenSorting()
        ShowImages(ImageFolder())
        ClickImage(1)
        ClickImage(3)
        Menu("BLK登録")
        Menu("選択解除")
        ' BLKOUTF is made nonzero before the sort and turned back after it. The block of a and c
        ' stays together under a sort by height.
        If W.BLKOUTF = 0 Then CallMember(W, "BLKOUT_Click", W.BLKOUT, EventArgs.Empty)
        W.SORTBOX.SelectedIndex = 7
        Pump(100)
        CallMember(W, "BLKOUT_Click", W.BLKOUT, EventArgs.Empty)
        ' Ysize: c (200) then b (500); a (300) stays with c in its block.
        Assert.Equal("c.bmp:0 a.jpg:0 b.jpg:0", Rows())
        W.SORTBOX.SelectedIndex = 0
        Pump(100)
    End Sub

    <Fact>
    Public Sub FilesTabColumnSortReordersTheThumbnails()
        ShowImages(ImageFolder())
        W.TC.SelectedIndex = 2
        Pump(100)
        ' Sorting the C03 column of BUFF in descending order must put c.bmp in slot 1 and set 並FLG
        ' to 3. SORTBOX is reset at the end.
        W.BUFF.Sort(W.BUFF.Columns("C03"), System.ComponentModel.ListSortDirection.Descending)
        Pump(100)
        Assert.Equal("c.bmp", W.TXNA(1).Text)
        Assert.Equal(3, W.並FLG)
        W.TC.SelectedIndex = 1
        W.SORTBOX.SelectedIndex = 0
        Pump(100)
    End Sub

    <Fact>
    Public Sub DoubleClickOnAFolderImageOpensTheFolder()
        Dim d = TempDir()
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "S"))
        MakeImage(IO.Path.Combine(d, "S", "s.jpg"), 20, 20, Color.Blue)
        ' The folder holds S, a picture named [LNKIMAGE]S.jpg and a.jpg. The link picture's slot
        ' is searched among slots 1 and 2.
        MakeImage(IO.Path.Combine(d, "[LNKIMAGE]S.jpg"), 20, 20, Color.Gray)
        MakeImage(IO.Path.Combine(d, "a.jpg"), 20, 20, Color.Red)
        ShowImages(d)
        Dim k = Enumerable.Range(1, 2).First(Function(i) W.TXNA(i).Text = "[LNKIMAGE]S.jpg")
        ' Double-clicking the link picture must open S and list only its s.jpg.
        CallMember(W, "PIC_DoubleClick", W.PIC(k), New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Pump(300)
        Assert.Equal(IO.Path.Combine(d, "S"), W.DirListBox1.Path)
        Assert.Equal("s.jpg:0", Rows())
        Assert.Empty(Said)
    End Sub

    <Fact>
    Public Sub DragOntoAPictureMovesTheSelectionThere()
        Dim d = ImageFolder()
        ShowImages(d)
        ClickImage(3)
        MDRAG = 1
        DRGNO = 2
        Dim data As New DataObject(DataFormats.FileDrop, {IO.Path.Combine(d, "c.bmp")})
        ' c.bmp is selected and dropped onto the picture in slot 1 (a.jpg). The row order becomes
        ' c, a, b, and the file stays where it was.
        CallMember(W, "PIC_DragEnter", W.PIC(1), New DragEventArgs(data, 1, 0, 0, DragDropEffects.All, DragDropEffects.None))
        CallMember(W, "PIC_DragDrop", W.PIC(1), New DragEventArgs(data, 1, 0, 0, DragDropEffects.All, DragDropEffects.Move))
        Pump(100)
        Assert.Equal("c.bmp:0 a.jpg:0 b.jpg:0", Rows())
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "c.bmp")))
        Assert.Empty(Said)
    End Sub

    <Fact>
    Public Sub Pane1WindowButtonOpensPane2ShowingThumbnails()
        ' The constructor has already opened 窓2, so it is visible and WOPENF(2) is 1 before any
        ' folder is shown.
        Assert.True(W.Visible)
        Assert.Equal(1, WOPENF(2))
        Dim d = ImageFolder()
        ShowImages(d)
        Assert.Equal(3, W.BUFF.Rows.Count)
        For p = 1 To 3
            Assert.True(W.PICB(p).Visible)
        Next
        Assert.Equal("c.bmp", W.TXNA(3).Text)
        ' The portrait b.jpg keeps its shape and sits inside its panel, where a click finds it.
        Assert.True(W.PIC(2).Width < W.PIC(2).Height)
        Click(2)
        Assert.Equal("0,1,0", Col("C08"))
    End Sub

    <Fact>
    Public Sub BlockReleaseRenumbersPane2Blocks()
        ShowImages(ImageFolder())
        Click(1)
        Click(2)
        ' Blocking a and b gives C02 "1,1,2". Releasing the block from a renumbers all rows,
        ' "1,2,3", and BLKCNT becomes 3.
        CallMember(W, "BLK登録ToolStripMenuItem_Click", W, EventArgs.Empty)
        Assert.Equal("1,1,2", Col("C02"))
        Click(1)
        CallMember(W, "BLK解除ToolStripMenuItem_Click", W, EventArgs.Empty)
        Assert.Equal("1,2,3", Col("C02"))
        Assert.Equal(3, W.BLKCNT)
    End Sub

    <Fact>
    Public Sub SerialRenameKeepsOriginalWhenCopyFails()
        Dim d = ImageFolder()
        ShowImages(d)
        Click(1)
        WhenShown(Of 連番入力)(Sub(f)
                                  ' A name in a folder that does not exist: the copy fails.
                                  f.TextBox1.Text = "none\N"
                                  f.TextBox2.Text = "01"
                                  f.Button1.PerformClick()
                              End Sub)
        CallMember(W, "名前連番変更ToolStripMenuItem_Click", W, EventArgs.Empty)
        ' The failed copy leaves a.jpg both on disk and as row 0.
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "a.jpg")))
        Assert.Equal("a.jpg", W.BUFF("C03", 0).Value)
        ' The failure is told and the batch ends as a whole run does.
        Assert.Contains("[連番変更ERR1]ERR", Said)
        Assert.False(W.処理中.Visible)
        Assert.False(W.PROCBAR.Visible)
    End Sub

    <Fact>
    Public Sub SerialRenameInPlainFolder()
        Dim d = ImageFolder()
        ShowImages(d)
        Click(1)
        Click(3)
        WhenShown(Of 連番入力)(Sub(f)
                                  ' Prefix S with start 07 renames the two selected files, in row
                                  ' order, to S07.jpg and S08.bmp, each keeping its own extension.
                                  f.TextBox1.Text = "S"
                                  f.TextBox2.Text = "07"
                                  f.Button1.PerformClick()
                              End Sub)
        CallMember(W, "名前連番変更ToolStripMenuItem_Click", W, EventArgs.Empty)
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "S07.jpg")))
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "S08.bmp")))
        Assert.False(IO.File.Exists(IO.Path.Combine(d, "a.jpg")))
        ' The thumbnail stays in the work folder, where C12 points.
        Assert.True(IO.File.Exists(IO.Path.Combine(PRGDIR, "窓2WORK", "S07.ctg")))
        Assert.Equal("S07.jpg", W.TXNA(1).Text)
        Assert.Empty(Errs)
    End Sub

    <Fact>
    Public Sub LinkNeedsPane1Open()
        Dim d = ImageFolder()
        ShowImages(d)
        ' With 窓1 closed, リンク変換 must refuse with a message and leave a.jpg in place. Finally
        ' reopens 窓1 from 窓2's SBTN1.
        W1.Close()
        Pump(100)
        Try
            Assert.Equal(0, WOPENF(1))
            Click(1)
            CallMember(W, "リンク変換ToolStripMenuItem_Click", W, EventArgs.Empty)
            Assert.Equal({"窓2でリンク先を選択して下さい。"}, Said)
            Assert.True(IO.File.Exists(IO.Path.Combine(d, "a.jpg")))
        Finally
            ' 窓2's 窓 button opens 窓1 again.
            CallMember(W, "SBTN1_Click", W.SBTN1, EventArgs.Empty)
            Pump(300)
        End Try
        Assert.Equal(1, WOPENF(1))
        Assert.True(ImageStock7Exp.My.MyProject.Forms.窓1.Visible)
    End Sub

    <Fact>
    Public Sub DoubleClickOnAFileLinkOpensItsFolderWithTheFileSelected()
        ' a.jpg becomes a file link (LKF) to z.jpg, selected in 窓1 showing the subfolder S.
        Dim d = ImageFolder()
        Dim sd = IO.Path.Combine(d, "S")
        IO.Directory.CreateDirectory(sd)
        MakeImage(IO.Path.Combine(sd, "z.jpg"), 30, 30, Color.Yellow)
        W1.TC.SelectedIndex = 0
        W1.DirListBox1.Path = sd
        Pump(100)
        W1.TC.SelectedIndex = 1
        Pump(300)
        ' MouseDown and then MouseUp on 窓1's first picture select z.jpg there. That selection
        ' becomes the target of the link made from 窓2.
        CallMember(W1, "PIC_MouseDown", W1.PIC(1), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        CallMember(W1, "PIC_MouseUp", W1.PIC(1), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        ShowImages(d)
        Click(1)
        WhenShown(Of LKSEL)(Sub(f) f.Button1.PerformClick())
        Menu("リンク変換")
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "a.LKF")))
        ' Double-clicking a.LKF must open S in 窓2 with z.jpg selected as number 1.
        CallMember(W, "PIC_DoubleClick", W.PIC(1), New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Pump(300)
        Assert.Equal(sd, W.DirListBox1.Path)
        Assert.Equal("z.jpg:1", Rows())
        Assert.Empty(Said)
    End Sub

End Class
