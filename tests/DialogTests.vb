Imports Xunit
Imports ImageStock7Exp
Imports ImageStock7Exp.IS標準Module1

' ImageStock's dialogs, each through the 窓1 job that opens it, on a folder of images
' the test makes; the dialogs are answered as a user would, from WhenShown. Jobs that Pane1Tests
' already runs through 名前入力 and 連番入力 are not repeated here, only their cancel.
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own instance of this class, so every field here (window, message
    ''' answerer, temp folder) is set up again per test.
    ''' </summary>
    Private ReadOnly W As 窓1 = StartImageStock()
    ''' <summary>
    ''' Boxes stays live through Dispose, which resets the window first and disposes it last.
    ''' </summary>
    Private ReadOnly Boxes As New MsgBoxAnswerer
    ''' <summary>Texts of the MsgBoxes the code showed; each is answered with its first button.</summary>
    Private ReadOnly Said As List(Of String) = Boxes.Said
    Private ReadOnly D As String = TempDir()

    ''' <summary>
    ''' a.jpg and c.jpg share size and colour, while b.jpg differs in both; the same-image tests
    ''' rely on c.jpg being a copy of a.jpg and b.jpg not.
    ''' </summary>
    Public Sub New()
        MakeImage(P("a.jpg"), 40, 30, Color.Red)
        MakeImage(P("b.jpg"), 30, 40, Color.Blue)
        MakeImage(P("c.jpg"), 40, 30, Color.Red)
    End Sub

    ''' <summary>
    ''' Puts the window back on the folder tab at SYSDIR, so the next test starts from the same
    ''' state that its own setup assumes.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        W.TC.SelectedIndex = 0
        W.DirListBox1.Path = SYSDIR
        Pump(100)
        Boxes.Dispose()
    End Sub

    ''' <summary>
    ''' The program's default form instances, so F.Help, F.窓2 and the rest are the very objects the
    ''' menus open.
    ''' </summary>
    Private Shared ReadOnly Property F As ImageStock7Exp.My.MyProject.MyForms
        Get
            Return ImageStock7Exp.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' D always comes first, then the parts in order: if D were "/t", P("S", "d.jpg") gives
    ''' "/t/S/d.jpg" on Linux.
    ''' </summary>
    Private Function P(ByVal ParamArray parts() As String) As String
        Return IO.Path.Combine({D}.Concat(parts).ToArray())
    End Function

    ''' <summary>
    ''' A menu is run by the name of its Click handler: Menu("全選択") calls 全選択ToolStripMenuItem_Click
    ''' on W with W as sender.
    ''' </summary>
    Private Sub Menu(ByVal item As String)
        CallMember(W, item & "ToolStripMenuItem_Click", W, EventArgs.Empty)
        Pump(100)
    End Sub

    ''' <summary>Opens folder d and its Images tab.</summary>
    Private Sub ShowImages(ByVal d As String)
        ' The folder is changed on the folder tab, then the Images tab is shown, with a longer
        ' pump than after the folder change.
        W.TC.SelectedIndex = 0
        W.DirListBox1.Path = d
        Pump(100)
        W.TC.SelectedIndex = 1
        Pump(300)
    End Sub

    Private Function Row(ByVal name As String) As DataGridViewRow
        ' Looks a file up by its name in column C03; First throws when no row holds it, which
        ' fails the test.
        Return W.BUFF.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("C03").Value = name)
    End Function

    <Fact>
    Public Sub HelpListsTheWindowsMenus()
        Menu("HELP")
        ' Help is closed in Finally, so a failed assertion does not leave it open for later tests.
        Try
            Assert.True(F.Help.Visible)
            Dim items = F.Help.HDGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "|" & r.Cells(1).Value).ToList()
            Assert.Contains("|HELP", items)
            Assert.Contains("編集 > 画像|同一画BLK登録", items)
            Assert.Contains("編集 > フォルダ|フォルダ作成", items)
        Finally
            F.Help.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CreateFolderClosedWithXCreatesNothing()
        W.TC.SelectedIndex = 0
        W.DirListBox1.Path = D
        Pump(100)
        ' Closing the dialog stands for the window's X; afterwards no folder exists, FMODE is 1
        ' and no message was shown.
        WhenShown(Of 名前入力)(Sub(n)
                               n.TextBox1.Text = "無し"
                               n.Close()
                           End Sub)
        Menu("フォルダ作成")
        Assert.False(IO.Directory.Exists(P("無し")))
        Assert.Equal(1, FMODE)
        Assert.Empty(Said)
    End Sub

    <Fact>
    Public Sub SerialRenameClosedWithXRenamesNothing()
        ShowImages(D)
        Menu("全選択")
        ' Had this been accepted, "s" and "08" would give s08.jpg; the assertions check that a.jpg
        ' kept its name and that s08.jpg does not exist.
        WhenShown(Of 連番入力)(Sub(n)
                               n.TextBox1.Text = "s"
                               n.TextBox2.Text = "08"
                               n.Close()
                           End Sub)
        Menu("名前連番変更")
        Assert.Equal(0, F.連番入力.INPF)
        Assert.True(IO.File.Exists(P("a.jpg")))
        Assert.False(IO.File.Exists(P("s08.jpg")))
        Menu("選択解除")
    End Sub

    <Fact>
    Public Sub ColourSortTakesColourCountAndTieBreak()
        ShowImages(D)
        ' The dialog must open with the current SPCNO; it is read into shown before the test
        ' overwrites it with "1".
        Dim before = SPCNO
        Dim shown As String = Nothing
        WhenShown(Of SORT入力)(Sub(n)
                                 shown = n.TextBox1.Text
                                 n.TextBox1.Text = "1"
                                 n.CheckBox1.Checked = True
                                 n.Button1.PerformClick()
                             End Sub)
        ' Choosing entry 13 of SORTBOX is what opens SORT入力.
        W.SORTBOX.SelectedIndex = 13
        Pump(100)
        Try
            Assert.Equal(CStr(before), shown)
            Assert.Equal(1, SPCNO)
            ' One colour group of three hex digits, then CPAT.
            For Each r As DataGridViewRow In W.BUFF.Rows
                ' With one group, C15 is three characters longer than C14: if C14 held "12", C15
                ' would be five characters ending in "12".
                Assert.Equal(3 + Len(r.Cells("C14").Value), Len(r.Cells("C15").Value))
                Assert.EndsWith(CStr(r.Cells("C14").Value), CStr(r.Cells("C15").Value))
            Next
        Finally
            ' SPCNO, the tie-break box and SORTBOX are shared state and outlive the test, so they
            ' are restored even on failure.
            SPCNO = before
            F.SORT入力.CheckBox1.Checked = False
            W.SORTBOX.SelectedIndex = 0
        End Try
    End Sub

    <Fact>
    Public Sub SameImageBlockThenSelect()
        ShowImages(D)
        ' The dialog writes its criteria into RP0 to RP5; they are saved here and put back in
        ' Finally.
        Dim rp = {RP0, RP1, RP2, RP3, RP4, RP5}
        WhenShown(Of 同一画像条件)(Sub(n)
                                  n.CheckBox1.Checked = True
                                  n.CheckBox2.Checked = True
                                  n.CheckBox3.Checked = False
                                  n.CheckBox4.Checked = False
                                  n.CheckBox5.Checked = False
                                  n.Button1.PerformClick()
                              End Sub)
        Try
            Menu("類似画BLK登録")
            Assert.Equal(2, RP0)
            ' a.jpg and c.jpg end up in one block (C02), and b.jpg is left out of it.
            Assert.Equal(Row("a.jpg").Cells("C02").Value, Row("c.jpg").Cells("C02").Value)
            Assert.NotEqual(Row("a.jpg").Cells("C02").Value, Row("b.jpg").Cells("C02").Value)
            Menu("同一画像削除")
            Assert.Equal(1, W.INSEL)
        Finally
            Menu("選択解除")
            RP0 = rp(0) : RP1 = rp(1) : RP2 = rp(2) : RP3 = rp(3) : RP4 = rp(4) : RP5 = rp(5)
        End Try
    End Sub

    <Fact>
    Public Sub SameImageAsStartedNeedsEveryCriterion()
        ' The conditions as the start sets them (MAIN's 初期設定; the window flags it clears are kept).
        Dim open = CType(WOPENF.Clone(), Integer())
        F.MAIN.初期設定()
        open.CopyTo(WOPENF, 0)
        ShowImages(D)
        Menu("同一画像削除")
        ' Only c.jpg, the copy of a.jpg (not in a.jpg's block); b.jpg matches a.jpg only in file size.
        Assert.Equal("BLK化されていない同一画像が 1 件あります。BLK化してから再度選択して下さい。", Said.Last)
    End Sub

    <Fact>
    Public Sub ImageEditShowsTheSelectedImages()
        ShowImages(D)
        Menu("全選択")
        Menu("画像編集")
        Try
            ' WOPENF(7) is 1 while IMAGEEDIT is open and drops back to 0 once it is closed.
            Assert.Equal(1, WOPENF(7))
            Assert.Equal({"a.jpg", "b.jpg", "c.jpg"}, F.IMAGEEDIT.ListBox1.Items.Cast(Of String))
            Assert.NotNull(F.IMAGEEDIT.PIC1.Image)
        Finally
            F.IMAGEEDIT.Close()
        End Try
        Assert.Equal(0, WOPENF(7))
    End Sub

    <Fact>
    Public Sub LinkTypeFromDialogCancelConvertsNothing()
        ' 窓2 shows the subfolder sub of 窓1's folder (the link's target); the selected a.jpg
        ' becomes a folder link (LKD, LKSEL's preset with nothing selected in 窓2).
        Dim sd = IO.Directory.CreateDirectory(P("sub")).FullName
        ' The test only closes 窓2 in Finally if it was closed before the test started.
        Dim opened = WOPENF(2) = 0
        CallMember(W, "SBTN2_Click", W.SBTN2, EventArgs.Empty)
        Pump(200)
        Dim W2 = F.窓2
        Try
            W2.TC.SelectedIndex = 0
            W2.DirListBox1.Path = sd
            Pump(100)
            W2.TC.SelectedIndex = 1
            Pump(300)
            ShowImages(D)
            ' A mouse down followed by a mouse up on PIC(1) acts as a click that selects the first
            ' picture.
            CallMember(W, "PIC_MouseDown", W.PIC(1), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            CallMember(W, "PIC_MouseUp", W.PIC(1), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            ' First try: LKSEL is closed, so LKTYPE stays 0 and a.jpg is untouched.
            WhenShown(Of LKSEL)(Sub(n) n.Close())
            Menu("リンク変換")
            Assert.Equal(0, LKTYPE)
            Assert.True(IO.File.Exists(P("a.jpg")))
            Dim preset As Boolean
            ' Second try: the preset radio button is recorded, then the dialog is accepted.
            WhenShown(Of LKSEL)(Sub(n)
                                    preset = n.RadioButton3.Checked
                                    n.Button1.PerformClick()
                                End Sub)
            Menu("リンク変換")
            Assert.True(preset)
            Assert.Empty(Said)
            Assert.True(IO.File.Exists(P("a.LKD")))
            Assert.False(IO.File.Exists(P("a.jpg")))
            ' The link row records its target in C13 as "/sub", the subfolder under D.
            Assert.Equal("/sub", Row("a.LKD").Cells("C13").Value)
        Finally
            If opened Then
                W2.Close()
                Pump(100)
            End If
        End Try
    End Sub

    <Fact>
    Public Sub BlockAcrossFoldersJoinsTheChosenFolder()
        IO.Directory.CreateDirectory(P("S"))
        MakeImage(P("S", "d.jpg"), 20, 20, Color.Green)
        ' S is saved first and D second, so D is the open folder once the loop ends.
        For Each fd In {P("S"), D}
            ShowImages(fd)
            Menu("Dir構成isb保存")
        Next
        ' What MultiDIR hands back when this folder and S are ticked (its OK button).
        W.MDIRF = 1
        ' The three lists run in parallel, with index 0 for D and index 1 for S: the names, the
        ' full paths, and one code each.
        W.ListBox1.Items.Clear()
        W.ListBox2.Items.Clear()
        W.ListBox5.Items.Clear()
        W.ListBox1.Items.AddRange({IO.Path.GetFileName(D), "S"})
        W.ListBox2.Items.AddRange({D, P("S")})
        W.ListBox5.Items.AddRange({"0001_0000", "0001_0000"})
        W.TC.SelectedIndex = 0
        Pump(100)
        W.TC.SelectedIndex = 1
        Pump(300)
        Try
            Dim sel = Sub(n As String)
                          ' PIC numbering starts at 1 where rows start at 0: row 0 is PIC(1).
                          Dim k = Row(n).Index + 1
                          CallMember(W, "PIC_MouseDown", W.PIC(k), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                          CallMember(W, "PIC_MouseUp", W.PIC(k), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                      End Sub
            sel("a.jpg")
            sel("d.jpg")
            Dim listed As New List(Of String)
            WhenShown(Of MDIR選択)(Sub(m)
                                     listed.AddRange(m.ListBox1.Items.Cast(Of String))
                                     ' Picks the second listed folder and confirms.
                                     m.ListBox1.SelectedIndex = 1
                                     m.Button1.PerformClick()
                                 End Sub)
            Menu("BLK登録")
            Assert.Equal(2, listed.Count)
            ' The block number MBNO matches d.jpg, and a.jpg now shares both C16 and C02 with it.
            Assert.Equal(Row("d.jpg").Cells("C16").Value, W.MBNO)
            Assert.Equal(Row("a.jpg").Cells("C16").Value, Row("d.jpg").Cells("C16").Value)
            Assert.Equal(Row("a.jpg").Cells("C02").Value, Row("d.jpg").Cells("C02").Value)
            Assert.Empty(Said)
        Finally
            ' The selection and MDIRF are reset in Finally so the next test starts without the
            ' multi-folder state.
            Menu("選択解除")
            W.MDIRF = 0
        End Try
    End Sub

End Class
