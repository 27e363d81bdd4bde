' Handles the mouse and drag-and-drop on one pane's grid of thumbnail picture boxes and their
' panels: wheel scrolling, press-move-release tracking that tells a click selection from a file
' drag, double-click that follows link entries to another folder, and drops onto a thumbnail. The
' handlers share form-level fields rather than passing values: MSBTN and DRGKEY hold the button
' and modifier from the press, MSX and MSY the start point, MSMF and MSMVF the movement stage, and
' MDRAG, MDCOPY and DRGNO the drag. A press must come first, since MouseDown arms MSMF, MouseMove
' advances it, and MouseUp selects only if no movement was recorded. Every picture handler finds
' its thumbnail number from the control name past its first three characters and its grid row as
' Int((number - 1) / WDBIC(窓NO)).
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing happens unless VSBASE is visible. VSBCF is 4 only while this handler sets VSB.Value
    ''' and goes back to 0 after. A step is half of PNLYC: with VSB.Value 10 and PNLYC 5, an upward
    ''' turn gives 10 - 2.5 = 7.5, which the Integer assignment rounds to 8.
    ''' </summary>
    Private Sub PBASE_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBASE.MouseWheel
        Dim IX1 As Integer
        IX1 = VSB.Value
        If VSBASE.Visible = True Then
            VSBCF = 4
            If e.Delta > 0 Then
                ' Result is kept at least 1 and then inside the scrollbar range, since setting
                ' VSB.Value outside Minimum..Maximum throws.
                IX1 = IX1 - PNLYC / 2
                If IX1 < 1 Then
                    IX1 = 1
                End If
                If IX1 < VSB.Minimum Then
                    IX1 = VSB.Minimum
                End If
                If IX1 > VSB.Maximum Then
                    IX1 = VSB.Maximum
                End If
                VSB.Value = IX1
            Else
                IX1 = IX1 + PNLYC / 2
                ' Caps the top row so the last page still fills the pane: with TROWC 40 and PNLYC
                ' 6 the top row can be at most 35.
                If IX1 > (TROWC - PNLYC + 1) Then
                    IX1 = (TROWC - PNLYC + 1)
                End If
                If IX1 < VSB.Minimum Then
                    IX1 = VSB.Minimum
                End If
                If IX1 > VSB.Maximum Then
                    IX1 = VSB.Maximum
                End If
                If VSB.Value <= VSB.Maximum Then
                    VSB.Value = IX1
                Else
                    VSB.Value = VSB.Maximum
                End If
            End If
            VSBCF = 0
        End If
    End Sub
    ''' <summary>
    ''' Left maps to MSBTN 1, right to 2, any other button to 0. The modifier checks run in order
    ''' and each overwrites the last, so Alt beats Shift beats Control: Ctrl+Shift gives DRGKEY 2.
    ''' </summary>
    Private Sub PIC_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'MOUSE DOWN ｼｮﾘ
        MSBTN = 0
        DRGKEY = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MSBTN = 2
        End If
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            DRGKEY = 1
        End If
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            DRGKEY = 2
        End If
        If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            DRGKEY = 3
        End If
        ' Screen cursor minus the form's location and fixed offsets. MouseMove takes its point the
        ' same way and uses only the difference, so the offsets cancel out.
        MSX = System.Windows.Forms.Cursor.Position.X - Me.Location.X - 16
        MSY = System.Windows.Forms.Cursor.Position.Y - Me.Location.Y - 72
        ' Saves the current selection values of this window so they are kept as they were at the
        ' press.
        SELNBAK(窓NO) = SELN(窓NO)
        SELNBBK(窓NO) = SELNB(窓NO)
        SELNABK(窓NO) = SELNA(窓NO)
        ' MSMF 1 arms MouseMove tracking, and MSMVF 0 marks that no drag movement has been seen
        ' yet.
        MSMF = 1
        MSMVF = 0
    End Sub
    ''' <summary>
    ''' The Do loop is a breakable block that runs at most once. A release selects only when
    ''' MouseMove never reached stage 2 and the press was the left button.
    ''' </summary>
    Private Sub PIC_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'MOUSE UP ｼｮﾘ
        Dim PICNM As String
        PICNM = ""
        Do
            If MSMVF <> 0 Then
                Exit Do
            End If
            Select Case MSBTN
                Case 1
                Case 2
                    Exit Do
                Case Else
                    Exit Do
            End Select
            処理中表示()
            PICNM = CType(sender, PictureBox).Name
            ' A control named "PIC12" gives 12, and with WDBIC(窓NO) 5 the row is Int(11 / 5) = 2,
            ' counting from 0.
            SELNA(窓NO) = Val(Microsoft.VisualBasic.Right(PICNM, Len(PICNM) - 3))
            SELNC(窓NO) = Int((SELNA(窓NO) - 1) / WDBIC(窓NO))
            ' A double-click let in by 処理中表示's DoEvents has cleared MSBTN and may have opened
            ' another folder: then this release selects nothing.
            If MSBTN = 1 Then BUFF_INPPIC(SELNC(窓NO), SELNA(窓NO))
            処理中消去()
            Exit Do
        Loop
        ' Whatever path was taken, the press state is cleared so the next move or release does
        ' nothing until a new press.
        MSBTN = 0
        MSMF = 0
        MDRAG = 0
        DRGNO = 0
    End Sub
    ''' <summary>
    ''' Follows the link behind a double-clicked thumbnail by changing a folder list's path.
    ''' FileCHK's result chooses the kind of link, and types 1 and 2 do nothing.
    ''' </summary>
    Private Sub PIC_DoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim PICNM As String
        Dim ULPTH As String
        Dim hDir As String, LKDR As String, dt As String
        Dim C01 As Integer, C02 As Integer, PICNO As Integer
        ' Under Mono the double-click comes at the second press, so its release would still
        ' select, on the folder the link opened; it is cleared here as well as at the end.
        MSBTN = 0
        MSMF = 0
        PICNM = CType(sender, PictureBox).Name
        SELNA(窓NO) = Val(Microsoft.VisualBasic.Right(PICNM, Len(PICNM) - 3))
        SELNC(窓NO) = Int((SELNA(窓NO) - 1) / WDBIC(窓NO))
        ' Int floors, so a picture number of 0 gives Int(-1 / 5) = -1 and leaves here.
        If SELNC(窓NO) < 0 Then
            Exit Sub
        End If
        If SELNA(窓NO) < 0 Then
            Exit Sub
        End If
        ' BBTBL's T02 column gives the BUFF row of the first picture in this grid row, and PICNO
        ' is the column inside the row: number 12, row 2, width 5 gives 12 - 10 - 1 = 1, so C01 =
        ' C02 + 1.
        C02 = BBTBL.Item("T02", BADR1 + SELNC(窓NO)).Value
        PICNO = SELNA(窓NO) - SELNC(窓NO) * WDBIC(窓NO) - 1      'ｾﾙ指定ﾎﾟｲﾝﾀｾｯﾄ
        C01 = C02 + PICNO
        ' BUFF column 3 holds the file name, column 13 the stored target path, column 16 an index
        ' into ListBox4.
        ULPTH = BUFF.Item(3, C01).Value 'ﾌｧｲﾙ名ｾｯﾄ
        Select Case FileCHK(ULPTH)
            Case 1
            Case 2
            Case 5, 6, 7   'LNK,LKB,LKF ﾌｧｲﾙ
                ' With 連動F set and window 2 open, the link opens in 窓2, but only when its TABP is
                ' above 1; otherwise this branch does nothing and only the selection clearing
                ' below runs.
                If 連動F > 0 And WOPENF(2) > 0 Then
                    If 窓2.TABP > 1 Then
                        If Len(BUFF.Item(13, C01).Value) > 0 Then
                            hDir = LastDIR(BUFF.Item(13, C01).Value)
                            ' Mid starting 3 from the end takes two characters, so "x.LKD" yields
                            ' "LK"; only link names whose extension starts with "LK" are followed.
                            If Mid(ULPTH, Len(ULPTH) - 2, 2) = "LK" Then
                                LKFNAME = hDir + Microsoft.VisualBasic.Right(ULPTH, 4)
                                Dim linkSaki As String
                                ' A relative stored path is resolved against FileListBox2's
                                ' folder, or against the ListBox4 entry named by BUFF column 16
                                ' when MDIRF is set.
                                linkSaki = FileListBox2.Path
                                If MDIRF > 0 Then
                                    linkSaki = ListBox4.Items(BUFF.Item(16, C01).Value)
                                End If
                                If Microsoft.VisualBasic.Right(ULPTH, 3) = "LKD" Then
                                    ' A leading "\" or "/" makes the stored path relative to linkSaki;
                                    ' otherwise it is used as is.
                                    If Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, 1) = "\" Or Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, 1) = "/" Then
                                        ' The last Len(hDir) + 1 characters, the separator and
                                        ' hDir, are cut from the stored path. For LKD they are put
                                        ' back after a "\", so the target is the folder itself;
                                        ' for LKB and LKF it is the parent folder.
                                        LKDIR = linkSaki + Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, Len(BUFF.Item(13, C01).Value) - Len(hDir) - 1) + "\" + hDir
                                    Else
                                        LKDIR = Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, Len(BUFF.Item(13, C01).Value) - Len(hDir) - 1) + "\" + hDir
                                    End If
                                Else
                                    If Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, 1) = "\" Or Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, 1) = "/" Then
                                        LKDIR = linkSaki + Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, Len(BUFF.Item(13, C01).Value) - Len(hDir) - 1)
                                    Else
                                        LKDIR = Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, Len(BUFF.Item(13, C01).Value) - Len(hDir) - 1)
                                    End If
                                End If
                                連動無効F = 1
                                ' Dir with the Directory attribute returns a non-empty name when
                                ' the path exists, otherwise the "link target not found" message
                                ' is shown.
                                If Dir(LKDIR, FileAttribute.Directory) <> "" Then
                                    PDIR(2) = LKDIR
                                    窓2.DirListBox1.Path = PDIR(2)
                                Else
                                    MsgBox("リンク先が見つかりません")
                                End If
                                連動無効F = 0
                            Else
                                MsgBox("リンク先設定が不正です")
                            End If
                        Else
                            MsgBox("リンク先が設定されてません")
                        End If
                    End If
                Else
                    ' Same resolution as above, but the target opens in this window's own
                    ' directory list and PDIR slot.
                    If Len(BUFF.Item(13, C01).Value) > 0 Then
                        hDir = LastDIR(BUFF.Item(13, C01).Value)
                        If Mid(ULPTH, Len(ULPTH) - 2, 2) = "LK" Then
                            LKFNAME = hDir + Microsoft.VisualBasic.Right(ULPTH, 4)
                            Dim linkSaki As String
                            linkSaki = FileListBox2.Path
                            If MDIRF > 0 Then
                                linkSaki = ListBox4.Items(BUFF.Item(16, C01).Value)
                            End If
                            If Microsoft.VisualBasic.Right(ULPTH, 3) = "LKD" Then
                                If Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, 1) = "\" Or Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, 1) = "/" Then
                                    LKDIR = linkSaki + Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, Len(BUFF.Item(13, C01).Value) - Len(hDir) - 1) + "\" + hDir
                                Else
                                    LKDIR = Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, Len(BUFF.Item(13, C01).Value) - Len(hDir) - 1) + "\" + hDir
                                End If
                            Else
                                If Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, 1) = "\" Or Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, 1) = "/" Then
                                    LKDIR = linkSaki + Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, Len(BUFF.Item(13, C01).Value) - Len(hDir) - 1)
                                Else
                                    LKDIR = Microsoft.VisualBasic.Left(BUFF.Item(13, C01).Value, Len(BUFF.Item(13, C01).Value) - Len(hDir) - 1)
                                End If
                            End If
                            dt = Dir(LKDIR, FileAttribute.Directory)
                            If Dir(LKDIR, FileAttribute.Directory) <> "" Then
                                PDIR(窓NO) = LKDIR
                                DirListBox1.Path = PDIR(窓NO)
                            Else
                                MsgBox("リンク先が見つかりません")
                            End If
                        Else
                            MsgBox("リンク先設定が不正です")
                        End If
                    Else
                        MsgBox("リンク先が設定されてません")
                    End If
                End If
                ' The selection is cleared after following the link, except for LKB and LKF names.
                If Microsoft.VisualBasic.Right(ULPTH, 3) <> "LKB" And Microsoft.VisualBasic.Right(ULPTH, 3) <> "LKF" Then
                    選択解除()
                End If
            Case 8   'ULD　ﾌｧｲﾙ
                ' Strips the 4-character extension and checks that the rest is a subfolder; Dir
                ' returns only the bare name, so it is compared with the stripped name.
                If Dir(FileListBox1.Path & "\" & Microsoft.VisualBasic.Left(ULPTH, Len(ULPTH) - 4), FileAttribute.Directory) = Microsoft.VisualBasic.Left(ULPTH, Len(ULPTH) - 4) Then
                    PDIR(窓NO) = FileListBox2.Path & "\" & Microsoft.VisualBasic.Left(ULPTH, Len(ULPTH) - 4)
                    DirListBox1.Path = PDIR(窓NO)
                    FileListBox1.Path = PDIR(窓NO)
                Else
                    MsgBox("リンク先が見つかりません")
                End If
                選択解除()
            Case 9   'LKD　ﾌｧｲﾙ
                ' Takes the name after its first 10 characters and before its last 4: a
                ' 30-character name gives characters 11 to 26.
                If Dir(FileListBox1.Path & "\" & Mid(ULPTH, 11, Len(ULPTH) - 14), FileAttribute.Directory) = Mid(ULPTH, 11, Len(ULPTH) - 14) Then
                    PDIR(窓NO) = FileListBox2.Path & "\" & Mid(ULPTH, 11, Len(ULPTH) - 14)
                    DirListBox1.Path = PDIR(窓NO)
                    FileListBox1.Path = PDIR(窓NO)
                Else
                    MsgBox("リンク先が見つかりません")
                End If
                選択解除()
        End Select
        ' Clears drag and press state and both link fields so the release that follows does not
        ' start a selection or drag.
        MSBTN = 0
        MSMF = 0
        MDRAG = 0
        DRGNO = 0
        LKFNAME = ""
        LKDIR = ""
    End Sub
    ''' <summary>
    ''' Stage 1 records the thumbnail under the pointer and moves to stage 2 past 10 pixels on
    ''' either axis. Stage 2 sets MSMVF so the release will not select, and past 50 pixels starts a
    ''' file drag if the left button is held and INSEL is above 0.
    ''' </summary>
    Private Sub PIC_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'MOUSE MOVE  ﾄﾞﾗｯｸﾞ
        Dim PICNM As String = ""
        Dim MX As Integer
        Dim MY As Integer
        Dim effects As DragDropEffects
        MX = System.Windows.Forms.Cursor.Position.X - Me.Location.X - 16
        MY = System.Windows.Forms.Cursor.Position.Y - Me.Location.Y - 72
        Select Case MSMF
            Case 0
                Exit Sub
            Case 1
                PICNM = CType(sender, PictureBox).Name
                SELNA(窓NO) = Val(Microsoft.VisualBasic.Right(PICNM, Len(PICNM) - 3))
                If Math.Abs(MSX - MX) > 10 Or Math.Abs(MSY - MY) > 10 Then
                    MSMF = 2
                End If
            Case 2
                MSMVF = 1
                If Math.Abs(MSX - MX) > 50 Or Math.Abs(MSY - MY) > 50 Then
                    If MSBTN = 1 Then
                        If e.Button = Windows.Forms.MouseButtons.Left Then
                            If INSEL > 0 Then
                                MDRAG = 1
                                ' MDRAG carries the source window's DIRF kind, or 1 for a plain
                                ' folder, so DragEnter on the target can pick copy or move.
                                If DIRF(窓NO) > 0 Then
                                    MDRAG = DIRF(窓NO)
                                End If
                                DRGKEY = 0
                                MDCOPY = 0
                                DRGNO = 窓NO
                                FILEL_SET()
                                Dim data As New DataObject(DataFormats.FileDrop, filesL)
                                ' DoDragDrop returns only when the drop ends, with filesL filled
                                ' by FILEL_SET just before.
                                effects = PIC(SELNA(窓NO)).DoDragDrop(data, DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Link Or DragDropEffects.Scroll)
                            End If
                        End If
                        ' Reset whether or not a drag started, so further moves and the release
                        ' are ignored until the next press.
                        MSBTN = 0
                        MSMF = 0
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Runs the press bookkeeping of MouseDown, but a left click on a panel selects at once.
    ''' PIC_SRCH maps the panel name to a picture number, or -1 for none.
    ''' </summary>
    Private Sub PICA_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'ｸﾘｯｸ ｼｮﾘ  ﾊﾟﾈﾙ
        Dim PICNM As String
        Dim PANEL_NM As String
        Dim PNLNO As Integer
        MSBTN = 0
        DRGKEY = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MSBTN = 2
        End If
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            DRGKEY = 1
        End If
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            DRGKEY = 2
        End If
        If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            DRGKEY = 3
        End If
        MSX = System.Windows.Forms.Cursor.Position.X - Me.Location.X - 16
        MSY = System.Windows.Forms.Cursor.Position.Y - Me.Location.Y - 72
        Select Case MSBTN
            Case 1
                PANEL_NM = CType(sender, Panel).Name
                PNLNO = PIC_SRCH(PANEL_NM, 窓NO)
                If PNLNO > -1 Then
                    処理中表示()
                    ' Building "PIC" plus the number and parsing it back yields PNLNO again, then
                    ' the row follows as in MouseUp.
                    PICNM = "PIC" & PNLNO
                    SELNA(窓NO) = Val(Microsoft.VisualBasic.Right(PICNM, Len(PICNM) - 3))
                    SELNC(窓NO) = Int((SELNA(窓NO) - 1) / WDBIC(窓NO))
                    BUFF_INPPIC(SELNC(窓NO), SELNA(窓NO))
                    処理中消去()
                End If
            Case 2
        End Select
        MSBTN = 0
        MSMF = 0
        MDRAG = 0
        DRGNO = 0
    End Sub
    ''' <summary>
    ''' Recounts the rows marked in column C08 into INSEL and fills filesL with one full path for
    ''' each of them, in BUFF row order. Nothing is rebuilt unless INSEL was above 0 on entry.
    ''' </summary>
    Sub FILEL_SET()
        Dim i As Integer
        Dim DELS As String = ""
        Dim DELF As String = ""
        Dim ULPTH As String
        Dim ULNB As Integer
        If INSEL > 0 Then
            INSEL = 0
            For i = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C08", i).Value > 0 Then
                    INSEL = INSEL + 1
                End If
            Next
            filesL = Nothing
            ' Resizing Nothing creates a fresh array of INSEL elements, so no earlier paths
            ' survive.
            Array.Resize(filesL, INSEL)
            ULNB = 0
            ULPTH = ""
            For i = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C08", i).Value > 0 Then
                    If DIRF(窓NO) < 2 Then
                        ' For DIRF below 2 the path is the ListBox4 folder indexed by column C17,
                        ' plus the file name from C03.
                        DELS = ListBox4.Items(BUFF.Item("C17", i).Value)
                        DELF = BUFF.Item("C03", i).Value
                        ULPTH = DELS & "\" & DELF
                    Else
                        Dim picNo As Integer
                        picNo = CType(BUFF.Item("C01", i).Value, Integer)
                        ' For the stock store, picture 12345 gives "[0012345].jpg" inside
                        ' subfolder "0012000", since Int(12345 / 1000) * 1000 = 12000 padded to 7
                        ' digits.
                        DELF = "[" & Microsoft.VisualBasic.Right("0000000" & CStr(picNo), 7) & "].jpg"
                        DELS = Microsoft.VisualBasic.Right("0000000" & CStr(Int(picNo / 1000) * 1000), 7)
                        ULPTH = IMGDIR & "\Stock\" & DELS & "\" & DELF
                    End If
                    filesL(ULNB) = ULPTH
                    ULNB = ULNB + 1
                End If
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Gives input focus to the thumbnail under the pointer, found from its name as in the other
    ''' handlers.
    ''' </summary>
    Private Sub PIC_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim PICNM As String = CType(sender, PictureBox).Name
        Dim PICNO As Integer
        PICNO = Val(Microsoft.VisualBasic.Right(PICNM, Len(PICNM) - 3))
        PIC(PICNO).Select()
    End Sub
    Private Sub PIC_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) 'DRAG ｴﾝﾀｰ
        MDCOPY = 0
        DRGKEY = 0
        ' The bit tests run in order and each overwrites the last: KS 9 gives DRGKEY 1, and KS 13
        ' passes all three tests and ends as 3.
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
        ' Only file lists are taken. Move is the default and DRGKEY 2 turns it into Copy; then the
        ' drag source kind MDRAG, 0 when no drag began here, and this window's DIRF choose the
        ' effect, with MDCOPY set to 1 wherever Copy is chosen.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Move
            If DRGKEY = 2 Then
                e.Effect = DragDropEffects.Copy
                MDCOPY = 1
            End If
            Select Case MDRAG
                Case 0
                    Select Case DIRF(窓NO)
                        Case 0
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 1
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 2
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 3
                            ' A DIRF 3 window refuses drops from source kinds 0 and 1.
                            e.Effect = DragDropEffects.None
                    End Select
                Case 1
                    Select Case DIRF(窓NO)
                        Case 0
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 1
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 2
                            If DRGKEY = 2 Then
                                e.Effect = DragDropEffects.Copy
                                MDCOPY = 1
                            End If
                        Case 3
                            e.Effect = DragDropEffects.None
                    End Select
                ' From source kind 2 the drop always copies, except into a DIRF 2 window, where it
                ' moves.
                Case 2
                    Select Case DIRF(窓NO)
                        Case 0
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 1
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 2
                            e.Effect = DragDropEffects.Move
                            MDCOPY = 0
                        Case 3
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                    End Select
                ' From source kind 3 a DIRF 3 window keeps the effect set above and a DIRF 2
                ' window refuses.
                Case 3
                    Select Case DIRF(窓NO)
                        Case 3
                        Case 0
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 1
                            e.Effect = DragDropEffects.Copy
                            MDCOPY = 1
                        Case 2
                            e.Effect = DragDropEffects.None
                    End Select
            End Select
            ' Runs after the effect and MDCOPY are settled.
            DRAGCOPYSET(e)
        End If
    End Sub
    Private Sub PIC_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) 'DRAG ドロップ
        Dim PICNM As String
        Dim s() As String = Nothing
        ' s receives the dropped paths.
        s = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        MDROP = 1
        ' The drag fields are copied into their W counterparts before DROP_EXEC runs.
        WDRGNO = DRGNO   'DRAG元窓NO
        WMDRAG = MDRAG
        WMDCOPY = MDCOPY
        WMDROP = MDROP
        PICNM = CType(sender, PictureBox).Name
        ' The target thumbnail and its row are worked out as for a click, so DROP_EXEC sees where
        ' the files were dropped.
        SELNA(窓NO) = Val(Microsoft.VisualBasic.Right(PICNM, Len(PICNM) - 3))
        SELNC(窓NO) = Int((SELNA(窓NO) - 1) / WDBIC(窓NO))
        DROP_EXEC(1, s)
    End Sub

End Class
