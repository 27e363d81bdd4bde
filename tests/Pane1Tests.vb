Imports Xunit
Imports ImageStock7Exp
Imports ImageStock7Exp.IS標準Module1

' ImageStock's pane 窓1: its folder, file, selection, sort, layout, block and image jobs through
' the real 窓1 handlers and IS標準Module1 routines, on folders and images the tests make.
Public Class Pane1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each Fact, so every test starts from these
    ''' initialisers: W comes from StartImageStock, and D is a new folder from TempDir. The tests
    ''' make their folders and images under D.
    ''' </summary>
    Private ReadOnly W As 窓1 = StartImageStock()
    ''' <summary>
    ''' Said and Answers below are the answerer's own collections, so the tests read and fill the
    ''' lists Boxes uses. Boxes is disposed near the end of Dispose, after the pane has been reset.
    ''' </summary>
    Private ReadOnly Boxes As New MsgBoxAnswerer
    ''' <summary>Texts of the MsgBoxes the code showed.</summary>
    Private ReadOnly Said As List(Of String) = Boxes.Said
    ''' <summary>Buttons to press on the next MsgBoxes, in turn; the first button when empty.</summary>
    Private ReadOnly Answers As Queue(Of String) = Boxes.Answers
    ''' <summary>
    ''' Filled by OnThrown from Application.ThreadException and read only by NoFaults. A handler
    ''' that throws does not fail the test on its own, so a test sees it only when it calls
    ''' NoFaults.
    ''' </summary>
    Private ReadOnly Thrown As New List(Of Exception)
    ''' <summary>
    ''' Each test's own root folder. P builds every path under it, so tests never share files.
    ''' </summary>
    Private ReadOnly D As String = TempDir()

    Public Sub New()
        ' Dispose removes the same handler again. Both use AddressOf on the same method, so the
        ' delegates are equal and RemoveHandler finds the one added here.
        AddHandler Application.ThreadException, AddressOf OnThrown
    End Sub

    Private Sub OnThrown(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Thrown.Add(e.Exception)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Still answering while the pane is reset (a changed layout may be saved on the way).
        W.TC.SelectedIndex = 0
        ' Moving the Folders tab to SYSDIR takes the pane out of D before the test ends, so
        ' nothing stays open on the test's folder.
        W.DirListBox1.Path = SYSDIR
        Pump(100)
        Boxes.Dispose()
        ' The handler is removed last, so a handler that throws during the reset above is still
        ' caught rather than left unhandled on the UI thread.
        RemoveHandler Application.ThreadException, AddressOf OnThrown
    End Sub

    ''' <summary>No handler threw and no error box was shown.</summary>
    Private Sub NoFaults()
        ' Joins every caught exception (type, message and stack trace) with every box text that
        ' contains "ERROR" or starts with a digit. Left of an empty text gives "", and
        ' IsNumeric("") is False, so an empty box text never counts. With no faults the join is
        ' "".
        Dim f = String.Join(" | ", Thrown.Select(Function(x) x.GetType().Name & " " & x.Message & x.StackTrace).Concat(Said.Where(Function(t) InStr(t, "ERROR") > 0 OrElse IsNumeric(Left(t, 1)))))
        ' The joined text is the assertion message, so a failure shows which exceptions and boxes
        ' there were.
        Assert.True(f = "", f)
    End Sub

    Private Function P(ByVal ParamArray parts() As String) As String
        ' Puts D in front of the parts, so P("A", "a.jpg") is a.jpg inside D's subfolder A. P()
        ' with no parts is D itself.
        Return IO.Path.Combine({D}.Concat(parts).ToArray())
    End Function

    ''' <summary>Opens folder d in the Folders tab and highlights its subfolder sub ("" for none).</summary>
    Private Sub OpenFolder(ByVal d As String, Optional ByVal [sub] As String = "")
        ' The Folders tab is selected before the path is set, so the change is handled with that
        ' tab in front. The same order is used in Dispose and Pane2On.
        W.TC.SelectedIndex = 0
        W.DirListBox1.Path = d
        Pump(100)
        If [sub] <> "" Then
            ' The subfolder is found by its text in the list's items, so sub must match an item
            ' exactly as the list shows it.
            W.DirListBox1.SelectedIndex = W.DirListBox1.Items.IndexOf([sub])
            Pump(100)
        End If
    End Sub

    ''' <summary>Answers 名前入力 with the name and OK.</summary>
    Private Sub NameIs(ByVal name As String)
        ' Only registers the answer. Each test calls NameIs before the Menu call that shows 名前入力,
        ' so the answer is waiting when the form appears.
        WhenShown(Of 名前入力)(Sub(f)
                                f.TextBox1.Text = name
                                f.Button1.PerformClick()
                            End Sub)
    End Sub

    ''' <summary>Opens 窓2 with 窓1's 窓 button and shows folder d in its Images tab.</summary>
    Private Function Pane2On(ByVal d As String) As 窓2
        ' The button handler is called directly with SBTN2 as sender, as a click would. 窓2 is then
        ' read from My.Forms, which gives its default instance.
        CallMember(W, "SBTN2_Click", W.SBTN2, EventArgs.Empty)
        Pump(200)
        Dim W2 = ImageStock7Exp.My.MyProject.Forms.窓2
        ' Same order as OpenFolder: Folders tab, path, then the Images tab (index 1), so 窓2 loads
        ' the folder's thumbnails when that tab comes to the front.
        W2.TC.SelectedIndex = 0
        W2.DirListBox1.Path = d
        Pump(100)
        W2.TC.SelectedIndex = 1
        Pump(300)
        Return W2
    End Function

    Private Sub Menu(ByVal item As String)
        ' Builds the handler name from the item text: Menu("全選択") calls 全選択ToolStripMenuItem_Click
        ' on W, with W itself as sender.
        CallMember(W, item & "ToolStripMenuItem_Click", W, EventArgs.Empty)
        Pump(100)
    End Sub

    Private Sub SelectFiles(ByVal ParamArray names() As String)
        ' The earlier selection is cleared first, so only the given names end up selected. Each
        ' name is looked up by its text in the file list.
        W.FileListBox1.ClearSelected()
        For Each n In names
            W.FileListBox1.SetSelected(W.FileListBox1.Items.IndexOf(n), True)
        Next
    End Sub

    <Fact>
    Public Sub FolderCreateMakesSubfolderOfHighlighted()
        IO.Directory.CreateDirectory(P("A"))
        OpenFolder(D, "A")
        ' The folder name is given before the menu that asks for it.
        NameIs("New1")
        Menu("フォルダ作成")
        ' New1 is made inside the highlighted subfolder A, not in D, which is the folder that is
        ' open.
        Assert.True(IO.Directory.Exists(P("A", "New1")))
        NoFaults()
    End Sub

    <Fact>
    Public Sub FolderCopyPastesIntoHighlightedThenRefusesSameName()
        IO.Directory.CreateDirectory(P("A"))
        IO.Directory.CreateDirectory(P("B"))
        MakeImage(P("A", "a.jpg"), 20, 20, Color.Red)
        OpenFolder(D, "A")
        ' A is copied while it is highlighted. B is then highlighted as the target of the paste.
        Menu("フォルダコピー")
        W.DirListBox1.SelectedIndex = W.DirListBox1.Items.IndexOf("B")
        Pump(100)
        Menu("フォルダー貼付")
        ' The paste puts the whole folder A, with its image, inside B.
        Assert.True(IO.File.Exists(P("B", "A", "a.jpg")))
        ' A second paste finds B's A already there, shows the clash message and copies nothing.
        Menu("フォルダー貼付")
        Assert.Contains("移動先に同名のフォルダが存在します。", Said)
        NoFaults()
    End Sub

    <Fact>
    Public Sub FolderDeleteRemovesItAllAndShowsParent()
        IO.Directory.CreateDirectory(P("A", "B"))
        MakeImage(P("A", "B", "a.jpg"), 20, 20, Color.Red)
        OpenFolder(P("A"), "B")
        ' Answers the box that confirms the delete.
        Answers.Enqueue("OK")
        Menu("フォルダ削除")
        Assert.False(IO.Directory.Exists(P("A", "B")))
        ' After B is removed, the folder list shows its parent A.
        Assert.Equal(P("A"), W.DirListBox1.Path)
        NoFaults()
    End Sub

    <Fact>
    Public Sub FolderRenameMovesIt()
        IO.Directory.CreateDirectory(P("A"))
        OpenFolder(D, "A")
        NameIs("Z")
        ' NameIs answers the name form. This OK answers the box that comes after it.
        Answers.Enqueue("OK")
        Menu("フォルダ名変更")
        Assert.True(IO.Directory.Exists(P("Z")))
        Assert.False(IO.Directory.Exists(P("A")))
        NoFaults()
    End Sub

    <Fact>
    Public Sub TabChangeOpensHighlightedFolderForPane1Only()
        IO.Directory.CreateDirectory(P("S"))
        ' Copying the program's _ISconfig.isb into S makes S a folder with a layout, which the
        ' Files tab reports through ISBF.
        IO.File.Copy(IO.Path.Combine(PRGDIR, "_ISconfig.isb"), P("S", "_ISconfig.isb"))
        OpenFolder(D, "S")
        ' No 窓2 (closed, if open): the Files tab of 窓1 has no business with it.
        If WOPENF(2) = 1 Then ImageStock7Exp.My.MyProject.Forms.窓2.Close()
        ' Nulling the default instance lets the assertion below tell whether switching to the
        ' Files tab made a new 窓2.
        ImageStock7Exp.My.MyProject.Forms.窓2 = Nothing
        W.TC.SelectedIndex = 2
        Pump(200)
        Assert.Equal(P("S"), W.FileListBox1.Path)
        Assert.Equal(1, W.ISBF)
        ' The m_窓2 backing field is read by reflection. Reading My.Forms.窓2 itself would create a
        ' new default instance, so that could not show whether the tab change made one.
        Assert.Null(FieldOf(ImageStock7Exp.My.MyProject.Forms, "m_窓2"))
        NoFaults()
    End Sub

    <Fact>
    Public Sub FileCopyPasteOffersNumberedCopyOnClash()
        IO.Directory.CreateDirectory(P("A"))
        MakeImage(P("a.jpg"), 20, 20, Color.Red)
        OpenFolder(D)
        SelectFiles("a.jpg")
        ' The copy is taken in D with a.jpg selected, and pasted after moving to A.
        Menu("ファイルコピー")
        OpenFolder(P("A"))
        Menu("ファイル貼付")
        Assert.True(IO.File.Exists(P("A", "a.jpg")))
        ' These answer, in turn, the boxes the clashing paste shows. With No and then OK, the
        ' paste keeps the existing a.jpg and writes a numbered copy beside it.
        Answers.Enqueue("No")
        Answers.Enqueue("OK")
        Menu("ファイル貼付")
        Assert.True(IO.File.Exists(P("A", "a_1.jpg")))
        ' A link file that is there clashes too.
        IO.File.WriteAllText(P("A", "l.lkd"), "")
        ' FNAMECHK gives 1 for the name of a file that already exists in the folder, whatever its
        ' extension.
        Assert.Equal(1, FNAMECHK(P("A"), "l.lkd"))
        NoFaults()
    End Sub

    <Fact>
    Public Sub FileDeleteRemovesSelected()
        MakeImage(P("a.jpg"), 20, 20, Color.Red)
        MakeImage(P("b.jpg"), 20, 20, Color.Red)
        OpenFolder(D)
        SelectFiles("a.jpg")
        Answers.Enqueue("OK")
        Menu("ファイル削除")
        Assert.False(IO.File.Exists(P("a.jpg")))
        Assert.True(IO.File.Exists(P("b.jpg")))
        ' The file list is refreshed after the delete and holds only the file that was not
        ' selected.
        Assert.Equal({"b.jpg"}, W.FileListBox1.Items.Cast(Of String))
        NoFaults()
    End Sub

    <Fact>
    Public Sub FileRenameRenamesSelected()
        MakeImage(P("a.jpg"), 20, 20, Color.Red)
        OpenFolder(D)
        SelectFiles("a.jpg")
        ' The new name includes its extension.
        NameIs("q.jpg")
        Answers.Enqueue("OK")
        Menu("ファイル名変更")
        Assert.True(IO.File.Exists(P("q.jpg")))
        NoFaults()
    End Sub


    ''' <summary>Makes a.jpg (red 40x30), b.jpg (blue 20x50), c.bmp (green 60x20) in D and shows them as thumbnails.</summary>
    Private Sub ShowImages()
        ' The three sizes differ in width, height and aspect. Later tests rely on them: a's 40x30
        ' for rotation, the heights 30, 50 and 20 for the height sort, and b's 20x50 for the info
        ' window.
        MakeImage(P("a.jpg"), 40, 30, Color.Red)
        MakeImage(P("b.jpg"), 20, 50, Color.Blue)
        MakeImage(P("c.bmp"), 60, 20, Color.Green)
        OpenFolder(D)
        ' The Images tab (index 1) lays out the thumbnails for D's images.
        W.TC.SelectedIndex = 1
        Pump(300)
    End Sub

    ''' <summary>Clicks thumbnail n (press and release on its picture), with Shift when shift.</summary>
    Private Sub ClickImage(ByVal n As Integer, Optional ByVal shift As Boolean = False)
        Dim e = New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        ' Press and release are both sent straight to the handlers, with the picture as sender, at
        ' point (0, 0).
        CallMember(W, "PIC_MouseDown", W.PIC(n), e)
        ' As Control.ModifierKeys gives with Shift held.
        If shift Then DRGKEY = 2
        CallMember(W, "PIC_MouseUp", W.PIC(n), e)
    End Sub

    ''' <summary>The file names of the grid rows, in row order, with each row's selection number.</summary>
    Private Function Rows() As String
        ' Each row gives its C03 and C08 values, as "name:number". For example "a.jpg:1 b.jpg:0
        ' c.bmp:0" means only a is selected, as the first image chosen.
        Return String.Join(" ", W.BUFF.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("C03").Value & ":" & r.Cells("C08").Value))
    End Function

    <Fact>
    Public Sub ClickSelectsAndShiftClickSelectsTheRange()
        ShowImages()
        ClickImage(1)
        Assert.Equal("a.jpg:1 b.jpg:0 c.bmp:0", Rows())
        ' Selecting a row also colours its cell in column index 3 pink.
        Assert.Equal(Color.Pink, W.BUFF.Item(3, 0).Style.BackColor)
        ClickImage(3, shift:=True)
        ' A Shift-click on the third image selects the whole range from the first, numbered in row
        ' order. INSEL then counts 3.
        Assert.Equal("a.jpg:1 b.jpg:2 c.bmp:3", Rows())
        Assert.Equal(3, W.INSEL)
        ClickImage(2)
        ' A plain click on the selected b takes it out of the selection. c, which was 3, moves
        ' down to 2, and a keeps 1.
        Assert.Equal("a.jpg:1 b.jpg:0 c.bmp:2", Rows())
        NoFaults()
    End Sub

    <Fact>
    Public Sub SelectAllThenClearAll()
        ShowImages()
        Menu("全選択")
        Assert.Equal("a.jpg:1 b.jpg:2 c.bmp:3", Rows())
        Menu("選択解除")
        Assert.Equal("a.jpg:0 b.jpg:0 c.bmp:0", Rows())
        ' Clearing all also sets the count INSEL back to 0.
        Assert.Equal(0, W.INSEL)
        NoFaults()
    End Sub

    <Fact>
    Public Sub SortByNameThenByWidthThenByAspect()
        MakeImage(P("z.jpg"), 10, 10, Color.Red)
        MakeImage(P("m.jpg"), 30, 30, Color.Red)
        MakeImage(P("b.jpg"), 20, 20, Color.Red)
        ' The times are chosen so that time order (b, m, z) differs from width order (z, b, m) but
        ' matches name order. They cross both a year and an hour: b at 9:30 and m at 10:00 on one
        ' day, then z in the next year.
        IO.File.SetLastWriteTime(P("z.jpg"), New Date(2025, 1, 5, 9, 0, 0))
        IO.File.SetLastWriteTime(P("m.jpg"), New Date(2024, 12, 1, 10, 0, 0))
        IO.File.SetLastWriteTime(P("b.jpg"), New Date(2024, 12, 1, 9, 30, 0))
        OpenFolder(D)
        W.TC.SelectedIndex = 1
        Pump(300)
        Dim order = Function() String.Join(" ", W.BUFF.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("C03").Value))
        ' Entry 3 sorts by name.
        W.SORTBOX.SelectedIndex = 3
        Pump(100)
        Assert.Equal("b.jpg m.jpg z.jpg", order())
        ' Entry 6 sorts by width: z is 10, b is 20 and m is 30.
        W.SORTBOX.SelectedIndex = 6
        Pump(100)
        Assert.Equal("z.jpg b.jpg m.jpg", order())
        ' The first thumbnail's caption follows the new order.
        Assert.Equal("z.jpg", W.TXNA(1).Text)
        ' 更新順: by time, across years and hours.
        W.SORTBOX.SelectedIndex = 4
        Pump(100)
        Assert.Equal("b.jpg m.jpg z.jpg", order())
        ' The aspect sort keeps its own label (it sorts on C15, as SPCode順 does).
        W.SORTBOX.SelectedIndex = 8
        Pump(100)
        Assert.Equal("XYsize順", W.SORTBOX.Text)
        ' The status text shows the sort's label in brackets.
        Assert.StartsWith(" 順列[XYsize順]", W.STDSP3.Text)
        NoFaults()
    End Sub

    <Fact>
    Public Sub LayoutsChangeThumbnailSize()
        ShowImages()
        ' Width of a panel in the starting layout, for comparison with the other layouts.
        Dim w64 = W.PICB(1).Width
        CallMember(W, "ToolStripMenuItem3_Click", W, EventArgs.Empty)
        ' ToolStripMenuItem3 makes each panel 32 pixels wider, and ToolStripMenuItem4 makes it 64
        ' pixels wider.
        Assert.Equal(w64 + 32, W.PICB(1).Width)
        CallMember(W, "ToolStripMenuItem4_Click", W, EventArgs.Empty)
        Assert.Equal(w64 + 64, W.PICB(1).Width)
        ' The second panel starts where the first one ends, so the first panel sits at left 0 and
        ' there is no gap between them.
        Assert.Equal(W.PICB(1).Width, W.PICB(2).Left)
        CallMember(W, "ToolStripMenuItem2_Click", W, EventArgs.Empty)
        Assert.Equal(w64, W.PICB(1).Width)
        NoFaults()
    End Sub

    <Fact>
    Public Sub FormatLoadReadsThePatterns()
        Menu("Format読込")
        Assert.Contains("パターンデータISBファイルを読込ました", Said)
        ' DBPNAME holds the names of the patterns that were read. Entry 3 is checked.
        Assert.Equal("□128", DBPNAME(3))
        NoFaults()
    End Sub

    <Fact>
    Public Sub BlockRegisterJoinsSelectionAndReleaseSplitsIt()
        ShowImages()
        ' BLKIN_Click is called only when BLKINF is 0, to turn block input on.
        If W.BLKINF = 0 Then CallMember(W, "BLKIN_Click", W, EventArgs.Empty)
        ClickImage(1)
        ClickImage(3)
        Menu("BLK登録")
        ' Finds a row by its C03 name and gives its C02 value. Images in the same block share that
        ' value.
        Dim c02 = Function(n As String) W.BUFF.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("C03").Value = n).Cells("C02").Value
        Assert.Equal(c02("a.jpg"), c02("c.bmp"))
        Assert.NotEqual(c02("a.jpg"), c02("b.jpg"))
        ' a is selected alone, so 解除 splits off the block the two were joined in.
        ClickImage(1)
        Menu("BLK解除")
        Assert.NotEqual(c02("a.jpg"), c02("c.bmp"))
        NoFaults()
    End Sub

    <Fact>
    Public Sub DeleteSelectedImagesRemovesFilesAndRows()
        ShowImages()
        ClickImage(2)
        Answers.Enqueue("OK")
        Menu("選択画像削除")
        Assert.False(IO.File.Exists(P("b.jpg")))
        ' The deleted image's row goes, and the other rows stay unselected.
        Assert.Equal("a.jpg:0 c.bmp:0", Rows())
        NoFaults()
    End Sub

    <Fact>
    Public Sub LayoutSaveWritesIsbThatLoadReadsBack()
        ShowImages()
        ' Sorting by width first means the saved layout differs from the one the folder opened
        ' with.
        W.SORTBOX.SelectedIndex = 6
        Pump(100)
        ' Saving writes _ISconfig.isb and makes the ISVCatalog folder in D.
        Menu("Dir構成isb保存")
        Assert.True(IO.File.Exists(P("_ISconfig.isb")))
        Assert.True(IO.Directory.Exists(P("ISVCatalog")))
        Menu("Dir構成isb読込")
        Assert.Equal(3, W.BUFF.Rows.Count)
        ' After the layout is read back, all three rows are there and ISBF marks D as a folder
        ' with a layout.
        Assert.Equal(1, W.ISBF)
        NoFaults()
    End Sub

    Private Function Row(ByVal name As String) As DataGridViewRow
        ' First throws InvalidOperationException when no row has that name, so a missing row fails
        ' the test at this point.
        Return W.BUFF.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("C03").Value = name)
    End Function

    <Fact>
    Public Sub RotateAndFlipRewriteTheImageInAPlainFolder()
        ShowImages()
        ClickImage(1)
        ' Rotates the selected a.jpg, which is 40x30, and writes it back to the file.
        Menu("右90回転")
        Using b As New Bitmap(P("a.jpg"))
            Assert.Equal(New Size(30, 40), b.Size)
        End Using
        ' The grid's width cell C06 is updated to the new width, 30.
        Assert.Equal(30, CInt(Row("a.jpg").Cells("C06").Value))
        ' Rotating ends with the selection cleared, as the status text below also shows.
        Assert.Equal(0, CInt(Row("a.jpg").Cells("C08").Value))
        Assert.Equal(" 選択IMG[0 件選択中]", W.STDSP4.Text)
        ' The thumbnail is shown again after the file is rewritten.
        Assert.NotNull(W.PIC(1).Image)
        ' c.bmp: green left half, red right half; flipped left to right.
        Using b As New Bitmap(60, 20)
            Using g = Graphics.FromImage(b)
                g.Clear(Color.Green)
                g.FillRectangle(Brushes.Red, 30, 0, 30, 20)
            End Using
            ' c.bmp is overwritten with a two-colour image, so the flip can be seen in the pixels.
            ' The thumbnails still come from the first c.bmp.
            b.Save(P("c.bmp"), Imaging.ImageFormat.Bmp)
        End Using
        ClickImage(3)
        Menu("左右反転")
        Using b As New Bitmap(P("c.bmp"))
            ' Pixel (5, 10) was green, with a red channel of 0. After the flip it lies in the red
            ' half, so its red channel is above 200.
            Assert.True(b.GetPixel(5, 10).R > 200)
        End Using
        NoFaults()
    End Sub

    <Fact>
    Public Sub RenameImageInAPlainFolder()
        ShowImages()
        ClickImage(2)
        NameIs("q.jpg")
        Answers.Enqueue("OK")
        Menu("名前変更")
        Assert.True(IO.File.Exists(P("q.jpg")))
        Assert.False(IO.File.Exists(P("b.jpg")))
        ' The renamed row keeps its place in the grid, and the selection is cleared.
        Assert.Equal("a.jpg:0 q.jpg:0 c.bmp:0", Rows())
        Assert.Equal(" 選択IMG[0 件選択中]", W.STDSP4.Text)
        ' The row's C12 file still exists after the rename.
        Assert.True(IO.File.Exists(Row("q.jpg").Cells("C12").Value))
        NoFaults()
    End Sub

    <Fact>
    Public Sub SerialRenameNumbersTheSelectionInAPlainFolder()
        ShowImages()
        ClickImage(3)
        ClickImage(1)
        ' Answers 連番入力 with the prefix "p" and the start number "01" before the menu shows it.
        WhenShown(Of 連番入力)(Sub(f)
                               f.TextBox1.Text = "p"
                               f.TextBox2.Text = "01"
                               f.Button1.PerformClick()
                           End Sub)
        Menu("名前連番変更")
        ' In row order: a.jpg first.
        Assert.True(IO.File.Exists(P("p01.jpg")))
        ' Numbers follow row order, not the order of clicking, and each file keeps its extension:
        ' a.jpg becomes p01.jpg, and c.bmp, chosen first, becomes p02.bmp.
        Assert.True(IO.File.Exists(P("p02.bmp")))
        Assert.Equal("p01.jpg:0 b.jpg:0 p02.bmp:0", Rows())
        Assert.Equal(" 選択IMG[0 件選択中]", W.STDSP4.Text)
        Assert.True(IO.File.Exists(Row("p02.bmp").Cells("C12").Value))
        NoFaults()
    End Sub

    ''' <summary>Drops the files on the Images tab as another program would; keyState 5 is Shift with the left button.</summary>
    Private Sub DropFiles(ByVal keyState As Integer, ByVal ParamArray files() As String)
        ' The files are passed as a FileDrop data object, the same format another program's drag
        ' carries.
        Dim data As New DataObject(DataFormats.FileDrop, files)
        ' DragEnter is given an effect of None and DragDrop an effect of Copy. Both get the same
        ' key state, which is the only thing that tells a copy from a move.
        CallMember(W, "PBASE_DragEnter", W.PBASE, New DragEventArgs(data, keyState, 0, 0, DragDropEffects.All, DragDropEffects.None))
        CallMember(W, "PBASE_DragDrop", W.PBASE, New DragEventArgs(data, keyState, 0, 0, DragDropEffects.All, DragDropEffects.Copy))
        Pump(100)
    End Sub

    <Fact>
    Public Sub DropFromOutsideCopiesWithShiftMovesWithoutAndTakesOnlyImages()
        ShowImages()
        Dim o = TempDir()
        Dim x = MakeImage(IO.Path.Combine(o, "x.jpg"), 30, 30, Color.Red)
        Dim y = MakeImage(IO.Path.Combine(o, "y.jpg"), 30, 30, Color.Blue)
        Dim t = IO.Path.Combine(o, "n.txt")
        IO.File.WriteAllText(t, "n")
        ' With Shift (5), x.jpg is copied and the source stays. n.txt is not an image, so it is
        ' neither taken nor moved.
        DropFiles(5, x, t)
        Assert.True(IO.File.Exists(P("x.jpg")))
        Assert.True(IO.File.Exists(x))
        Assert.False(IO.File.Exists(P("n.txt")))
        ' Without Shift (1), y.jpg is moved out of o.
        DropFiles(1, y)
        Assert.True(IO.File.Exists(P("y.jpg")))
        Assert.False(IO.File.Exists(y))
        ' Three images to begin with, plus x and y.
        Assert.Equal(5, W.BUFF.Rows.Count)
        ' A copy that fails (the file is gone by then) is said and adds no row.
        DropFiles(5, MakeImage(IO.Path.Combine(o, "w.jpg"), 30, 30, Color.Red), IO.Path.Combine(o, "gone.jpg"))
        Assert.Equal(6, W.BUFF.Rows.Count)
        Assert.Contains("[PDTtoBKBUF]ファイルCOPYERR", Said)
        ' The box has been checked, so Said is emptied before NoFaults.
        Said.Clear()
        NoFaults()
    End Sub

    <Fact>
    Public Sub DropOfNonImagesDoesNothing()
        ShowImages()
        Dim t = IO.Path.Combine(TempDir(), "n.txt")
        IO.File.WriteAllText(t, "n")
        DropFiles(1, t)
        ' Dropping only a text file shows no box and leaves the file where it was.
        Assert.Empty(Said)
        Assert.True(IO.File.Exists(t))
        Assert.Equal(3, W.BUFF.Rows.Count)
        NoFaults()
    End Sub

    <Fact>
    Public Sub ImageEditWithNothingSelectedDoesNothing()
        ShowImages()
        Menu("画像編集")
        ' With nothing selected, 画像編集 opens no visible IMAGEEDIT form.
        Assert.False(Application.OpenForms.OfType(Of IMAGEEDIT).Any(Function(f) f.Visible))
        NoFaults()
    End Sub

    <Fact>
    Public Sub FilesTabRowClickSelectsTheImage()
        ShowImages()
        W.TC.SelectedIndex = 2
        Pump(100)
        ' OnCellMouseClick is called directly with column 3 and row 1, as a left click on b's row
        ' in the Files tab would be.
        CallMember(W.BUFF, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(3, 1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        Assert.Equal("a.jpg:0 b.jpg:1 c.bmp:0", Rows())
        NoFaults()
    End Sub

    <Fact>
    Public Sub MultiFolderViewTakesEachImageFromItsOwnFolder()
        IO.Directory.CreateDirectory(P("S"))
        MakeImage(P("S", "s.jpg"), 30, 30, Color.Blue)
        MakeImage(P("a.jpg"), 30, 30, Color.Red)
        ' S is saved first and D last, so each folder has its own layout file and D is the folder
        ' left open.
        For Each f In {P("S"), D}
            OpenFolder(f)
            W.TC.SelectedIndex = 1
            Pump(300)
            Menu("Dir構成isb保存")
        Next
        ' What MultiDIR hands back when this folder and S are ticked (its OK button).
        W.MDIRF = 1
        W.ListBox1.Items.Clear()
        W.ListBox2.Items.Clear()
        W.ListBox5.Items.Clear()
        W.ListBox1.Items.AddRange({IO.Path.GetFileName(D), "S"})
        W.ListBox2.Items.AddRange({D, P("S")})
        W.ListBox5.Items.AddRange({"0001_0000", "0001_0000"})
        ' Going back to the Folders tab and then to the Images tab makes the pane load again, this
        ' time from both folders.
        W.TC.SelectedIndex = 0
        Pump(100)
        W.TC.SelectedIndex = 1
        Pump(300)
        Assert.Equal(1, W.MDIRF)
        ' One image from each folder: a.jpg from D and s.jpg from S.
        Assert.Equal(2, W.BUFF.Rows.Count)
        Menu("全選択")
        ' FILEL_SET fills filesL with the full paths of the selected images.
        CallMember(W, "FILEL_SET")
        ' Both lists are sorted before comparing, so the order of the grid rows does not matter,
        ' only that each path keeps its own folder.
        Assert.Equal({D & "\a.jpg", P("S") & "\s.jpg"}.OrderBy(Function(x) x), filesL.OrderBy(Function(x) x))
        NoFaults()
    End Sub

    <Fact>
    Public Sub DragWithShiftWithinThePaneDuplicatesTheImage()
        ShowImages()
        ClickImage(2)
        ' The drag started on b's picture in this pane (PIC_MouseMove sets these).
        MDRAG = 1
        DRGNO = 1
        ' With Shift, dropping b onto its own pane adds a fourth row for a new copy. The copy's
        ' name starts with "b" and differs from b.jpg.
        DropFiles(5, P("b.jpg"))
        Assert.Equal(4, W.BUFF.Rows.Count)
        Dim n = W.BUFF.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("C03").Value)).First(Function(x) x.StartsWith("b") AndAlso x <> "b.jpg")
        Assert.True(IO.File.Exists(P(n)))
        Assert.True(IO.File.Exists(P("b.jpg")))
        Assert.True(IO.File.Exists(Row(n).Cells("C12").Value))
        NoFaults()
    End Sub

    <Fact>
    Public Sub DragFromPane2CopiesIntoThisPlainFolder()
        ShowImages()
        Dim o = TempDir()
        MakeImage(IO.Path.Combine(o, "x.jpg"), 30, 30, Color.Red)
        Dim W2 = Pane2On(o)
        ' DRGNO 2 below marks a drag from 窓2. The drop with Shift copies x.jpg into D and leaves
        ' the source in o.
        W2.BUFF_INPFSET(0)
        ' The drag started on x's picture in 窓2.
        MDRAG = 1
        DRGNO = 2
        DropFiles(5, IO.Path.Combine(o, "x.jpg"))
        ' 窓2 is closed before the assertions, so it does not stay open if one of them fails.
        W2.Close()
        Assert.True(IO.File.Exists(P("x.jpg")))
        Assert.True(IO.File.Exists(IO.Path.Combine(o, "x.jpg")))
        Assert.True(IO.File.Exists(Row("x.jpg").Cells("C12").Value))
        NoFaults()
    End Sub

    <Fact>
    Public Sub BackReturnsToTheFolderShownBefore()
        IO.Directory.CreateDirectory(P("A"))
        MakeImage(P("A", "a.jpg"), 20, 20, Color.Red)
        MakeImage(P("d.jpg"), 20, 20, Color.Red)
        ' D is shown first and A second, so D is the folder before the current one.
        For Each f In {D, P("A")}
            OpenFolder(f)
            W.TC.SelectedIndex = 1
            Pump(300)
        Next
        Menu("戻り")
        Pump(300)
        Assert.Equal(D, W.DirListBox1.Path)
        ' Going back shows D's own single image again, unselected.
        Assert.Equal("d.jpg:0", Rows())
        NoFaults()
    End Sub

    <Fact>
    Public Sub ReselectRenumbersTheSelectionInRowOrder()
        ShowImages()
        ClickImage(3)
        ClickImage(1)
        ' Clicking c and then a numbers them in the order of clicking.
        Assert.Equal("a.jpg:2 b.jpg:0 c.bmp:1", Rows())
        Menu("再選択")
        ' 再選択 keeps the same two images but numbers them again in row order.
        Assert.Equal("a.jpg:1 b.jpg:0 c.bmp:2", Rows())
        NoFaults()
    End Sub

    <Fact>
    Public Sub ForcedPatternRebuildRemakesTheCatalogs()
        ShowImages()
        Menu("Dir構成isb保存")
        ' One catalog file is removed after saving. The forced rebuild must write it again and
        ' still give all three rows.
        IO.File.Delete(P("ISVCatalog", "a.ctg"))
        Menu("強制PAT作成読込")
        Assert.True(IO.File.Exists(P("ISVCatalog", "a.ctg")))
        Assert.Equal(3, W.BUFF.Rows.Count)
        NoFaults()
    End Sub

    <Fact>
    Public Sub ScrollButtonsPageThroughTheThumbnails()
        ' 150 small images are more than one page of panels, so the scroll buttons have room to
        ' move.
        For i = 1 To 150
            MakeImage(P(Format(i, "000") & ".jpg"), 8, 8, Color.Red)
        Next
        OpenFolder(D)
        W.TC.SelectedIndex = 1
        Pump(300)
        Assert.Equal("001.jpg", W.TXNA(1).Text)
        ' VSBSW2 moves down a page, so the first panel no longer shows 001.jpg. VSBSW1 moves back
        ' to the top.
        CallMember(W, "VSBSW2_Click", W.VSBSW2, EventArgs.Empty)
        Pump(100)
        Assert.True(W.VSB.Value > 1)
        Assert.NotEqual("001.jpg", W.TXNA(1).Text)
        CallMember(W, "VSBSW1_Click", W.VSBSW1, EventArgs.Empty)
        Pump(100)
        Assert.Equal("001.jpg", W.TXNA(1).Text)
        ' A user's wheel turned towards them over a thumbnail (which the hover gave the focus), the
        ' window given the input focus as a window manager does (Mono sends the wheel to the focus).
        Dim a = W.PIC(2).PointToScreen(New Point(5, 5))
        ' xdotool focuses the window, moves the pointer onto the second thumbnail and turns the
        ' wheel one notch (button 5). The tool runs as its own process.
        Dim user = Process.Start("xdotool", $"windowfocus {W.Handle} mousemove {a.X} {a.Y} sleep 0.3 mousemove {a.X + 2} {a.Y + 2} sleep 1 click 5")
        ' The loop keeps the UI thread handling input until the tool has finished.
        Do Until user.HasExited
            Pump(50)
        Loop
        Pump(300)
        ' One notch, one step of half a page: PBASE's handler runs once (Mono passes the wheel on).
        Assert.Equal(CInt(1 + FieldOf(W, "PNLYC") / 2), W.VSB.Value)
        Assert.NotEqual("001.jpg", W.TXNA(1).Text)
        NoFaults()
    End Sub

    <Fact>
    Public Sub FilesTabColumnSortReordersTheThumbnails()
        ShowImages()
        W.TC.SelectedIndex = 2
        Pump(100)
        ' As a click on the header of C03 (name), twice: descending.
        W.BUFF.Sort(W.BUFF.Columns("C03"), System.ComponentModel.ListSortDirection.Descending)
        Pump(100)
        Assert.Equal("c.bmp", W.TXNA(1).Text)
        ' 並FLG then holds 3.
        Assert.Equal(3, W.並FLG)
        NoFaults()
    End Sub

    <Fact>
    Public Sub WiderWindowTakesMorePanelsARow()
        For i = 1 To 40
            MakeImage(P(Format(i, "000") & ".jpg"), 8, 8, Color.Red)
        Next
        OpenFolder(D)
        W.TC.SelectedIndex = 1
        Pump(300)
        ' Counts the visible panels that share the first panel's top, that is, the panels in the
        ' first row.
        Dim perRow = Function() Enumerable.Range(1, 40).Count(Function(k) W.PICB(k).Visible AndAlso W.PICB(k).Top = W.PICB(1).Top)
        Dim before = perRow()
        Dim w0 = W.Width
        ' The window is widened by exactly three panel widths. ResizeEnd is called directly to lay
        ' the panels out again, as the end of a user's resize would.
        W.Width = w0 + 3 * W.PICB(1).Width
        CallMember(W, "窓1_ResizeEnd", W, EventArgs.Empty)
        Pump(100)
        Dim after = perRow()
        ' The width is restored before asserting, so a failure does not leave the window wide for
        ' the next test.
        W.Width = w0
        CallMember(W, "窓1_ResizeEnd", W, EventArgs.Empty)
        Assert.Equal(before + 3, after)
        NoFaults()
    End Sub

    <Fact>
    Public Sub BlockOutKeepsBlocksTogetherWhenSorting()
        ShowImages()
        If W.BLKINF = 0 Then CallMember(W, "BLKIN_Click", W, EventArgs.Empty)
        ClickImage(1)
        ClickImage(3)
        Menu("BLK登録")
        ' The selection is cleared, so the sort below works on the blocks alone.
        Menu("選択解除")
        Dim order = Function() String.Join(" ", W.BUFF.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("C03").Value))
        ' BLKOUT_Click is called only when BLKOUTF is 0, to turn block output on before sorting.
        If W.BLKOUTF = 0 Then CallMember(W, "BLKOUT_Click", W, EventArgs.Empty)
        W.SORTBOX.SelectedIndex = 7
        Pump(100)
        ' A second call turns it off again, which BLKOUTF shows as 0.
        CallMember(W, "BLKOUT_Click", W, EventArgs.Empty)
        Assert.Equal(0, W.BLKOUTF)
        ' Ysize: c (20) then b (50); a (30) stays with c in its block.
        Assert.Equal("c.bmp a.jpg b.jpg", order())
        NoFaults()
    End Sub

    <Fact>
    Public Sub ChangedBlocksAreSavedOnLeavingTheFolder()
        ShowImages()
        ' The layout is saved before the block is made, so the block exists only in the pane when
        ' the folder is left.
        Menu("Dir構成isb保存")
        If W.BLKINF = 0 Then CallMember(W, "BLKIN_Click", W, EventArgs.Empty)
        ClickImage(1)
        ClickImage(3)
        Menu("BLK登録")
        IO.Directory.CreateDirectory(P("S"))
        OpenFolder(P("S"))
        ' Leaving D for S and coming back reads D's layout again. The block then proves it was
        ' saved on the way out.
        OpenFolder(D)
        W.TC.SelectedIndex = 1
        Pump(300)
        Assert.Equal(Row("a.jpg").Cells("C02").Value, Row("c.bmp").Cells("C02").Value)
        Assert.NotEqual(Row("a.jpg").Cells("C02").Value, Row("b.jpg").Cells("C02").Value)
        NoFaults()
    End Sub

    <Fact>
    Public Sub LinkedPanesFollowTheFolder()
        IO.Directory.CreateDirectory(P("A"))
        OpenFolder(D)
        CallMember(W, "SBTN2_Click", W.SBTN2, EventArgs.Empty)
        Pump(200)
        Dim W2 = ImageStock7Exp.My.MyProject.Forms.窓2
        ' The first click turns linking on, shown in light green.
        CallMember(W, "連動SW_Click", W.連動SW, EventArgs.Empty)
        Assert.Equal(Color.LightGreen, W.連動SW.BackColor)
        W.DirListBox1.Path = P("A")
        Pump(200)
        ' 窓2's path is read before linking is turned off and 窓2 is closed, and it is compared only
        ' after that. The cleanup then happens even when the assertion fails.
        Dim followed = W2.DirListBox1.Path
        CallMember(W, "連動SW_Click", W.連動SW, EventArgs.Empty)
        W2.Close()
        Assert.Equal(P("A"), followed)
        NoFaults()
    End Sub

    <Fact>
    Public Sub DoubleClickOnAFolderImageOpensTheFolder()
        IO.Directory.CreateDirectory(P("S"))
        MakeImage(P("S", "s.jpg"), 20, 20, Color.Blue)
        ' The [LNKIMAGE] image names subfolder S and is one of only two images in D, which is why
        ' the search runs over panels 1 and 2.
        MakeImage(P("[LNKIMAGE]S.jpg"), 20, 20, Color.Gray)
        MakeImage(P("a.jpg"), 20, 20, Color.Red)
        OpenFolder(D)
        W.TC.SelectedIndex = 1
        Pump(300)
        Dim k = Enumerable.Range(1, 2).First(Function(i) W.TXNA(i).Text = "[LNKIMAGE]S.jpg")
        ' A user's double-click with the mouse: its last release must not select in the folder opened.
        W.Activate()
        Pump(300)
        Dim a = W.PIC(k).PointToScreen(New Point(5, 5))
        ' A real double-click: two presses 80 ms apart on that thumbnail, made by xdotool.
        Dim user = Process.Start("xdotool", $"mousemove {a.X} {a.Y} sleep 0.3 click --repeat 2 --delay 80 1")
        Do Until user.HasExited
            Pump(50)
        Loop
        Pump(500)
        ' The double-click opens S. s.jpg stays unselected and no box appears, so the second
        ' release changed nothing in the opened folder.
        Assert.Equal(P("S"), W.DirListBox1.Path)
        Assert.Equal("s.jpg:0", Rows())
        Assert.Empty(Said)
        NoFaults()
    End Sub

    <Fact>
    Public Sub EditMenuPopsThePictureMenuOnTheImagesTab()
        ShowImages()
        Menu("編集")
        ' On the Images tab, 編集 pops up the picture menu. It is closed before the tab is changed.
        Assert.True(W.MenuPIC.Visible)
        W.MenuPIC.Close()
        W.TC.SelectedIndex = 0
        Pump(100)
        Menu("編集")
        ' On the Folders tab, the same menu leaves the image items disabled and the folder items
        ' enabled.
        Assert.False(W.画像ToolStripMenuItem.Enabled)
        Assert.True(W.フォルダToolStripMenuItem.Enabled)
        NoFaults()
    End Sub

    <Fact>
    Public Sub FileListShowImageHandsTheSelectedFilesToTheViewer()
        MakeImage(P("a.jpg"), 20, 20, Color.Red)
        MakeImage(P("b.jpg"), 20, 20, Color.Red)
        OpenFolder(D)
        SelectFiles("b.jpg")
        CallMember(W, "画像表示ToolStripMenuItem_Click", W, EventArgs.Empty)
        ' The selected file's full path is put on the clipboard for the viewer.
        Assert.Equal(D & "\b.jpg", Clipboard.GetText())
        ' Started gives the viewer's process, which is killed so it does not outlive the test.
        Dim v = Started("IMGDSP3.exe")
        Assert.NotNull(v)
        v.Kill()
        NoFaults()
    End Sub

    <Fact>
    Public Sub FormatCreateStartsThePatternEditor()
        Menu("Format作成")
        ' The pattern editor is started and then killed, as with the viewer above.
        Dim v = Started("ImagePatternEditer7.exe")
        Assert.NotNull(v)
        v.Kill()
        NoFaults()
    End Sub

    <Fact>
    Public Sub DragOutOfThePaneMovesTheSelectionToPane2AndCopiesWithShift()
        ShowImages()
        ClickImage(2)
        Dim o = TempDir()
        Dim W2 = Pane2On(o)
        ' A user's drag with the mouse: press on b's picture, past 50 pixels, release over 窓2
        ' (moved aside and raised so that both can be seen).
        W.Location = New Point(0, 0)
        W2.Location = New Point(300, 330)
        W2.Activate()
        W.Activate()
        Pump(300)
        ' The drop point lies 60 pixels in from the bottom right corner of 窓2's PBASE.
        Dim b = W2.PBASE.PointToScreen(New Point(W2.PBASE.Width - 60, W2.PBASE.Height - 60))
        Dim drag = Sub(n As Integer, key As String)
                       Dim a = W.PIC(n).PointToScreen(New Point(5, 5))
                       ' Press, move 20 and then 80 pixels, and release over 窓2. key is put before
                       ' the press, and again with "down" changed to "up" after the release, so
                       ' "keydown shift" is released with "keyup shift". An empty key adds nothing
                       ' either time.
                       Dim user = Process.Start("xdotool", $"mousemove {a.X} {a.Y} sleep 0.2 {key} mousedown 1 sleep 0.2 mousemove {a.X + 20} {a.Y + 20} sleep 0.2 mousemove {a.X + 80} {a.Y + 80} sleep 0.3 mousemove {b.X} {b.Y} sleep 0.3 mousemove {b.X + 5} {b.Y + 5} sleep 0.3 mouseup 1 {key.Replace("down", "up")}")
                       Do Until user.HasExited
                           Pump(100)
                       Loop
                       Pump(1000)
                   End Sub
        drag(2, "")
        ' Without Shift the files move.
        Assert.True(IO.File.Exists(IO.Path.Combine(o, "b.jpg")))
        Assert.False(IO.File.Exists(P("b.jpg")))
        ' The moved image's row leaves the grid.
        Assert.Equal("a.jpg:0 c.bmp:0", Rows())
        ' With Shift held (which Mono's drag events do not carry in KeyState) they are copied.
        ClickImage(1)
        drag(1, "keydown shift")
        W2.Close()
        Assert.True(IO.File.Exists(IO.Path.Combine(o, "a.jpg")))
        Assert.True(IO.File.Exists(P("a.jpg")))
        NoFaults()
    End Sub

    <Fact>
    Public Sub Pane2OnTheSameFolderLeavesThisPanesThumbnails()
        ShowImages()
        Dim W2 = Pane2On(D)
        ' 窓2's clear is copied into 窓1 (same folder); then 窓2 opens another, emptying 窓2WORK.
        CallMember(W2, "選択解除ToolStripMenuItem_Click", W2, EventArgs.Empty)
        Dim o = TempDir()
        MakeImage(IO.Path.Combine(o, "o.jpg"), 20, 20, Color.Red)
        W2.TC.SelectedIndex = 0
        W2.DirListBox1.Path = o
        W2.TC.SelectedIndex = 1
        Pump(300)
        W2.Close()
        ClickImage(1)
        ' Clicking a in 窓1 afterwards still finds its C12 file and shows no box.
        Assert.True(IO.File.Exists(Row("a.jpg").Cells("C12").Value))
        Assert.Empty(Said)
        NoFaults()
    End Sub

    <Fact>
    Public Sub DragOntoAPictureMovesTheSelectionThere()
        ShowImages()
        ClickImage(3)
        ' The drag started on c's picture in this pane; it ends on a's.
        MDRAG = 1
        DRGNO = 1
        Dim data As New DataObject(DataFormats.FileDrop, {P("c.bmp")})
        CallMember(W, "PIC_DragEnter", W.PIC(1), New DragEventArgs(data, 1, 0, 0, DragDropEffects.All, DragDropEffects.None))
        ' Dropping c, dragged from this pane, onto a's picture puts c's row before a's. The file
        ' itself stays where it was.
        CallMember(W, "PIC_DragDrop", W.PIC(1), New DragEventArgs(data, 1, 0, 0, DragDropEffects.All, DragDropEffects.Move))
        Pump(100)
        Assert.Equal("c.bmp:0 a.jpg:0 b.jpg:0", Rows())
        Assert.True(IO.File.Exists(P("c.bmp")))
        NoFaults()
    End Sub

    <Fact>
    Public Sub FolderMenuPastesCopiedFilesIntoTheHighlightedFolder()
        IO.Directory.CreateDirectory(P("A"))
        MakeImage(P("a.jpg"), 20, 20, Color.Red)
        OpenFolder(D)
        SelectFiles("a.jpg")
        Menu("ファイルコピー")
        ' The highlighted folder A is the target of the paste, not the open folder D.
        W.DirListBox1.SelectedIndex = W.DirListBox1.Items.IndexOf("A")
        Pump(100)
        ' The folder menu's paste handler is ToolStripMenuItem1, a different one from the file
        ' menu's ファイル貼付 handler.
        CallMember(W, "ファイル貼付ToolStripMenuItem1_Click", W, EventArgs.Empty)
        Assert.True(IO.File.Exists(P("A", "a.jpg")))
        NoFaults()
    End Sub

    <Fact>
    Public Sub FileDeleteIsRefusedInALayoutFolder()
        ShowImages()
        Menu("Dir構成isb保存")
        OpenFolder(D)
        SelectFiles("a.jpg")
        ' In a folder with a layout the delete is refused with the message below, and the file
        ' stays.
        Menu("ファイル削除")
        Assert.Contains("このフォルダには「isb」が作成されてます。「ImagesTAB」から削除してください。", Said)
        Assert.True(IO.File.Exists(P("a.jpg")))
        NoFaults()
    End Sub

    <Fact>
    Public Sub DoubleClickOnAFileLinkOpensItsFolderWithTheFileSelected()
        ' a.jpg becomes a file link (LKF) to b.jpg, selected in 窓2 showing the subfolder sub.
        Dim sd = IO.Directory.CreateDirectory(P("sub")).FullName
        MakeImage(P("sub", "b.jpg"), 20, 20, Color.Blue)
        MakeImage(P("a.jpg"), 20, 20, Color.Red)
        OpenFolder(D)
        Dim W2 = Pane2On(sd)
        Try
            ' Selecting b in 窓2 makes it the image that the link below points to.
            CallMember(W2, "PIC_MouseDown", W2.PIC(1), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            CallMember(W2, "PIC_MouseUp", W2.PIC(1), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            W.TC.SelectedIndex = 1
            Pump(300)
            ClickImage(1)
            ' Answers LKSEL with its first button.
            WhenShown(Of LKSEL)(Sub(n) n.Button1.PerformClick())
            Menu("リンク変換")
            ' The link file takes a's name with the LKF extension.
            Assert.True(IO.File.Exists(P("a.LKF")))
            CallMember(W, "PIC_DoubleClick", W.PIC(1), New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
            Pump(300)
            ' Double-clicking the link opens b's folder and leaves b selected as number 1.
            Assert.Equal(sd, W.DirListBox1.Path)
            Assert.Equal("b.jpg:1", Rows())
        Finally
            ' 窓2 is closed even when an assertion inside fails, so it cannot stay open after the
            ' test.
            W2.Close()
            Pump(100)
        End Try
        NoFaults()
    End Sub

    <Fact>
    Public Sub InfoWindowShowsTheImageClickedInPane1()
        ShowImages()
        ' SBTN3 opens 情報表示, which is read from My.Forms.
        CallMember(W, "SBTN3_Click", W.SBTN3, EventArgs.Empty)
        Pump(200)
        Dim f = ImageStock7Exp.My.MyProject.Forms.情報表示
        Try
            ClickImage(2)
            Assert.Equal("b.jpg", f.TX2.Text)
            ' The size is shown as width × height, each padded to four characters: b's 20x50
            ' becomes "  20×  50".
            Assert.Equal("  20×  50", f.TX3.Text)
            Assert.Equal(New Size(20, 50), f.PIC0.Image.Size)
        Finally
            f.Close()
            Pump(100)
        End Try
        ' After the info window has been closed, WOPENF(3) is back to 0.
        Assert.Equal(0, WOPENF(3))
        NoFaults()
    End Sub

End Class
