' Cleans up file names, writes the catalog (.isb) for each folder, passes selected images to
' another program, deletes selected images and switches layout formats for the main window's image
' grid. The shared grid BUFF holds one row per image. Column 3 is the file name, column 12 the
' catalog path, column 16 the folder index the image belongs to, column 17 the folder index it
' currently sits in, and C08 its selection order. ListBox4 maps folder indexes to paths. Saving
' copies each folder's rows into BKBUFF, moves files whose two folder indexes differ, and writes
' the rows through DBADDNEW_ISB; deletion zeroes the selected rows and rebuilds BUFF through
' BKBUFF.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Math
Imports Microsoft.VisualBasic

Partial Public Class 窓1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Scans FileListBox1 for names that FileCHK rates above zero, with codes 3 and 4 treated as
    ''' zero, and strips the characters ', ! and " from them. SW1 is fixed at 1, so every offending
    ''' file is renamed in place and the function returns 0. The branch that returns the count SW2
    ''' as an abort signal runs only if SW1 is 0.
    ''' </summary>
    Private Function FNAME_CHK() As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim Ci2 As Integer
        Dim SW1 As Integer
        Dim SW2 As Integer
        Dim SW3 As Integer
        Dim WK As String
        Dim WKZERO As String
        Dim Aik As Integer

        SW1 = 1
        SW2 = 0
        SW3 = 0

        For i2 = 0 To FileListBox1.Items.Count - 1
            Ci2 = 0

            WK = FileListBox1.Items(i2)
            Ci2 = FileCHK(WK)
            If Ci2 = 3 Or Ci2 = 4 Then
                Ci2 = 0
            End If

            If Ci2 > 0 Then
                Aik = 0
                WKZERO = ""
                ' Counts forbidden characters in Aik while building the name without them; for
                ' example a'b!.jpg gives Aik = 2 and WKZERO = ab.jpg.
                For i3 = 1 To Len(WK)
                    If Mid(WK, i3, 1) = "'" Or Mid(WK, i3, 1) = "!" Or Mid(WK, i3, 1) = Chr(34) Then
                        Aik = Aik + 1
                    Else
                        WKZERO = WKZERO & Mid(WK, i3, 1)
                    End If
                Next i3

                If Aik > 0 Then
                    SW2 = SW2 + 1
                    If SW1 = 1 Then
                        Rename(FileListBox1.Path & "\" & WK, FileListBox1.Path & "\" & WKZERO)
                    End If
                End If
            End If
        Next i2
        If SW2 > 0 Then
            If SW1 = 1 Then
                SW3 = 0
                MsgBox("File名の使用不可文字を削除して名前変更しました。" & SW2 & "件")
            Else
                SW3 = SW2
                MsgBox("File名に使用不可文字が含まれています。" & SW2 & "件 読込を中断します。")
            End If
        End If
        ' Refreshes the list so it shows the renamed entries.
        FileListBox1.Refresh()
        Return SW3
    End Function

    ''' <summary>
    ''' BK14退避 and BK14復帰(0, 0) bracket the save, so the grid state saved before sorting is restored
    ''' afterwards. 両窓BUFF連動 then brings both windows in line with the result.
    ''' </summary>
    Private Sub Dir構成isb保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dir構成isb保存ToolStripMenuItem.Click

        処理中表示()
        DSPSW = 1
        BK14退避()

        BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
        並FLG = 0
        WISB保存()

        BK14復帰(0, 0)
        両窓BUFF連動()

        FileListBox1.Refresh()
        FileListBox2.Refresh()
        STATUS表示()
        処理中消去()
        WSYSF = 1
    End Sub

    ''' <summary>
    ''' Saves every folder listed in ListBox4 in turn after SORT_EXE(20, 0) reorders BUFF. 並FLG is
    ''' kept in ZNO and restored afterwards so the ordering flag survives the save, and 順列表示(1) then
    ''' redisplays the order. DSPSW stays 1 during the loop and drops to 0 at the end.
    ''' </summary>
    Public Sub WISB保存()

        Dim ZNO As Integer
        Dim j As Integer


        ZNO = 並FLG

        WSYSF = 1
        DSPSW = 1
        Call SORT_EXE(20, 0)
        For j = 0 To ListBox4.Items.Count - 1
            ISB保存(j)
        Next j
        並FLG = ZNO
        順列表示(1)
        DSPSW = 0
        WSYSF = 1
    End Sub
    ''' <summary>
    ''' Writes the catalog for folder index NO. Rows of BUFF whose column 16 equals NO are copied
    ''' into BKBUFF, and BKBUFF row i is later written back to BUFF row FIDX + i. So the matching
    ''' rows must be contiguous in BUFF, starting at FIDX, the first match.
    ''' </summary>
    Public Sub ISB保存(ByVal NO As Integer)
        Dim i As Integer
        Dim WWW As String
        Dim CCC As String
        Dim EEE As String
        Dim WFN As String
        Dim WFN2 As String
        Dim j As Integer
        Dim FIDX As Integer
        Dim WPDIR As String
        WPDIR = ListBox4.Items(NO)

        退避BUFF初期設定()
        ' BKBUFFC counts the copied rows and indexes the row just added to BKBUFF.
        BKBUFFC = 0
        BKBUFFC = 0
        FIDX = -1
        For i = 0 To BUFF.Rows.Count - 1
            If BUFF(16, i).Value = NO Then
                If FIDX = -1 Then
                    FIDX = i
                End If
                BKBUFF.Rows.Add()
                j = 0
                ' Copies columns 0 through 17, the 18 columns this file works with.
                Do
                    BKBUFF(j, BKBUFFC).Value = BUFF(j, i).Value '全情報複写()
                    j = j + 1
                Loop Until j > 17
                BKBUFFC = BKBUFFC + 1
            End If
        Next i

        ' When _ISconfig.isb already exists, it is first backed up into ISVCatalog if that folder
        ' is present, and the database is cleared with DBCLR_ISB before the rows are rewritten.
        ' Without it, the catalog folder is emptied or created, made hidden, and a fresh
        ' _ISconfig.isb is copied from PRGDIR.
        If Dir(WPDIR & "\_ISconfig.isb", FileAttribute.Normal) = "_ISconfig.isb" Then
            'ISBﾌｧｲﾙあり
            If Dir(WPDIR & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                'ISVCatalog読込済
                FileCopy(WPDIR & "\_ISconfig.isb", WPDIR & "\ISVCatalog\_ISconfig.isb")
            End If
            FDIR = WPDIR
            FNAME = "_ISconfig.isb"
            DBCLR_ISB()
        Else
            If Dir(WPDIR & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                'ISVCatalog読込済
                If Dir(WPDIR & "\ISVCatalog\*.*", FileAttribute.Normal) <> "" Then
                    Kill(WPDIR & "\ISVCatalog\*.*")
                End If
            Else
                MkDir(WPDIR & "\ISVCatalog")
            End If
            ' The attributes are ORed, so the existing ones are kept while Hidden is added.
            Dim di As New DirectoryInfo(WPDIR & "\ISVCatalog")
            di.Attributes = di.Attributes Or FileAttributes.Hidden
            FileCopy(PRGDIR & "\_ISconfig.isb", WPDIR & "\_ISconfig.isb")
            FDIR = WPDIR
            FNAME = "_ISconfig.isb"
        End If
        PROCBAR.Visible = True

        For i = 0 To BKBUFF.Rows.Count - 1
            ' Progress runs from 0 up to just below 100; for example row 5 of 20 gives Int(0.25 *
            ' 100) = 25.
            PROCBAR.Value = Int((i / BKBUFF.Rows.Count) * 100)
            ' Column 17 is the folder where the files lie now and column 16 the folder they belong
            ' to. When they differ, the .ctg catalog file is moved into the target folder first,
            ' then the image.
            If BKBUFF(16, i).Value <> BKBUFF(17, i).Value Then
                '別ディレクトリcopy要
                WWW = BKBUFF(3, i).Value
                ' CCC is the name without its last four characters, so IMG001.jpg gives IMG001;
                ' this relies on a dot plus three-letter extension.
                CCC = Strings.Left(BKBUFF(3, i).Value, Len(BKBUFF(3, i).Value) - 4)
                EEE = ListBox4.Items(BKBUFF(17, i).Value)
                WFN = ListBox4.Items(BKBUFF(16, i).Value)
                EEE = EEE & "\ISVCatalog\" & CCC & ".ctg"
                WFN = WFN & "\ISVCatalog\" & CCC & ".ctg"
                WFN2 = CCC & ".ctg"
                ' Dir returns the name only when the file exists. A clash with a .ctg already in
                ' the target ISVCatalog is resolved by asking NEWFNAME for another name in that
                ' folder.
                If Dir(WFN, FileAttribute.Normal) = CCC & ".ctg" Then
                    '重複あり
                    WFN = ListBox4.Items(BKBUFF(16, i).Value) & "\ISVCatalog"
                    WFN2 = NEWFNAME(WFN, CCC & ".ctg")
                    WFN = WFN & "\" & WFN2
                End If
                ' The image name that follows from WFN2 must also be free in the target folder.
                Do While Dir(ListBox4.Items(BKBUFF(16, i).Value) & "\" & Microsoft.VisualBasic.Left(WFN2, Len(WFN2) - 4) & Microsoft.VisualBasic.Right(WWW, 4), FileAttribute.Normal) <> ""
                    ' The loop repeats while the image name built from WFN2's base and WWW's
                    ' extension is found in the target folder. For example, WFN2 = IMG001.ctg and
                    ' WWW = IMG001.jpg check IMG001.jpg. Each pass takes a new image name from
                    ' NEWFNAME, turns it back into a .ctg name and renames that too if the .ctg is
                    ' taken.
                    WFN2 = NEWFNAME(ListBox4.Items(BKBUFF(16, i).Value), Microsoft.VisualBasic.Left(WFN2, Len(WFN2) - 4) & Microsoft.VisualBasic.Right(WWW, 4))
                    WFN2 = Microsoft.VisualBasic.Left(WFN2, Len(WFN2) - 4) & ".ctg"
                    WFN = ListBox4.Items(BKBUFF(16, i).Value) & "\ISVCatalog"
                    If Dir(WFN & "\" & WFN2, FileAttribute.Normal) <> "" Then WFN2 = NEWFNAME(WFN, WFN2)
                    WFN = WFN & "\" & WFN2
                Loop
                ' Copy followed by Kill moves the file between folders. Column 12 in BKBUFF and in
                ' the matching BUFF row then becomes the path relative to the folder.
                FileCopy(EEE, WFN)
                Kill(EEE)
                BKBUFF(12, i).Value = "\ISVCatalog\" & WFN2
                BUFF(12, FIDX + i).Value = "\ISVCatalog\" & WFN2
                ' The image takes the same base name as its catalog file plus its original
                ' extension, so the two stay paired.
                WFN2 = Microsoft.VisualBasic.Left(WFN2, Len(WFN2) - 4) & Microsoft.VisualBasic.Right(WWW, 4)
                EEE = ListBox4.Items(BKBUFF(17, i).Value)
                WFN = ListBox4.Items(BKBUFF(16, i).Value)
                EEE = EEE & "\" & WWW
                WFN = WFN & "\" & WFN2
                FileCopy(EEE, WFN)
                Kill(EEE)
                ' After the move the row counts as located in its own folder, and column 3 holds
                ' the possibly renamed file name in both grids.
                BKBUFF(17, i).Value = BKBUFF(16, i).Value
                BKBUFF(3, i).Value = WFN2
                BUFF(17, FIDX + i).Value = BUFF(16, FIDX + i).Value
                BUFF(3, FIDX + i).Value = WFN2
            Else
                ' In the same-folder case, a column 12 value not starting with \ is a full path to
                ' a catalog file elsewhere. It is copied into FDIR\ISVCatalog under the image's
                ' base name when it exists and is longer than three characters, and column 12 is
                ' rewritten as the relative path. Names of four characters or fewer are left
                ' untouched.
                If Microsoft.VisualBasic.Left(BKBUFF(12, i).Value, 1) <> "\" Then
                    If Len(BKBUFF(3, i).Value) > 4 Then
                        CCC = Microsoft.VisualBasic.Left(BKBUFF(3, i).Value, Len(BKBUFF(3, i).Value) - 4)
                        If Dir(BKBUFF(12, i).Value, FileAttribute.Normal) <> "" And Len(BKBUFF(12, i).Value) > 3 Then
                            FileCopy(BKBUFF(12, i).Value, FDIR & "\ISVCatalog\" & CCC & ".ctg")
                        End If
                        BKBUFF(12, i).Value = "\ISVCatalog\" & CCC & ".ctg"
                        ' Here the BUFF row is located by its column 0 value rather than by FIDX +
                        ' i.
                        For j = 0 To BUFF.Rows.Count - 1
                            If BUFF(0, j).Value = BKBUFF(0, i).Value Then
                                Exit For
                            End If
                        Next j
                        BUFF(12, j).Value = "\ISVCatalog\" & CCC & ".ctg"
                    End If
                End If
            End If
        Next i
        PROCBAR.Visible = False
        ' Rows are renumbered from 1 in BKBUFF order and column 8 is cleared to 0 before writing.
        For i = 0 To BKBUFF.Rows.Count - 1
            BKBUFF(0, i).Value = i + 1
            BKBUFF(8, i).Value = 0
        Next i


        ' DBADDNEW_ISB writes the rows for window 窓NO. ISBF = 1 makes 選択画像削除 also delete .ctg
        ' files, and DATA変更F = 0 clears the changed flag.
        DBADDNEW_ISB(窓NO)
        ISBF = 1
        DATA変更F = 0
    End Sub
    ''' <summary>
    ''' Collects the full paths of selected images in selection order. For each order number from 1
    ''' to INSEL, the first BUFF row whose C08 equals it supplies folder ListBox4(C17) plus file
    ''' name C03; a number with no matching row is skipped. The list is put on the clipboard and an
    ''' executable in PRGDIR is started with the argument CLIPBOARD; the selection is cleared
    ''' whether or not anything was found.
    ''' </summary>
    Private Sub 選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択画像表示ToolStripMenuItem.Click
        Dim i As Integer
        Dim j As Integer
        Dim CL As Collections.Specialized.StringCollection = New Collections.Specialized.StringCollection()

        Clipboard.Clear()
        For i = 1 To INSEL
            For j = 0 To BUFF.Rows.Count - 1
                If BUFF("C08", j).Value = i Then
                    CL.Add(ListBox4.Items(BUFF("C17", j).Value) & "\" & BUFF("C03", j).Value)
                    Exit For
                End If
            Next j

        Next i
        If CL.Count > 0 Then
            FILELIST_CLIPBOARD(CL)
            System.Diagnostics.Process.Start(PRGDIR & "\IMGDSP3.exe", "CLIPBOARD")    '任意のソフトウェアを立ち上げる。

        End If

        INSEL_ALLCLR()
        画像表示INSEL()
        STATUS表示()


    End Sub

    Private Sub 選択画像削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択画像削除ToolStripMenuItem.Click
        処理中表示()
        選択画像削除()
        処理中消去()


    End Sub
    ''' <summary>
    ''' Deletes the INSEL selected images after an OK/Cancel prompt. File naming depends on DIRF for
    ''' this window as set by DirModeCHK, and mode 3 deletes nothing. 選択解除 at the end runs even on
    ''' Cancel, so the selection is cleared either way.
    ''' </summary>
    Public Sub 選択画像削除()
        Dim ret As Integer
        Dim i As Integer
        Dim j As Integer
        Dim EFN As String
        Dim WFN As String
        Dim WPDIR As String

        ret = MsgBox("[" & CStr(INSEL) & " 件]画像を削除します。", MsgBoxStyle.OkCancel)
        If ret = MsgBoxResult.Ok Then

            DSPSW = 1
            退避BUFF初期設定()

            'フォルダ状態CHK()
            Call DirModeCHK(窓NO, 0, PDIR(窓NO))

            ' Modes 0 and 1 delete by the stored file name in C03.
            Select Case DIRF(窓NO)
                Case 0, 1
                    If BUFF.Rows.Count > 0 Then
                        For i = 0 To BUFF.Rows.Count - 1
                            If BUFF.Item("C08", i).Value > 0 Then 'SEL >0()
                                ' EFN is the base name used for the catalog file, so IMG001.jpg
                                ' leads to IMG001.ctg.
                                EFN = Strings.Left(BUFF.Item(3, i).Value, Len(BUFF.Item(3, i).Value) - 4)
                                WPDIR = ListBox4.Items(BUFF.Item("C17", i).Value)
                                ' Dir returns the name only when the file exists, so Kill runs
                                ' only on files that are present.
                                If Dir(WPDIR & "\" & BUFF.Item("C03", i).Value, FileAttribute.Normal) = BUFF.Item("C03", i).Value Then
                                    Kill(WPDIR & "\" & BUFF.Item("C03", i).Value)
                                End If

                                If ISBF > 0 Then
                                    If Dir(WPDIR & "\ISVCatalog\" & EFN & ".ctg", FileAttribute.Normal) = EFN & ".ctg" Then
                                        Kill(WPDIR & "\ISVCatalog\" & EFN & ".ctg")
                                    End If
                                End If

                                ' In folder mode each folder's ListBox5 and ListBox6 entries start
                                ' with a four-digit count, which is lowered by one while the last
                                ' five characters are kept. Since & binds looser than -, 0012
                                ' gives "0000" & 11 = 000011, trimmed to 0011.
                                If MDIRF > 0 Then
                                    ListBox5.Items(BUFF.Item("C17", i).Value) = Strings.Right("0000" & Val(Strings.Left(ListBox5.Items(BUFF.Item("C17", i).Value), 4)) - 1, 4) & Strings.Right(ListBox5.Items(BUFF.Item("C17", i).Value), 5)
                                    ListBox6.Items(BUFF.Item("C17", i).Value) = Strings.Right("0000" & Val(Strings.Left(ListBox6.Items(BUFF.Item("C17", i).Value), 4)) - 1, 4) & Strings.Right(ListBox6.Items(BUFF.Item("C17", i).Value), 5)
                                End If
                                ' Zeroing all 18 cells, C08 included, leaves the row unselected
                                ' before the grid is copied out, emptied and rebuilt through
                                ' BKBUFF by the calls below. BUFFRENUM(0) then renumbers the
                                ' rebuilt grid.
                                For j = 0 To 17
                                    BUFF(j, i).Value = 0
                                    BUFF(j, i).Style.BackColor = Color.White
                                Next j

                            End If

                        Next i

                        BK14退避()
                        自SelAllToBKBUF()

                        BUFF全行削除()

                        IMGCNT = 0
                        BKBUFFtoBUFF復帰()
                        Call BUFFRENUM(0)

                        BK14復帰(1, 0)
                    End If

                ' In mode 2, files are named by the image number in column 1, padded to eight
                ' digits, with the last three characters of C03 as extension; 123 with photo.jpg
                ' gives 00000123.jpg. Database entries are removed in a first pass, because the
                ' second pass zeroes the column 1 they depend on.
                Case 2
                    For i = 0 To BUFF.Rows.Count - 1
                        If BUFF("C08", i).Value > 0 Then 'SEL >0()
                            ' DBF(4, 1) carries the image number to DBDEL_IMAGE, and NEWINOADD
                            ' receives the same number.
                            DBF(4, 1) = BUFF(1, i).Value
                            DBDEL_IMAGE()
                            NEWINOADD(BUFF(1, i).Value)
                        End If
                    Next i
                    For i = 0 To BUFF.Rows.Count - 1
                        If BUFF("C08", i).Value > 0 Then 'SEL >0()
                            WPDIR = ListBox4.Items(BUFF.Item("C17", i).Value)
                            EFN = Strings.Right("00000000" & BUFF(1, i).Value, 8)
                            WFN = Strings.Right(BUFF(3, i).Value, 3)
                            If Dir(WPDIR & "\" & EFN & "." & WFN, FileAttribute.Normal) = EFN & "." & WFN Then
                                Kill(WPDIR & "\" & EFN & "." & WFN)
                            End If

                            If ISBF > 0 Then
                                If Dir(WPDIR & "\ISVCatalog\" & EFN & ".ctg", FileAttribute.Normal) = EFN & ".ctg" Then
                                    Kill(WPDIR & "\ISVCatalog\" & EFN & ".ctg")
                                End If
                            End If

                            If MDIRF > 0 Then
                                ListBox5.Items(BUFF.Item("C17", i).Value) = Strings.Right("0000" & Val(Strings.Left(ListBox5.Items(BUFF.Item("C17", i).Value), 4)) - 1, 4) & Strings.Right(ListBox5.Items(BUFF.Item("C17", i).Value), 5)
                                ListBox6.Items(BUFF.Item("C17", i).Value) = Strings.Right("0000" & Val(Strings.Left(ListBox6.Items(BUFF.Item("C17", i).Value), 4)) - 1, 4) & Strings.Right(ListBox6.Items(BUFF.Item("C17", i).Value), 5)
                            End If
                            For j = 0 To 17
                                BUFF(j, i).Value = 0
                                BUFF(j, i).Style.BackColor = Color.White
                            Next j
                        End If
                    Next i
                    BK14退避()
                    自SelAllToBKBUF()

                    BUFF全行削除()

                    IMGCNT = 0
                    BKBUFFtoBUFF復帰()
                    Call BUFFRENUM(0)

                    BK14復帰(1, 0)
                Case 3
            End Select
            ' Common to all modes once the prompt is confirmed: the list, status and both windows
            ' are refreshed and the data is marked changed. When WOPENF(6) is 1, the tray form
            ' also drops its selected images and redraws.
            FileListBox1.Refresh()
            DirModeCHK(1, 0, PDIR(窓NO))
            STATUS表示()
            両窓BUFF連動()
            DATA変更F = 1
            If WOPENF(6) = 1 Then
                仮置きトレイ.選択画削除()
                仮置きトレイ.画面再描写()
            End If
        End If
        選択解除()
        WSYSF = 1

    End Sub


    ''' <summary>
    ''' Sets which Format items are enabled when the menu opens. All six are enabled only when TABP
    ''' is 2 and MDIRF is 0. With MDIRF nonzero, the switch, create and load items are off and the
    ''' three fixed-pattern items stay on; with any other TABP all six are off.
    ''' </summary>
    Private Sub FormatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatToolStripMenuItem.Click
        If TABP = 2 Then  '仮置きトレイ
            If MDIRF = 0 Then   '基本モード
                Format切替ToolStripMenuItem.Enabled = True
                Format作成ToolStripMenuItem.Enabled = True
                Format読込ToolStripMenuItem.Enabled = True
                ToolStripMenuItem2.Enabled = True
                ToolStripMenuItem3.Enabled = True
                ToolStripMenuItem4.Enabled = True
            Else                'フォルダモード
                Format切替ToolStripMenuItem.Enabled = False
                Format作成ToolStripMenuItem.Enabled = False
                Format読込ToolStripMenuItem.Enabled = False
                ToolStripMenuItem2.Enabled = True
                ToolStripMenuItem3.Enabled = True
                ToolStripMenuItem4.Enabled = True
            End If
        Else
            Format切替ToolStripMenuItem.Enabled = False
            Format作成ToolStripMenuItem.Enabled = False
            Format読込ToolStripMenuItem.Enabled = False
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem3.Enabled = False
            ToolStripMenuItem4.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The dialog reads and writes FMODE and PNO. Only when it leaves FMODE different from this
    ''' window's WISENO is the new pattern stored and the layout rebuilt. Format入替OPENF must be 0 to
    ''' open the dialog and is set back to 0 after the modal dialog returns.
    ''' </summary>
    Private Sub Format切替ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Format切替ToolStripMenuItem.Click

        If Format入替OPENF = 0 Then
            FMODE = WISENO(窓NO)
            PNO = 窓NO
            Dim ZP As System.Drawing.Point
            ' Centers the dialog over this form; for example Left 100, Width 800 and a dialog
            ' width of 400 give x = 100 + 400 - 200 = 300.
            ZP = New System.Drawing.Point(CInt(Left + Width / 2 - Format入替.Width / 2), CInt(Top + Height / 2 - Format入替.Height / 2))
            Format入替.Location = ZP
            Format入替.ShowDialog()
            Format入替OPENF = 0
            If WISENO(窓NO) <> FMODE Then
                WISENO(窓NO) = FMODE

                ' PatLoad and BBTBLSET run before PIC画面配置 lays out the pictures, and RESIZEF is 1
                ' only during that layout call. Images are redrawn only when DSPSW is 0.
                PatLoad()
                BBTBLSET()
                VSBAK = 1
                RESIZEF = 1
                PIC画面配置()
                RESIZEF = 0
                If DBGF > 0 Then
                    MsgBox("Format切替ToolStripMenuItem_Click-画像表示")
                End If
                BUFFSEL = 0
                If DSPSW = 0 Then
                    画像表示(0)
                End If
                DATA変更F = 1

            End If
        End If

    End Sub

    ''' <summary>
    ''' Starts an executable from PRGDIR and returns without waiting for it.
    ''' </summary>
    Private Sub Format作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Format作成ToolStripMenuItem.Click
        System.Diagnostics.Process.Start(PRGDIR & "\ImagePatternEditer7.exe")    '任意のソフトウェアを立ち上げる。

    End Sub

    ''' <summary>
    ''' The confirmation message follows PATDT読込 unconditionally, whatever the load did.
    ''' </summary>
    Private Sub Format読込ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Format読込ToolStripMenuItem.Click
        PATDT読込()
        MsgBox("パターンデータISBファイルを読込ました")

    End Sub

    ''' <summary>
    ''' Selects pattern 1 for this window and reruns the same reload and layout as a format switch,
    ''' without checking whether the pattern actually changed.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        WISENO(窓NO) = 1
        PatLoad()
        BBTBLSET()
        VSBAK = 1
        RESIZEF = 1
        PIC画面配置()
        RESIZEF = 0
        If DBGF > 0 Then
            MsgBox("ToolStripMenuItem2_Click-画像表示")
        End If
        BUFFSEL = 0
        If DSPSW = 0 Then
            画像表示(0)
        End If
        DATA変更F = 1
    End Sub

    ''' <summary>
    ''' Same sequence as the pattern 1 item, with WISENO set to 2.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        WISENO(窓NO) = 2

        PatLoad()
        BBTBLSET()
        VSBAK = 1
        RESIZEF = 1
        PIC画面配置()
        RESIZEF = 0
        If DBGF > 0 Then
            MsgBox("ToolStripMenuItem3_Click-画像表示")
        End If
        BUFFSEL = 0
        If DSPSW = 0 Then
            画像表示(0)
        End If
        DATA変更F = 1
    End Sub

    ''' <summary>
    ''' Same sequence as the pattern 1 item, with WISENO set to 3.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        WISENO(窓NO) = 3

        PatLoad()
        BBTBLSET()
        VSBAK = 1
        RESIZEF = 1
        PIC画面配置()
        RESIZEF = 0
        If DBGF > 0 Then
            MsgBox("ToolStripMenuItem4_Click-画像表示")
        End If
        BUFFSEL = 0
        If DSPSW = 0 Then
            画像表示(0)
        End If
        DATA変更F = 1

    End Sub


End Class
