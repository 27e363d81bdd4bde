' Handles mouse clicks, double-clicks, hover and drag-and-drop on a form's grid of picture boxes
' named PIC plus a cell number, with WDBIC cells per row and the data held in the BUFF grid.
' PIC_MouseDown records the button, the modifier and the position, and arms MSMF. PIC_MouseMove
' advances MSMF and sets MSMVF once the pointer moves, so PIC_MouseUp selects through BUFF_INPPIC
' only for a still click, while a longer move with selected items starts a file drag that
' FILEL_SET builds. Double-clicks follow link entries to folders by changing a directory list's
' path, and incoming file drops get their effect in PIC_DragEnter and go to DROP_EXEC in
' PIC_DragDrop. The shared flags are reset at the end of each gesture so the next press starts
' from zero.
Option Strict Off
Option Explicit On


Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    '連動無効フラグ
    'MOUSE BUTTON INSEL DRAG
    Private Sub PIC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The press starts the click/drag sequence: MSBTN becomes 1 for left, 2 for right and 0
        ' otherwise, and DRGKEY records the modifier; the checks run Ctrl, Shift, Alt, so the last
        ' match wins, e.g. Ctrl+Alt gives 3.
        MSBTN = 0
        DRGKEY = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MSBTN = 2
        End If
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            'Ctrlキーが押されているか調べる
            DRGKEY = 1
        End If
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            'Shiftキーが押されているか調べる
            DRGKEY = 2
        End If
        If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            'Alt?????????????????????????????
            DRGKEY = 3
        End If
        ' The press point is the screen cursor minus the form's location and fixed 16/72 offsets;
        ' MouseMove uses the same formula, so only the difference between the two matters.
        MSX = Windows.Forms.Cursor.Position.X - Me.Location.X - 16
        MSY = Windows.Forms.Cursor.Position.Y - Me.Location.Y - 72
        ' This window's selection values are copied to the BK arrays before the gesture can change
        ' them.
        SELNBAK(窓NO) = SELN(窓NO)
        SELNBBK(窓NO) = SELNB(窓NO)
        SELNABK(窓NO) = SELNA(窓NO)
        ' MSMF = 1 arms MouseMove and MSMVF = 0 marks that no drag has happened yet; MouseUp only
        ' selects while MSMVF stays 0.
        MSMF = 1
        MSMVF = 0
    End Sub
    Private Sub PIC_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim W1 As String
        W1 = ""
        ' A release after the pointer passed the drag threshold (MSMVF = 1) selects nothing; the
        ' right button (MSBTN = 2) does nothing either way.
        If MSMVF = 0 Then
            Select Case True
                Case MSBTN = 1
                    '選択
                    処理中表示()
                    W1 = CType(sender, PictureBox).Name
                    ' The cell number is the box name after its first three characters, e.g. PIC7
                    ' gives 7; SELNC is then the zero-based grid row with WDBIC cells per row,
                    ' e.g. (7 - 1) / 3 truncates to row 2.
                    SELNA(窓NO) = Val(Strings.Right(W1, Len(W1) - 3))
                    SELNC(窓NO) = Int((SELNA(窓NO) - 1) / WDBIC(窓NO))
                    ' A double-click let in by 処理中表示's DoEvents has cleared MSBTN and may have
                    ' opened another folder: then this release selects nothing.
                    If MSBTN = 1 Then BUFF_INPPIC(SELNC(窓NO), SELNA(窓NO))
                    処理中消去()
                Case MSBTN = 2
            End Select
        End If
        ' Press and drag state are cleared on every release, moved or not.
        MSBTN = 0
        MSMF = 0
        MDRAG = 0
        DRGNO = 0
    End Sub

    ''' <summary>
    ''' Opens the target of the double-clicked cell: link kinds 7, 5 and 6 move a directory list to
    ''' the link's folder, kinds 8 and 9 open a folder named inside the cell's name, and kinds 1 and
    ''' 2 do nothing.
    ''' </summary>
    Private Sub PIC_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim W1 As String
        Dim B1 As Integer
        Dim B2 As String
        ' Under Mono the double-click comes at the second press, so its release would still
        ' select, on the folder the link opened; it is cleared here as well as at the end.
        MSBTN = 0
        MSMF = 0
        W1 = CType(sender, PictureBox).Name
        SELNA(窓NO) = Val(Strings.Right(W1, Len(W1) - 3))
        SELNC(窓NO) = Int((SELNA(窓NO) - 1) / WDBIC(窓NO))
        ' Stops on a row or cell number below zero before they index BBTBL and BUFF.
        If SELNC(窓NO) < 0 Then Exit Sub
        If SELNA(窓NO) < 0 Then Exit Sub
        ' BBTBL column T02, offset by BADR1, gives the BUFF row of the first cell in this grid
        ' row; B9 adds the column within the row, e.g. cell 7 with 3 per row is row 2 and 7 - 6 -
        ' 1 = column 0.
        B1 = BBTBL.Item("T02", BADR1 + SELNC(窓NO)).Value
        Dim B9 As Integer
        Dim Ba As Integer
        B9 = SELNA(窓NO) - SELNC(窓NO) * WDBIC(窓NO) - 1
        Ba = B1 + B9
        ' BUFF column 3 holds the cell's name, and FileCHK classifies it.
        B2 = BUFF.Item(3, Ba).Value
        Select Case FileCHK(B2)
            Case 1
                'フォルダ
            Case 2
                'フォルダ
            Case 7, 5, 6
                'FILE2処理
                If 連動F > 0 And WOPENF(1) > 0 Then
                    ' In linked mode with window 1 open, the link is followed in window 1's
                    ' directory list, and only when window 1's TABP is above 1; otherwise the Else
                    ' branch follows it in this form's own list.
                    If 窓1.TABP > 1 Then
                        'リンク有り
                        If Len(BUFF.Item(13, Ba).Value) > 0 Then
                            Dim LPATH As String
                            ' Column 13 holds the link target; LastDIR gives the part kept as
                            ' LPATH, which forms LKFNAME and is added back for LKD links.
                            LPATH = LastDIR(BUFF.Item(13, Ba).Value)
                            ' Mid from Len - 2 for 2 characters reads the third- and second-last
                            ' characters, e.g. a 7-character name ending "LKD" gives "LK", so only
                            ' names ending in LK plus one character pass.
                            If Mid(B2, Len(B2) - 2, 2) = "LK" Then
                                LKFNAME = LPATH & Strings.Right(B2, 4)
                                Dim DIRX As String
                                ' Targets starting with a slash are based on FileListBox2's
                                ' folder, or, with MDIRF set, on the ListBox4 entry indexed by the
                                ' row's column 16.
                                DIRX = FileListBox2.Path
                                If MDIRF > 0 Then
                                    DIRX = ListBox4.Items(BUFF.Item(16, Ba).Value)
                                End If
                                If Strings.Right(B2, 3) = "LKD" Then
                                    If Strings.Left(BUFF.Item(13, Ba).Value, 1) = "\" Or Strings.Left(BUFF.Item(13, Ba).Value, 1) = "/" Then
                                        ' A value starting with "\" or "/" is taken as relative and
                                        ' prefixed with DIRX; the last Len(LPATH) + 1 characters
                                        ' are cut and LPATH is added back, so LKD keeps the full
                                        ' path while other link kinds point one level up.
                                        LKDIR = DIRX & Strings.Left(BUFF.Item(13, Ba).Value, Len(BUFF.Item(13, Ba).Value) - Len(LPATH) - 1) & "\" & LPATH
                                    Else
                                        ' Example: a 9-character target with a 4-character LPATH
                                        ' keeps its first 4 characters before LPATH is appended.
                                        LKDIR = Strings.Left(BUFF.Item(13, Ba).Value, Len(BUFF.Item(13, Ba).Value) - Len(LPATH) - 1) & "\" & LPATH
                                    End If
                                Else
                                    If Strings.Left(BUFF.Item(13, Ba).Value, 1) = "\" Or Strings.Left(BUFF.Item(13, Ba).Value, 1) = "/" Then
                                        LKDIR = DIRX & Strings.Left(BUFF.Item(13, Ba).Value, Len(BUFF.Item(13, Ba).Value) - Len(LPATH) - 1)
                                    Else
                                        LKDIR = Strings.Left(BUFF.Item(13, Ba).Value, Len(BUFF.Item(13, Ba).Value) - Len(LPATH) - 1)
                                    End If
                                End If
                                連動無効F = 1
                                ' Dir with the Directory attribute returns an empty string for a
                                ' missing folder, so only an existing folder is assigned; 連動無効F is
                                ' held at 1 around this change to window 1's list and reset
                                ' afterwards.
                                If Dir(LKDIR, FileAttribute.Directory) <> "" Then
                                    PDIR(1) = LKDIR
                                    窓1.DirListBox1.Path = PDIR(1)
                                Else
                                    MsgBox("リンク先が見つかりません")
                                End If
                                連動無効F = 0
                            Else
                                '未リンクファイル
                                MsgBox("リンク先設定が不正です")
                            End If
                        Else
                            ' Reached when the row's column 13 is empty.
                            MsgBox("リンク先が設定されてません")
                        End If
                    End If
                Else
                    ' Same link resolution as above, but the result goes to this window's PDIR
                    ' entry and DirListBox1, without setting 連動無効F.
                    If Len(BUFF.Item(13, Ba).Value) > 0 Then
                        Dim LPATH As String
                        LPATH = LastDIR(BUFF.Item(13, Ba).Value)
                        If Mid(B2, Len(B2) - 2, 2) = "LK" Then
                            LKFNAME = LPATH & Strings.Right(B2, 4)
                            Dim DIRX As String
                            DIRX = FileListBox2.Path
                            If MDIRF > 0 Then
                                DIRX = ListBox4.Items(BUFF.Item(16, Ba).Value)
                            End If
                            If Strings.Right(B2, 3) = "LKD" Then
                                If Strings.Left(BUFF.Item(13, Ba).Value, 1) = "\" Or Strings.Left(BUFF.Item(13, Ba).Value, 1) = "/" Then
                                    LKDIR = DIRX & Strings.Left(BUFF.Item(13, Ba).Value, Len(BUFF.Item(13, Ba).Value) - Len(LPATH) - 1) & "\" & LPATH
                                Else
                                    LKDIR = Strings.Left(BUFF.Item(13, Ba).Value, Len(BUFF.Item(13, Ba).Value) - Len(LPATH) - 1) & "\" & LPATH
                                End If
                            Else
                                If Strings.Left(BUFF.Item(13, Ba).Value, 1) = "\" Or Strings.Left(BUFF.Item(13, Ba).Value, 1) = "/" Then
                                    LKDIR = DIRX & Strings.Left(BUFF.Item(13, Ba).Value, Len(BUFF.Item(13, Ba).Value) - Len(LPATH) - 1)
                                Else
                                    LKDIR = Strings.Left(BUFF.Item(13, Ba).Value, Len(BUFF.Item(13, Ba).Value) - Len(LPATH) - 1)
                                End If
                            End If
                            If Dir(LKDIR, FileAttribute.Directory) <> "" Then
                                PDIR(窓NO) = LKDIR
                                DirListBox1.Path = PDIR(窓NO)
                            Else
                                MsgBox("リンク先が見つかりません")
                            End If
                        Else
                            '未リンクファイル
                            MsgBox("リンク先設定が不正です")
                        End If
                    Else
                        MsgBox("リンク先が設定されてません")
                    End If
                End If
                ' Selection is cleared after any link kind except LKB and LKF, which keep it.
                If Strings.Right(B2, 3) <> "LKB" And Strings.Right(B2, 3) <> "LKF" Then
                    選択解除()
                End If
            Case 8
                ' Kind 8: the name minus its last four characters is a folder; Dir returns that
                ' same name when it exists under FileListBox1's path, and the new path is then
                ' built from FileListBox2's path.
                If Dir(FileListBox1.Path & "\" & Strings.Left(B2, Len(B2) - 4), FileAttribute.Directory) = Strings.Left(B2, Len(B2) - 4) Then
                    PDIR(窓NO) = FileListBox2.Path & "\" & Strings.Left(B2, Len(B2) - 4)
                    DirListBox1.Path = PDIR(窓NO)
                    FileListBox1.Path = PDIR(窓NO)
                Else
                    MsgBox("リンク先が見つかりません")
                End If
                '選択初期化
                選択解除()

            ' Kind 9: the folder name sits inside the cell name after its first 10 and before its
            ' last 4 characters, e.g. a 20-character name yields characters 11 to 16; the check
            ' and the paths work as in kind 8.
            Case 9
                'LK? ADR TITLE
                If Dir(FileListBox1.Path & "\" & Mid(B2, 11, Len(B2) - 14), FileAttribute.Directory) = Mid(B2, 11, Len(B2) - 14) Then
                    PDIR(窓NO) = FileListBox2.Path & "\" & Mid(B2, 11, Len(B2) - 14)
                    DirListBox1.Path = PDIR(窓NO)
                    FileListBox1.Path = PDIR(窓NO)
                Else
                    MsgBox("リンク先が見つかりません")
                End If
                '選択初期化
                選択解除()
        End Select
        MSBTN = 0
        MSMF = 0
        MDRAG = 0
        DRGNO = 0
        ' LKFNAME and LKDIR hold values only during this handler and are emptied on exit.
        LKFNAME = ""
        LKDIR = ""
    End Sub

    ''' <summary>
    ''' Drives the press state: MSMF 0 ignores movement, 1 tracks the cell and becomes 2 past a
    ''' 10-pixel move, and 2 marks the gesture as a drag and starts drag-and-drop past 50 pixels.
    ''' </summary>
    Private Sub PIC_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim W1 As String
        Dim MX As Integer
        Dim MY As Integer
        W1 = ""
        ' Same formula as MouseDown, so MSX - MX is the distance from the press point.
        MX = Windows.Forms.Cursor.Position.X - Me.Location.X - 16
        MY = Windows.Forms.Cursor.Position.Y - Me.Location.Y - 72
        Select Case MSMF
            Case 0
                Exit Sub
            Case 1
                '取得中
                W1 = CType(sender, PictureBox).Name
                SELNA(窓NO) = Val(Strings.Right(W1, Len(W1) - 3))
                ' Either axis counts, e.g. 11 pixels right and 0 down moves to state 2.
                If Math.Abs(MSX - MX) > 10 Or Math.Abs(MSY - MY) > 10 Then
                    MSMF = 2
                End If
            Case 2
                ' Once in state 2, MouseUp will not select, even if no drag starts.
                MSMVF = 1
                If Math.Abs(MSX - MX) > 50 Or Math.Abs(MSY - MY) > 50 Then
                    If MSBTN = 1 Then
                        If e.Button = Windows.Forms.MouseButtons.Left Then
                            ' A drag starts only when INSEL counts at least one selected item.
                            If INSEL > 0 Then
                                'ドラッグ開始のセット
                                MDRAG = 1
                                ' MDRAG records the source kind for the drop side, 1 by default or
                                ' this window's DIRF when positive; DRGNO records the source
                                ' window.
                                If DIRF(窓NO) > 0 Then
                                    MDRAG = DIRF(窓NO)
                                End If
                                DRGKEY = 0
                                MDCOPY = 0
                                DRGNO = 窓NO
                                ' FILEL_SET fills filesL with the selected rows' paths, which the
                                ' drag carries as a file list.
                                FILEL_SET()
                                Dim data As New DataObject(DataFormats.FileDrop, filesL)
                                ' DoDragDrop blocks until the drop ends, with the current cell's
                                ' box as the drag source.
                                Dim dde As DragDropEffects = PIC(SELNA(窓NO)).DoDragDrop(data, DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Link Or DragDropEffects.Scroll)
                            End If
                        End If
                        ' Clearing MSBTN and MSMF ends the gesture, so further moves cannot start
                        ' a second drag; this also happens past 50 pixels when no drag was
                        ' started.
                        MSBTN = 0
                        MSMF = 0
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' A click on a cell's Panel records the button and modifier as MouseDown does, then with the
    ''' left button selects the picture that PIC_SRCH finds for the panel's name.
    ''' </summary>
    Private Sub PICA_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MSBTN = 0
        DRGKEY = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MSBTN = 2
        End If
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            'Ctrlキーが押されているか調べる
            DRGKEY = 1
        End If
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            'Shiftキーが押されているか調べる
            DRGKEY = 2
        End If
        If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            'Alt?????????????????????????????
            DRGKEY = 3
        End If
        MSX = Windows.Forms.Cursor.Position.X - Me.Location.X - 16
        MSY = Windows.Forms.Cursor.Position.Y - Me.Location.Y - 72
        Select Case True
            Case MSBTN = 1
                '選択
                Dim W1 As String
                Dim W2 As String
                Dim WX As Integer
                W2 = CType(sender, Panel).Name
                WX = PIC_SRCH(W2, 窓NO)
                ' PIC_SRCH returns -1 when no picture matches, and nothing is selected then.
                If WX > -1 Then
                    処理中表示()
                    W1 = "PIC" & WX
                    ' Building "PIC" & WX and reading past three characters gives SELNA = WX, the
                    ' same numbering as the box names.
                    SELNA(窓NO) = Val(Strings.Right(W1, Len(W1) - 3))
                    SELNC(窓NO) = Int((SELNA(窓NO) - 1) / WDBIC(窓NO))
                    BUFF_INPPIC(SELNC(窓NO), SELNA(窓NO))
                    処理中消去()
                End If
            Case MSBTN = 2
        End Select
        ' The press state is reset here at once instead of in a MouseUp.
        MSBTN = 0
        MSMF = 0
        MDRAG = 0
        DRGNO = 0
    End Sub
    'FILEL_SET
    Public Sub FILEL_SET()
        'ドラッグ用ファイルセット
        If INSEL > 0 Then
            ' INSEL is recounted from rows whose C08 is above 0 and filesL is sized to match, e.g.
            ' 3 marked rows give indices 0 to 2; without a prior selection nothing is rebuilt.
            INSEL = 0
            Dim I As Integer
            Dim i9 As String
            Dim ipath As String
            Dim ix As Integer
            Dim ir As Integer
            For I = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C08", I).Value > 0 Then
                    INSEL = INSEL + 1
                End If
            Next I
            ' Erase followed by ReDim Preserve yields a new array of INSEL slots, which is empty
            ' when the recount is 0.
            Erase filesL
            ReDim Preserve filesL(INSEL - 1)
            ir = 0
            ipath = ""
            ' The second pass fills slots in row order, with ir as the next free index.
            For I = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C08", I).Value > 0 Then
                    ' DIRF below 2 takes the row's folder (ListBox4 by C17) and the name in C03;
                    ' otherwise the path is built from the stock number in C01.
                    If DIRF(窓NO) < 2 Then
                        ' IMG以外
                        ipath = ListBox4.Items(BUFF.Item("C17", I).Value)
                        i9 = BUFF.Item("C03", I).Value
                        filesL(ir) = ipath & "\" & i9
                    Else
                        ix = BUFF.Item("C01", I).Value
                        ' The file name is the number padded to 7 digits in brackets and the
                        ' folder is the number rounded down to thousands, e.g. 1234 gives
                        ' [0001234].jpg in Stock\0001000.
                        i9 = "[" + Strings.Right("0000000" + CStr(ix), 7) + "].jpg"
                        ipath = Strings.Right("0000000" + CStr(Int(ix / 1000) * 1000), 7)
                        filesL(ir) = IMGDIR & "\Stock\" & ipath & "\" & i9
                    End If
                    ir = ir + 1
                End If
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Hovering gives focus to the box under the cursor, found by the number in its name.
    ''' </summary>
    Private Sub PIC_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim W1 As String
        Dim WN As Integer
        W1 = CType(sender, PictureBox).Name
        WN = Val(Strings.Right(W1, Len(W1) - 3))
        PIC(WN).Select()
    End Sub
    ' 図１の PictureBox1 にファイルのドラッグが入ってきた時
    Private Sub PIC_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' The drop side resets MDCOPY and DRGKEY, then codes DRAGKEYSTATE's bits: bit 8 gives 1,
        ' bits 1 and 4 give 2, and bits 1, 4 and 8 give 3; later tests win, so 13 gives 3.
        MDCOPY = 0
        DRGKEY = 0
        Dim KS As Integer = DRAGKEYSTATE(e)
        If (KS And 8) = 8 Then
            DRGKEY = 1
        End If
        If (KS And 5) = 5 Then
            DRGKEY = 2
        End If
        If (KS And 13) = 13 Then
            DRGKEY = 3
        End If
        ' Only file lists are handled; other data leaves the effect unchanged and skips
        ' DRAGCOPYSET.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' The default is Move, and DRGKEY 2 makes it Copy with MDCOPY = 1; the table below
            ' refines this by MDRAG, the source kind MouseMove set, and this window's DIRF.
            e.Effect = DragDropEffects.Move
            If DRGKEY = 2 Then
                e.Effect = DragDropEffects.Copy
                MDCOPY = 1
            End If
            ' For MDRAG 0 or 1 the result matches the default except DIRF 3, which refuses the
            ' drop; MDRAG 2 copies unless DIRF is 2, which moves; MDRAG 3 copies into DIRF 0 or 1,
            ' refuses DIRF 2 and keeps the default for DIRF 3.
            Select Case MDRAG
                Case 0
                    Select Case DIRF(窓NO)
                        Case 0
                            ' IMG以外
                            If DRGKEY = 2 Then
                                '＋　追加ドロップ(1:Long &H1 Drag/Drop効果:コピー)
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 1
                            ' STOCK
                            If DRGKEY = 2 Then
                                '＋　追加ドロップ (1:Long &H1 Drag/Drop効果:コピー)
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 2
                            ' ADDRESS
                            If DRGKEY = 2 Then
                                '＋　追加ドロップ
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 3
                            ' NO USE
                            e.Effect = Windows.Forms.DragDropEffects.None
                    End Select
                Case 1
                    Select Case DIRF(窓NO)
                        Case 0
                            ' IMG以外
                            If DRGKEY = 2 Then
                                '＋　追加ドロップ
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 1
                            ' STOCK
                            If DRGKEY = 2 Then
                                '＋　追加ドロップ
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 2
                            ' ADDRESS
                            If DRGKEY = 2 Then
                                '＋　追加ドロップ (1:Long &H1 Drag/Drop効果:コピー)
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 3
                            ' NO USE
                            e.Effect = Windows.Forms.DragDropEffects.None
                    End Select
                Case 2
                    Select Case DIRF(窓NO)
                        Case 0
                            ' IMG以外
                            '＋　追加ドロップ (1:Long &H1 Drag/Drop効果:コピー)
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 1
                            ' STOCK
                            '＋　追加ドロップ (1:Long &H1 Drag/Drop効果:コピー)
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 2
                            ' ADDRESS
                            '　移動ドロップ(2:Long &H2 Drag/Drop効果:移動)
                            e.Effect = DragDropEffects.Move
                            MDCOPY = 0
                        Case 3
                            ' NO USE
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                    End Select
                Case 3
                    Select Case DIRF(窓NO)
                        Case 0
                            ' IMG以外
                            '＋　追加ドロップ (1:Long &H1 Drag/Drop効果:コピー)
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 1
                            ' STOCK
                            '＋　追加ドロップ (1:Long &H1 Drag/Drop効果:コピー)
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 2
                            ' ADDRESS
                            e.Effect = Windows.Forms.DragDropEffects.None
                        Case 3
                            ' NO USE
                    End Select
            End Select
            ' DRAGCOPYSET runs after the effect is decided, with e carrying it.
            DRAGCOPYSET(e)
        End If
    End Sub

    ' 図１の PictureBox１上に ドロップされた瞬間
    Private Sub PIC_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim files() As String = Nothing
        Dim W1 As String
        ' The dropped paths arrive as a string array under the FileDrop format.
        files = DirectCast(e.Data.GetData(DataFormats.FileDrop, False), String())
        MDROP = 1         'PictureBox1.アクティブにする
        ' Source window, source kind and copy flag are copied into the W variables, together with
        ' MDROP = 1, before DROP_EXEC runs.
        WDRGNO = DRGNO
        WMDRAG = MDRAG
        WMDCOPY = MDCOPY
        WMDROP = MDROP
        W1 = CType(sender, PictureBox).Name
        ' The target cell and its row come from the box dropped on, in the same way as a click.
        SELNA(窓NO) = Val(Strings.Right(W1, Len(W1) - 3))
        SELNC(窓NO) = Int((SELNA(窓NO) - 1) / WDBIC(窓NO))
        ' DROP_EXEC takes the dropped file list with 1 as its first argument.
        DROP_EXEC(1, files)
    End Sub
End Class
