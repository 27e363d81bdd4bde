Imports Xunit
Imports ImagePatternEditer7

' The pattern editor ImagePatternEditer7: its real default forms IPEMAIN, IPEPMOVE and FINOUT and
' their handlers, on pattern files the tests make in a temp folder.
Public Class IPETests
    Implements IDisposable

    Private ReadOnly D As String = TempDir()
    Private ReadOnly F As IPEMAIN
    ''' <summary>
    ''' Created with each test so that no box waits for a user while it runs; Dispose releases it
    ''' first.
    ''' </summary>
    Private ReadOnly Boxes As New MsgBoxAnswerer
    ''' <summary>Texts of the MsgBoxes the code showed, each answered with its first button.</summary>
    Private ReadOnly Said As List(Of String) = Boxes.Said

    Public Sub New()
        ' The default instance is used, not New IPEMAIN: module code such as DBREAD_PATNAME fills
        ' the arrays of the default form, and the tests then read them through F.
        F = ImagePatternEditer7.My.MyProject.Forms.IPEMAIN
        F.Show()
        Pump(50)
        ' IPEMAIN_Load takes the folder of the running exe; here that is the test's folder, where
        ' the build copies SPat.ipe and Pat.ipe.
        IPE標準Module1.PRGDIR = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Dispose()
        ' Each test starts on a new IPEMAIN; Load sets the module state again.
        ImagePatternEditer7.My.MyProject.Forms.IPEPMOVE = Nothing
        ImagePatternEditer7.My.MyProject.Forms.FINOUT = Nothing
        ImagePatternEditer7.My.MyProject.Forms.IPEMAIN = Nothing
    End Sub

    Private Sub MenuOpens()
        ' MENU2_Opening is where the create items get their enabled state, so the tests call it
        ' before reading Enabled.
        CallMember(F, "MENU2_Opening", F.MENU2, New System.ComponentModel.CancelEventArgs())
    End Sub

    ''' <summary>Slot 1 with PIC1 (64x64 at 5,5), named, checked and registered.</summary>
    Private Sub RegisterSlot1(ByVal name As String)
        ' The order matters: the check needs a pattern name and at least one picture, and 登録 is
        ' enabled only after a passing check.
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        F.TXPNAME.Text = name
        F.CHKBTN.PerformClick()
        F.登録.PerformClick()
    End Sub

    ''' <summary>Answers FINOUT with the folder and the file name typed, then OK.</summary>
    Private Sub ChooseFile(ByVal name As String)
        ' Called before the Load or Save click, which is what shows FINOUT.
        WhenShown(Of FINOUT)(Sub(dlg)
                                 dlg.TXDIR.Text = D
                                 dlg.TXFNAME.Text = name
                                 dlg.Button1.PerformClick()
                             End Sub)
    End Sub

    ''' <summary>In the open Pat移動 dialog, drops slot cell (c0, r0) on (c1, r1) as its handlers
    ''' read it: the press, then the cursor over the target cell, then the drop.</summary>
    Private Sub DragSlot(ByVal m As IPEPMOVE, ByVal c0 As Integer, ByVal r0 As Integer, ByVal c1 As Integer, ByVal r1 As Integer, ByVal copy As Boolean)
        CallMember(m, "DGV2_CellMouseDown", m.DGV2, New DataGridViewCellMouseEventArgs(c0, r0, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        ' Ctrl held at the press.
        If copy Then IPE標準Module1.DRGKEY = 1
        ' The drop handler finds the target cell from the pointer: 120 per column and 18 per row,
        ' plus half of each to land mid-cell. Cell (c, r) is slot 20 × c + r + 1, so (2, 3) is
        ' slot 44 and (1, 4) is slot 25.
        Cursor.Position = New Point(m.Location.X + 5 + 120 * c1 + 60, m.Location.Y + 88 + 18 * r1 + 9)
        CallMember(m, "DGV2_DragDrop", m.DGV2, New DragEventArgs(New DataObject("x"), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
    End Sub

    <Fact>
    Public Sub StartShowsTenRowsBaseFrameAndNewSlot1()
        ' Row 0 of the grid is the Base frame and the other rows hold the items; a new editor
        ' starts on slot 1 of 200 with only the frame shown.
        Assert.Equal(10, F.DGV.RowCount)
        Assert.Equal("Base", F.DGV(2, 0).Value)
        Assert.Equal(265, F.BASE.Width)
        Assert.True(F.BASE.Visible)
        Assert.False(F.PIC1.Visible)
        Assert.Equal(200, F.CBOX.Items.Count)
        ' Combo entries show the slot number padded to three characters in brackets, then the
        ' name, or 新規 for an empty slot.
        Assert.Equal("[  1]新規", F.CBOX.Text)
        Assert.Equal("1", F.TXPNO.Text)
        Assert.False(F.登録.Enabled)
    End Sub

    <Fact>
    Public Sub ItemSelectedByClickOrGridRow()
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        CallMember(F, "BASE_Click", F.BASE, EventArgs.Empty)
        ' ITEMF is the selected item and matches the grid row: 0 for BASE and 1 for PIC1.
        Assert.Equal(0, F.ITEMF)
        Assert.Equal(0, F.DGV.CurrentCell.RowIndex)
        CallMember(F, "PIC1_Click", F.PIC1, EventArgs.Empty)
        Assert.Equal(1, F.ITEMF)
        Assert.Equal(1, F.DGV.CurrentCell.RowIndex)
        Assert.Equal(Color.LightPink, F.PIC1.BackColor)
        ' Selecting a grid row also selects its item, and PIC1 loses its selected colour.
        F.DGV.CurrentCell = F.DGV(0, 8)
        Assert.Equal(8, F.ITEMF)
        Assert.Equal(Color.White, F.PIC1.BackColor)
    End Sub

    <Fact>
    Public Sub DragMovesItemAndGridFollows()
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        ' The move is taken from the pointer: it goes from (300, 300) to (330, 320), so PIC1 moves
        ' by 30 and 20, from (5, 5) to (35, 25), and grid columns 4 and 5 follow.
        Cursor.Position = New Point(300, 300)
        CallMember(F, "PIC1_MouseDown", F.PIC1, New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Cursor.Position = New Point(330, 320)
        CallMember(F, "PIC1_MouseMove", F.PIC1, New MouseEventArgs(MouseButtons.Left, 0, 40, 30, 0))
        CallMember(F, "PIC1_MouseUp", F.PIC1, New MouseEventArgs(MouseButtons.Left, 1, 40, 30, 0))
        Assert.Equal(35, F.PIC1.Left)
        Assert.Equal(25, F.PIC1.Top)
        Assert.Equal(35, F.DGV(4, 1).Value)
        Assert.Equal(25, F.DGV(5, 1).Value)
    End Sub

    <Fact>
    Public Sub ArrowKeysNudgeKeeping5InsideBase()
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        Dim key = Sub(k As Keys) CallMember(F, "PIC1_PreviewKeyDown", F.PIC1, New PreviewKeyDownEventArgs(k))
        ' PIC1 starts at Left 5, the smallest allowed, so Left leaves it there, while Right moves
        ' it by one pixel.
        key(Keys.Left)
        Assert.Equal(5, F.DGV(4, 1).Value)
        key(Keys.Right)
        Assert.Equal(6, F.PIC1.Left)
        ' Writing column 5 moves PIC1 to Top 196, which already equals 265 - 5 - 64, so Down
        ' leaves it in place.
        F.DGV(5, 1).Value = 196
        key(Keys.Down)
        Assert.Equal(265 - 5 - 64, F.PIC1.Top)
    End Sub

    <Fact>
    Public Sub GridEditChangesItemAndResetsRegistration()
        RegisterSlot1("a")
        Assert.True(F.登録.Enabled)
        ' Editing a value drops the slot's registration and the passed check, so 登録 is disabled
        ' again; column 6 is the width.
        F.DGV(6, 1).Value = 100
        Assert.False(F.登録.Enabled)
        Assert.Equal(0, F.DBPUSEF(1))
        Assert.Equal(0, F.CHKF)
        F.DGV.CurrentCell = F.DGV(0, 0)
        Assert.Equal(100, F.PIC1.Width)
    End Sub

    <Fact>
    Public Sub CreateOffersOnlyWhatTheOrderAllows()
        MenuOpens()
        ' Items come in order: at first only PIC1; after it PIC2 and TX1, but not PIC3 while PIC2
        ' is missing.
        Assert.True(F.PIC1新規作成ToolStripMenuItem.Enabled)
        Assert.False(F.PIC2新規作成ToolStripMenuItem.Enabled)
        Assert.False(F.TX1新規作成ToolStripMenuItem.Enabled)
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        MenuOpens()
        Assert.False(F.PIC1新規作成ToolStripMenuItem.Enabled)
        Assert.True(F.PIC2新規作成ToolStripMenuItem.Enabled)
        Assert.False(F.PIC3新規作成ToolStripMenuItem.Enabled)
        Assert.True(F.TX1新規作成ToolStripMenuItem.Enabled)
        F.TX1新規作成ToolStripMenuItem.PerformClick()
        Assert.True(F.TX1.Visible)
        Assert.Equal(New Rectangle(6, 280, 54, 20), F.TX1.Bounds)
        ' TX1 is grid row 7, so creating it selects item 7.
        Assert.Equal(7, F.ITEMF)
    End Sub

    <Fact>
    Public Sub DeletingAPictureMovesTheLaterOnesUp()
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        F.PIC2新規作成ToolStripMenuItem.PerformClick()
        ' PIC2 gets Left 30 so that the shift can be seen: deleting PIC1 copies PIC2's row into
        ' row 1, empties row 2 (column 1 is the in-use flag) and leaves nothing selected.
        F.DGV(4, 2).Value = 30
        F.PIC1削除ToolStripMenuItem.PerformClick()
        Assert.Equal(1, F.DGV(1, 1).Value)
        Assert.Equal(30, F.DGV(4, 1).Value)
        Assert.Equal(0, F.DGV(1, 2).Value)
        Assert.Equal(30, F.PIC1.Left)
        Assert.False(F.PIC2.Visible)
        Assert.Equal(0, F.ITEMF)
    End Sub

    <Fact>
    Public Sub DefaultsPutItemBack()
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        F.DGV(4, 1).Value = 40
        F.DGV(6, 1).Value = 10
        F.PIC1標準値設定ToolStripMenuItem.PerformClick()
        Assert.Equal(New Rectangle(5, 5, 64, 64), F.PIC1.Bounds)
        F.BASEToolStripMenuItem.PerformClick()
        ' The default width of BASE is 266, one more than the 265 it starts with.
        Assert.Equal(266, F.BASE.Width)
    End Sub

    <Fact>
    Public Sub BaseFitEndsFrame5PastTheFarthestItem()
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        F.TX2新規作成ToolStripMenuItem.PerformClick()
        ' The fit takes the farthest right and bottom edges of the items: TX2's last pixel at 157,
        ' plus 1, plus a margin of 5 gives 163.
        F.Base枠FitToolStripMenuItem1.PerformClick()
        ' TX2 at 70,280 sized 88x20 ends at 157,299.
        Assert.Equal(157 + 6, F.BASE.Width)
        Assert.Equal(299 + 6, F.BASE.Height)
    End Sub

    <Fact>
    Public Sub CheckListsErrorsOrPassesAndEnablesRegister()
        F.CHKBTN.PerformClick()
        ' The check gathers every error into one message, here the missing picture and the missing
        ' name.
        Assert.Contains("PIC COUNT=0 ERR", Said.Last)
        Assert.Contains("パターンNAME ERR", Said.Last)
        Assert.Equal(Color.DeepPink, F.CHKBTN.BackColor)
        Assert.False(F.登録.Enabled)
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        F.TXPNAME.Text = "a"
        F.CHKBTN.PerformClick()
        Assert.Equal("構成チェック正常", Said.Last)
        Assert.True(F.登録.Enabled)
    End Sub

    <Fact>
    Public Sub RegisterSavesSlotAndUnregisterClearsFlag()
        RegisterSlot1("a")
        Assert.True(F.DBPUSEF(1) > 0)
        ' Item rows take ten per slot, at row (slot - 1) × 10 + item + 1, so slot 1's PIC1 is row
        ' 2, slot 2's is row 12 and slot 44's is row 432; 5 is PIC1's default position.
        Assert.Equal(5, F.DBPDT(2, 3))
        Assert.Equal("[  1]a", F.CBOX.Items(0))
        Assert.Equal(Color.MediumAquamarine, F.登録.BackColor)
        ' A second press undoes the registration, and the colour tells the two states apart.
        F.登録.PerformClick()
        Assert.Equal(0, F.DBPUSEF(1))
        Assert.Equal(Color.DarkSeaGreen, F.登録.BackColor)
    End Sub

    <Fact>
    Public Sub SwitchingSlotKeepsEachSlotsItemsAndName()
        F.PIC1新規作成ToolStripMenuItem.PerformClick()
        F.TXPNAME.Text = "a"
        ' CBOXP_Click_1 enables CBOX for picking a slot.
        CallMember(F, "CBOXP_Click_1", F.CBOXP, EventArgs.Empty)
        Assert.True(F.CBOX.Enabled)
        ' Leaving slot 1 keeps its unregistered item and name: its combo entry reads a, and going
        ' back restores both.
        F.CBOX.SelectedIndex = 1
        Assert.Equal("PNO=2 を読み込みました。", Said.Last)
        Assert.Equal("2", F.TXPNO.Text)
        Assert.Equal(0, F.DGV(1, 1).Value)
        Assert.Equal("", F.TXPNAME.Text)
        Assert.Equal("[  1]a", F.CBOX.Items(0))
        F.CBOX.SelectedIndex = 0
        Assert.Equal(1, F.DGV(1, 1).Value)
        Assert.Equal("a", F.TXPNAME.Text)
    End Sub

    <Fact>
    Public Sub PatMoveMovesSlotAndReloads()
        RegisterSlot1("a")
        WhenShown(Of IPEPMOVE)(Sub(m)
                                   DragSlot(m, 0, 0, 2, 3, False)
                                   m.Button1.PerformClick()
                               End Sub)
        F.Pat移動ToolStripMenuItem.PerformClick()
        ' Dragging cell (0, 0) to (2, 3) moves slot 1 to slot 44 together with its item rows, from
        ' row 2 to row 432, and leaves slot 1 empty.
        Assert.Equal("a", F.DBPNAME(44))
        Assert.True(F.DBPUSEF(44) > 0)
        Assert.Equal(5, F.DBPDT(432, 3))
        Assert.Equal("", F.DBPNAME(1))
        Assert.Equal(0, F.DBPDT(2, 1))
        ' Slot 1, shown again, is now empty.
        Assert.Equal(0, F.DGV(1, 1).Value)
        Assert.Equal("[ 44]a", F.CBOX.Items(43))
    End Sub

    <Fact>
    Public Sub PatMoveWithCtrlCopies()
        RegisterSlot1("a")
        WhenShown(Of IPEPMOVE)(Sub(m)
                                   ' With DRGKEY set the drag copies: slot 2 gets slot 1's name
                                   ' and rows, and slot 1 keeps them.
                                   DragSlot(m, 0, 0, 0, 1, True)
                                   m.Button1.PerformClick()
                               End Sub)
        F.Pat移動ToolStripMenuItem.PerformClick()
        Assert.Equal("a", F.DBPNAME(2))
        Assert.Equal(5, F.DBPDT(12, 3))
        Assert.Equal("a", F.DBPNAME(1))
        Assert.Equal(1, F.DGV(1, 1).Value)
    End Sub

    <Fact>
    Public Sub PatMoveCellEditRenamesSlot()
        WhenShown(Of IPEPMOVE)(Sub(m)
                                   ' Cell (1, 4) is slot 25, so typing in it renames slot 25.
                                   m.DGV2(1, 4).Value = "zz"
                                   m.Button1.PerformClick()
                               End Sub)
        F.Pat移動ToolStripMenuItem.PerformClick()
        Assert.Equal("zz", F.DBPNAME(25))
        Assert.Equal("[ 25]zz", F.CBOX.Items(24))
    End Sub

    <Fact>
    Public Sub PatMoveFromACellInEditModeStillMoves()
        ' Under Mono a press on the current cell may open its editor before the drag starts.
        RegisterSlot1("a")
        WhenShown(Of IPEPMOVE)(Sub(m)
                                   m.DGV2.CurrentCell = m.DGV2(0, 0)
                                   m.DGV2.BeginEdit(False)
                                   DragSlot(m, 0, 0, 1, 0, False)
                                   ' Moving the current cell away ends the edit begun above before
                                   ' OK is pressed.
                                   m.DGV2.CurrentCell = m.DGV2(5, 5)
                                   m.Button1.PerformClick()
                               End Sub)
        F.Pat移動ToolStripMenuItem.PerformClick()
        ' Cell (1, 0) is slot 21.
        Assert.Equal("a", F.DBPNAME(21))
        Assert.Equal("", F.DBPNAME(1))
    End Sub

    <Fact>
    Public Sub SaveToNewFileWritesWhatLoadReadsBack()
        RegisterSlot1("a")
        ChooseFile("new")
        F.SaveToolStripMenuItem.PerformClick()
        Assert.Equal("DATA保存完了しました。", Said.Last)
        ' FDIR and FNAME keep the chosen folder and the typed name with .ipe added.
        Assert.Equal(D, IPE標準Module1.FDIR)
        Assert.Equal("new.ipe", IPE標準Module1.FNAME)
        ' Clearing the buffers and putting ? in DBDTA(2000) makes sure the values asserted below
        ' come from the file just written.
        F.DBBUF初期設定()
        F.DBDTA(2000) = "?"
        IPE標準Module1.DBREAD_PATNAME()
        IPE標準Module1.DBREAD_PATDATA()
        Assert.Equal("a", F.DBPNAME(1))
        Assert.Equal(6, F.DBPUSEF(1))
        Assert.Equal(5, F.DBPDT(2, 3))
        Assert.Equal(64, F.DBPDT(2, 6))
        Assert.Equal("TX3(Size)", F.DBDTA(2000))
    End Sub

    <Fact>
    Public Sub SaveOverExistingFileReplacesItsSlots()
        IO.File.Copy(IO.Path.Combine(IPE標準Module1.PRGDIR, "Pat.ipe"), IO.Path.Combine(D, "p.ipe"))
        RegisterSlot1("b")
        ChooseFile("p")
        F.SaveToolStripMenuItem.PerformClick()
        Assert.Equal("DATA保存完了しました。", Said.Last)
        ' What Pat.ipe held in slot 2 (□96, its PIC1) is replaced by the editor's empty slot 2.
        F.DBPNAME(2) = "?"
        ' These are values the re-read must overwrite, so slot 2 reading as empty shows that the
        ' saved file holds an empty slot 2.
        F.DBPDT(12, 1) = 9
        IPE標準Module1.DBREAD_PATNAME()
        IPE標準Module1.DBREAD_PATDATA()
        Assert.Equal("b", F.DBPNAME(1))
        Assert.Equal("", F.DBPNAME(2))
        Assert.Equal(0, F.DBPDT(12, 1))
    End Sub

    <Fact>
    Public Sub LoadShowsSlot1AndProtectsTheSystemSlots()
        IO.File.Copy(IO.Path.Combine(IPE標準Module1.PRGDIR, "Pat.ipe"), IO.Path.Combine(D, "Pat.ipe"))
        ' Slots a file loaded before left: Pat.ipe's own rows replace them.
        F.DBPNAME(10) = "x" : F.DBPUSEF(10) = 1 : F.DBPDT(3, 1) = 1
        WhenShown(Of FINOUT)(Sub(dlg)
                                 dlg.TXDIR.Text = D
                                 ' The file is picked from FLIST rather than typed.
                                 dlg.FLIST.SelectedIndex = dlg.FLIST.Items.IndexOf("Pat.ipe")
                                 dlg.Button1.PerformClick()
                             End Sub)
        F.LoadToolStripMenuItem.PerformClick()
        Assert.Equal("DATA読込完了しました。", Said.Last)
        Assert.Equal("□64", F.TXPNAME.Text)
        Assert.Equal(1, F.DGV(1, 1).Value)
        ' Row 0, column 6 holds the frame width, which the load applies to BASE.
        Assert.Equal(F.DGV(6, 0).Value, F.BASE.Width)
        Assert.Equal("[  2]□96", F.CBOX.Items(1))
        ' Slot 10, set by hand before the load, reads as empty again.
        Assert.Equal("[ 10]新規", F.CBOX.Items(9))
        Assert.Equal(0, F.DGV(1, 2).Value)
        ' PROTECT is set by this load, and 登録 is enabled even though the check still reports an
        ' error.
        Assert.Equal(1, F.PROTECT)
        Assert.True(F.登録.Enabled)
        F.CHKBTN.PerformClick()
        Assert.Contains("No1-3はSYSTEM予約です。", Said.Last)
    End Sub

    <Fact>
    Public Sub FileDialogCancels_MissingFileForLoad_ClosedWindowForSave()
        ' No file called none exists in D, so Load cancels; closing FINOUT without OK cancels
        ' Save, and D stays empty.
        ChooseFile("none")
        F.LoadToolStripMenuItem.PerformClick()
        Assert.Equal("FILE LOAD キャンセルされました。", Said.Last)
        WhenShown(Of FINOUT)(Sub(dlg) dlg.Close())
        F.SaveToolStripMenuItem.PerformClick()
        Assert.Equal("FILE SAVE キャンセルされました。", Said.Last)
        Assert.Empty(IO.Directory.GetFiles(D))
    End Sub

    <Fact>
    Public Sub ResizeKeepsRightPaneAndMinimumSize()
        ' pane is the width of the right pane, which the form keeps both when it widens and when
        ' the splitter is moved.
        Dim pane = F.Width - F.SC.SplitterDistance
        F.Width += 200
        Assert.Equal(pane, F.Width - F.SC.SplitterDistance)
        F.SC.SplitterDistance = 100
        Assert.Equal(pane, F.Width - F.SC.SplitterDistance)
        ' Smaller than the start size: back to it, without the splitter going out of range.
        F.Width = 300
        F.Height = 100
        ' SYSX and SYSY are the lower bounds that the resize snaps back to.
        Assert.Equal(F.SYSX, F.Width)
        Assert.Equal(F.SYSY, F.Height)
        Assert.Equal(pane, F.Width - F.SC.SplitterDistance)
    End Sub

End Class
