' Code behind one image window that saves folder contents as ISB catalogs, deletes selected
' images, hands selected images to an external viewer and switches the display format. It works on
' the BUFF grid, where column 3 holds the image file name, column 12 its catalog path, column 16
' the ListBox4 index of the folder the row belongs to, column 17 the ListBox4 index of the folder
' the file is in now, and C08 the selection order. Saving runs from the menu handler to WISB保存,
' which calls ISB保存 once per ListBox4 folder. Each ISB保存 call copies that folder's rows into
' BKBUFF, moves files, and writes through IS標準Module1. Shared flags DSPSW, WSYSF, 並FLG and DATA変更F
' are set and restored around these steps.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

#Region "共通変数"
    '変数の定義は極力行わない、他の用途への流用を防ぐため
    '窓位置(左からの通番)

    '画像フォルダ内の画像数

    '並び順 

#End Region
#Region "共通  プロシージャ/Function"
    ''' <summary>
    ''' Scans FileListBox1 and strips the characters ', ! and " from file names, for example
    ''' "a'b!.jpg" becomes "ab.jpg". With REPF fixed at 1 it renames each such file and returns 0.
    ''' Any other REPF value would leave the files alone and return the number of bad names.
    ''' </summary>
    Private Function FNAME_CHK() As Integer
        Dim MKNAME As String
        Dim KENSA As Integer
        Dim BFNAME1 As String
        Dim BFNAME As String
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim R As Integer
        Dim WN As Integer
        Dim NGF As Integer
        Dim REPF As Integer
        REPF = 1

        R = 0
        NGF = 0
        WN = 0
        For I = 0 To FileListBox1.Items.Count - 1
            J = 0
            BFNAME = FileListBox1.Items(I)
            J = FileCHK(BFNAME)
            ' Files for which FileCHK returns 3 or 4 are treated like 0, so their names are not
            ' checked.
            If J = 3 Or J = 4 Then
                J = 0
            End If
            If J > 0 Then
                K = 0
                BFNAME1 = ""
                ' Builds BFNAME1 one character at a time without the three characters, while K
                ' counts how many were dropped.
                For R = 1 To Len(BFNAME)
                    If Mid(BFNAME, R, 1) = Chr(39) Or Mid(BFNAME, R, 1) = Chr(33) Or Mid(BFNAME, R, 1) = Chr(34) Then
                        K = K + 1
                        '(':39) (!:33) (":34)（文字コード）
                    Else
                        BFNAME1 = BFNAME1 & Mid(BFNAME, R, 1)

                    End If
                Next R

                If K > 0 Then
                    '使用不可文字での保持なら
                    NGF = NGF + 1
                    If REPF = 1 Then
                        Rename(FileListBox1.Path & "\" & BFNAME, FileListBox1.Path & "\" & BFNAME1)
                    End If
                End If
            End If
        Next
        ' NGF counts files that had at least one bad character, not how many characters were
        ' removed.
        If NGF > 0 Then
            If REPF = 1 Then
                WN = 0
                MsgBox("File名の使用不可文字を削除して名前変更しました。" & NGF & "件")
            Else
                WN = NGF
                MsgBox("File名に使用不可文字が含まれています。" & NGF & "件" & " 読込を中断します。")
            End If
        End If
        ' Refresh makes the list show the new names.
        FileListBox1.Refresh()

        FNAME_CHK = WN

    End Function
#End Region
#Region "表示タブコントロール"
    ''' <summary>
    ''' Menu entry that saves every folder. It saves the view state, sorts BUFF by C00 and clears
    ''' 並FLG, then runs WISB保存. Afterwards it restores the view with BK14復帰(0, 0), syncs both
    ''' windows and refreshes the lists and status.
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
    Public Sub WISB保存()


        Dim SFLG As Integer
        ' Keeps the caller's sort flag so it can be put back after the sort and the per-folder
        ' saves.
        SFLG = 並FLG
        WSYSF = 1
        DSPSW = 1
        SORT_EXE(20, 0)
        Dim I As Integer
        For I = 0 To ListBox4.Items.Count - 1
            ISB保存(I)
        Next
        並FLG = SFLG
        順列表示(1)
        DSPSW = 0
        WSYSF = 1
    End Sub
    ''' <summary>
    ''' Saves one folder, where NO is its ListBox4 index. It collects the folder's rows into BKBUFF
    ''' and makes sure _ISconfig.isb and a hidden ISVCatalog subfolder exist. It then moves images
    ''' assigned here from other folders, together with their .ctg files, pulls external catalog
    ''' files in, and writes the result with DBADDNEW_ISB.
    ''' </summary>
    Public Sub ISB保存(ByVal NO As Integer)

        'BUFFの順列に画像が連続した場合のISB保存

        Dim CPDIR As String
        Dim FDIR As String
        Dim ctgFN As String
        Dim SSFLE As String
        Dim OLDFNAME As String
        Dim NEWIMGNAME As String
        Dim I As Integer
        Dim J As Integer
        Dim SSNO As Integer

        Dim SDIR As String
        Dim DIRINFO As IO.DirectoryInfo


        SDIR = ListBox4.Items.Item(NO)
        退避BUFF初期設定()

        ' BKBUFFC counts the rows copied so far and is the index of the row just added.
        BKBUFFC = 0

        BKBUFFC = 0
        ' SSNO becomes the BUFF index of the first row of this folder. It stays -1 when none
        ' match, and then BKBUFF is empty and the later loops do nothing.
        SSNO = -1
        For I = 0 To BUFF.Rows.Count - 1
            If BUFF.Item(16, I).Value = NO Then
                If SSNO = -1 Then SSNO = I
                BKBUFF.Rows.Add()
                For J = 0 To 17
                    BKBUFF.Item(J, BKBUFFC).Value = BUFF.Item(J, I).Value
                Next
                BKBUFFC = BKBUFFC + 1
            End If
        Next
        ' Dir returns the bare name when the file exists, so comparing with the name is an
        ' existence test.
        If Dir(SDIR + "\_ISconfig.isb") = "_ISconfig.isb" Then
            If Dir(SDIR + "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                ' Copies the current config into ISVCatalog before DBCLR_ISB is called on it.
                FileCopy(SDIR + "\_ISconfig.isb", SDIR + "\ISVCatalog\_ISconfig.isb")
            End If
            '移動データベース環境の構成
            IS標準Module1.FDIR = SDIR
            ' Points IS標準Module1 at this folder's config so the later database calls work on this
            ' folder.
            IS標準Module1.FNAME = "_ISconfig.isb"
            DBCLR_ISB()
        Else
            ' No config yet. Any files already in ISVCatalog are deleted, or the folder is
            ' created.
            If Dir(SDIR & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                If Dir(SDIR & "\ISVCatalog\*.*", FileAttribute.Normal) <> "" Then
                    Kill(SDIR & "\ISVCatalog\*.*")
                End If
            Else
                MkDir(SDIR & "\ISVCatalog")
            End If
            ' Or-ing Hidden into the attributes keeps the attributes already set.
            DIRINFO = New IO.DirectoryInfo(SDIR & "\ISVCatalog")
            '隠し属性を付加
            DIRINFO.Attributes = DIRINFO.Attributes Or
              IO.FileAttributes.Hidden

            ' A new folder gets the template config from the program folder.
            FileCopy(PRGDIR & "\_ISconfig.isb", SDIR & "\_ISconfig.isb")
            '移動データベース環境の構成
            IS標準Module1.FDIR = SDIR
            IS標準Module1.FNAME = "_ISconfig.isb"

        End If

        PROCBAR.Visible = True
        For I = 0 To BKBUFF.Rows.Count - 1
            ' Whole percent done, for example row 3 of 12 gives Int(25) = 25. The last row shows
            ' at most 99.
            PROCBAR.Value = Int(I / BKBUFF.Rows.Count * 100)
            ' Column 16 differs from column 17 when the image still sits in another folder than
            ' the one it is assigned to, so its file and catalog must be moved here.
            If BKBUFF.Item(16, I).Value <> BKBUFF.Item(17, I).Value Then

                OLDFNAME = BKBUFF.Item(3, I).Value
                ' Drops the last four characters, taken to be a dot and a three-letter extension,
                ' for example "photo.jpg" gives "photo".
                SSFLE = Strings.Left(BKBUFF.Item(3, I).Value, Len(BKBUFF.Item(3, I).Value) - 4)

                CPDIR = ListBox4.Items.Item(BKBUFF.Item(17, I).Value)
                FDIR = ListBox4.Items.Item(BKBUFF.Item(16, I).Value)

                CPDIR = CPDIR & "\ISVCatalog\" & SSFLE & ".ctg"
                FDIR = FDIR & "\ISVCatalog\" & SSFLE & ".ctg"
                ctgFN = SSFLE & ".ctg"

                ' If a catalog with the same name already exists in the target ISVCatalog,
                ' NEWFNAME supplies another name there and FDIR is rebuilt from it.
                If Dir(FDIR, FileAttribute.Normal) = SSFLE & ".ctg" Then
                    FDIR = ListBox4.Items.Item(BKBUFF.Item(16, I).Value) & "\ISVCatalog"
                    ctgFN = NEWFNAME(FDIR, (SSFLE & ".ctg"))
                    FDIR = FDIR & "\" & ctgFN
                End If
                ' The image name that follows from ctgFN must also be free in the target folder.
                Do While Dir(ListBox4.Items.Item(BKBUFF.Item(16, I).Value) & "\" & Strings.Left(ctgFN, Len(ctgFN) - 4) & Strings.Right(OLDFNAME, 4), FileAttribute.Normal) <> ""
                    ' Each pass asks NEWFNAME for a free image name, derives the catalog name from
                    ' its base and renames again if that catalog name is taken. For example ctgFN
                    ' "a.ctg" with OLDFNAME "x.jpg" tests "a.jpg".
                    NEWIMGNAME = NEWFNAME(ListBox4.Items.Item(BKBUFF.Item(16, I).Value), Strings.Left(ctgFN, Len(ctgFN) - 4) & Strings.Right(OLDFNAME, 4))
                    ctgFN = Strings.Left(NEWIMGNAME, Len(NEWIMGNAME) - 4) & ".ctg"
                    FDIR = ListBox4.Items.Item(BKBUFF.Item(16, I).Value) & "\ISVCatalog"
                    If Dir(FDIR & "\" & ctgFN, FileAttribute.Normal) <> "" Then ctgFN = NEWFNAME(FDIR, ctgFN)
                    FDIR = FDIR & "\" & ctgFN
                Loop


                ' Copy then Kill moves the catalog. The source is deleted only after the copy
                ' succeeds.
                FileCopy(CPDIR, FDIR)
                Kill(CPDIR)


                BKBUFF.Item(12, I).Value = "\ISVCatalog\" & ctgFN
                ' The same row in BUFF is found as SSNO + I, which relies on the rows being
                ' contiguous.
                BUFF.Item(12, SSNO + I).Value = "\ISVCatalog\" & ctgFN


                ' The image is renamed to the catalog's base plus the original four-character
                ' extension, so both share a base name. For example ctgFN "a.ctg" and OLDFNAME
                ' "x.jpg" give "a.jpg".
                NEWIMGNAME = Strings.Left(ctgFN, Len(ctgFN) - 4)
                NEWIMGNAME = NEWIMGNAME & Strings.Right(OLDFNAME, 4)

                CPDIR = ListBox4.Items.Item(BKBUFF.Item(17, I).Value)
                FDIR = ListBox4.Items.Item(BKBUFF.Item(16, I).Value)

                CPDIR = CPDIR & "\" & OLDFNAME
                FDIR = FDIR & "\" & NEWIMGNAME

                FileCopy(CPDIR, FDIR)
                Kill(CPDIR)
                ' Setting column 17 to column 16 marks the row as in place, so a later save does
                ' not move it again.
                BKBUFF.Item(17, I).Value = BKBUFF.Item(16, I).Value
                BKBUFF.Item(3, I).Value = NEWIMGNAME
                BUFF.Item(17, SSNO + I).Value = BUFF.Item(16, SSNO + I).Value
                BUFF.Item(3, SSNO + I).Value = NEWIMGNAME

            ElseIf Strings.Left(BKBUFF.Item(12, I).Value, 1) <> "\" AndAlso Len(BKBUFF.Item(3, I).Value) > 4 Then

                ' Rows already in place whose column 12 does not start with "\" are treated as
                ' holding a full path to a catalog file. If that file exists it is copied into
                ' this folder's ISVCatalog, and column 12 becomes the relative path.
                SSFLE = Strings.Left(BKBUFF.Item(3, I).Value, Len(BKBUFF.Item(3, I).Value) - 4)

                If Dir(BKBUFF.Item(12, I).Value) <> "" And Len(BKBUFF.Item(12, I).Value) > 3 Then
                    FileCopy(BKBUFF.Item(12, I).Value, IS標準Module1.FDIR & "\ISVCatalog\" & SSFLE & ".ctg")
                End If
                BKBUFF.Item(12, I).Value = "\ISVCatalog\" & SSFLE & ".ctg"
                ' Finds the matching BUFF row by column 0 rather than by SSNO + I.
                For J = 0 To BUFF.Rows.Count - 1
                    If BUFF.Item(0, J).Value = BKBUFF.Item(0, I).Value Then Exit For
                Next
                BUFF.Item(12, J).Value = "\ISVCatalog\" & SSFLE & ".ctg"
            End If


        Next
        PROCBAR.Visible = False

        ' Renumbers BKBUFF column 0 from 1 and clears column 8 before the rows are written.
        For I = 0 To BKBUFF.Rows.Count - 1
            BKBUFF.Item(0, I).Value = I + 1
            BKBUFF.Item(8, I).Value = 0
        Next
        DBADDNEW_ISB(窓NO)
        ' ISBF set to 1 makes 選択画像削除 also delete the matching .ctg files.
        ISBF = 1
        DATA変更F = 0

    End Sub
    ''' <summary>
    ''' Collects the selected images in selection order into a path list, puts the list on the
    ''' clipboard and starts IMGDSP3.exe with "CLIPBOARD". It then clears the selection.
    ''' </summary>
    Private Sub 選択画像表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択画像表示ToolStripMenuItem.Click
        Clipboard.Clear()

        Dim CPBUFF As New System.Collections.Specialized.StringCollection()
        '
        Dim I As Integer
        Dim J As Integer

        ' For each order number 1 to INSEL it takes the first row whose C08 equals that number. A
        ' number with no row adds nothing.
        For I = 1 To INSEL

            For J = 0 To BUFF.Rows.Count - 1

                If BUFF.Item("C08", J).Value = I Then
                    ' Full path is the folder from ListBox4 at the row's C17 index joined with its
                    ' C03 file name.
                    CPBUFF.Add(ListBox4.Items(BUFF.Item("C17", J).Value) & "\" & BUFF.Item("C03", J).Value)
                    Exit For
                End If

            Next
        Next
        ' The viewer is started only when at least one path was found.
        If CPBUFF.Count > 0 Then
            FILELIST_CLIPBOARD(CPBUFF)

            System.Diagnostics.Process.Start(PRGDIR & "\IMGDSP3.exe", "CLIPBOARD")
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
    ''' Asks for confirmation, then deletes the selected rows' files according to the folder mode
    ''' DIRF(窓NO) and rebuilds BUFF from BKBUFF. Finally it refreshes lists, status and the tray
    ''' window, and clears the selection.
    ''' </summary>
    Public Sub 選択画像削除()
        '選択中の画像ファイルを削除する
        Dim I As Integer
        Dim J As Integer

        Dim SDIR As String
        Dim SSFLE As String
        Dim OLDSNAME As String
        Dim OLDCTFNAME As String


        If MsgBox("[" & INSEL & " 件]画像を削除します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            DSPSW = 1
            退避BUFF初期設定()

            '削除処理

            Call DirModeCHK(窓NO, 0, PDIR(窓NO))

            Select Case DIRF(窓NO)
                Case 0, 1

                    ' Modes 0 and 1 delete the image by its C03 name, and its .ctg file when
                    ' catalogs exist (ISBF > 0).
                    If BUFF.Rows.Count > 0 Then
                        For I = 0 To BUFF.Rows.Count - 1
                            If BUFF.Item("C08", I).Value > 0 Then

                                SSFLE = Strings.Left(BUFF.Item(3, I).Value, Len(BUFF.Item(3, I).Value) - 4)
                                SDIR = ListBox4.Items.Item(BUFF.Item("C17", I).Value)

                                ' Each Kill is guarded by a Dir test so a missing file is skipped.
                                If Dir(SDIR & "\" & BUFF.Item("C03", I).Value) = BUFF.Item("C03", I).Value Then
                                    Kill(SDIR & "\" & BUFF.Item("C03", I).Value)
                                End If
                                If ISBF > 0 Then
                                    If Dir(SDIR & "\ISVCatalog\" & SSFLE & ".ctg", FileAttribute.Normal) = SSFLE & ".ctg" Then
                                        Kill(SDIR & "\ISVCatalog\" & SSFLE & ".ctg")
                                    End If
                                End If

                                If MDIRF > 0 Then

                                    ' The first four characters of the ListBox5 and ListBox6
                                    ' entries are a counter that is reduced by one and padded
                                    ' again. The last five characters are kept. For example "0012"
                                    ' gives 12 - 1 = 11, so "000011", and Right 4 gives "0011".
                                    ListBox5.Items.Item(BUFF.Item("C17", I).Value) = Strings.Right("0000" & Val(Strings.Left(ListBox5.Items.Item(BUFF.Item("C17", I).Value), 4)) - 1, 4) & Strings.Right(ListBox5.Items.Item(BUFF.Item("C17", I).Value), 5)
                                    ListBox6.Items.Item(BUFF.Item("C17", I).Value) = Strings.Right("0000" & Val(Strings.Left(ListBox6.Items.Item(BUFF.Item("C17", I).Value), 4)) - 1, 4) & Strings.Right(ListBox6.Items.Item(BUFF.Item("C17", I).Value), 5)
                                End If

                                ' Clears all 18 cells of the deleted row and whites it out before
                                ' the grid is rebuilt through BKBUFF and renumbered.
                                For J = 0 To 17
                                    BUFF.Item(J, I).Value = 0
                                    BUFF.Item(J, I).Style.BackColor = Color.White
                                Next
                            End If
                        Next
                        BK14退避()
                        自SelAllToBKBUF()
                        BUFF全行削除()
                        IMGCNT = 0
                        BKBUFFtoBUFF復帰()
                        'BKBUFFをBUFFに復帰
                        BUFFRENUM(0)
                        BK14復帰(1, 0)
                    End If
                Case 2
                    ' Mode 2 first removes each selected image from the database by its number in
                    ' column 1. DBF(4, 1) must be set before DBDEL_IMAGE.
                    For I = 0 To BUFF.Rows.Count - 1
                        If BUFF.Item("C08", I).Value > 0 Then
                            DBF(4, 1) = BUFF.Item(1, I).Value

                            DBDEL_IMAGE()
                            NEWINOADD(BUFF.Item(1, I).Value)
                        End If
                    Next

                    ' A second pass deletes the files only after all database records are gone.
                    For I = 0 To BUFF.Rows.Count - 1
                        If BUFF.Item("C08", I).Value > 0 Then

                            SDIR = ListBox4.Items.Item(BUFF.Item("C17", I).Value)
                            ' Files in this mode are named by the number padded to eight digits
                            ' plus the C03 extension, for example 123 with "x.jpg" gives
                            ' "00000123.jpg".
                            OLDSNAME = Strings.Right("00000000" & BUFF.Item(1, I).Value, 8)
                            OLDCTFNAME = Strings.Right(BUFF.Item(3, I).Value, 3)
                            If Dir(SDIR & "\" & OLDSNAME & "." & OLDCTFNAME, FileAttribute.Normal) = OLDSNAME & "." & OLDCTFNAME Then
                                Kill(SDIR & "\" & OLDSNAME & "." & OLDCTFNAME)
                            End If
                            If ISBF > 0 Then
                                If Dir(SDIR & "\ISVCatalog\" & OLDSNAME & ".ctg", FileAttribute.Normal) = OLDSNAME & ".ctg" Then
                                    Kill(SDIR & "\ISVCatalog\" & OLDSNAME & ".ctg")
                                End If
                            End If

                            If MDIRF > 0 Then

                                ListBox5.Items.Item(BUFF.Item("C17", I).Value) = Strings.Right("0000" & Val(Strings.Left(ListBox5.Items.Item(BUFF.Item("C17", I).Value), 4)) - 1, 4) & Strings.Right(ListBox5.Items.Item(BUFF.Item("C17", I).Value), 5)
                                ListBox6.Items.Item(BUFF.Item("C17", I).Value) = Strings.Right("0000" & Val(Strings.Left(ListBox6.Items.Item(BUFF.Item("C17", I).Value), 4)) - 1, 4) & Strings.Right(ListBox6.Items.Item(BUFF.Item("C17", I).Value), 5)
                            End If

                            For J = 0 To 17
                                BUFF.Item(J, I).Value = 0
                                BUFF.Item(J, I).Style.BackColor = Color.White
                            Next

                        End If
                    Next
                    BK14退避()
                    自SelAllToBKBUF()
                    BUFF全行削除()
                    IMGCNT = 0
                    BKBUFFtoBUFF復帰()
                    'BKBUFFをBUFFに復帰
                    BUFFRENUM(0)
                    BK14復帰(1, 0)

                Case 3
                    'プレフォルダ全面削除
            End Select


            FileListBox1.Refresh()
            ' Checks the folder mode again after the deletion.
            Call DirModeCHK(窓NO, 0, PDIR(窓NO))

            STATUS表示()
            '
            両窓BUFF連動()
            ' Marks the window data as changed.
            DATA変更F = 1
            '
            If WOPENF(6) = 1 Then
                仮置きトレイ.選択画削除()
                仮置きトレイ.画面再描写()

            End If

        End If


        選択解除()
        WSYSF = 1

    End Sub

    ''' <summary>
    ''' Sets up the Format menu as it opens. On tab 2 with MDIRF = 0 all six entries are enabled. On
    ''' tab 2 with MDIRF set, only the three fixed-format entries are enabled. On any other tab none
    ''' are.
    ''' </summary>
    Private Sub FormatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatToolStripMenuItem.Click
        If TABP = 2 Then
            If MDIRF = 0 Then
                Format切替ToolStripMenuItem.Enabled = True
                Format作成ToolStripMenuItem.Enabled = True
                Format読込ToolStripMenuItem.Enabled = True
                ToolStripMenuItem2.Enabled = True
                ToolStripMenuItem3.Enabled = True
                ToolStripMenuItem4.Enabled = True
            Else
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
    ''' Opens the Format入替 dialog with FMODE preset to the current format. The dialog may change
    ''' FMODE, and a different value is applied to this window.
    ''' </summary>
    Private Sub Format切替ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Format切替ToolStripMenuItem.Click
        If Format入替OPENF = 0 Then
            FMODE = WISENO(窓NO)
            PNO = 窓NO
            ' Centers the dialog on this form, for example Left 100 and Width 800 with a 400-wide
            ' dialog gives 100 + 400 - 200 = 300.
            Format入替.Location = New System.Drawing.Point(Me.Left + (Me.Width / 2) - (Format入替.Width / 2), Me.Top + (Me.Height / 2) - (Format入替.Height / 2))
            '
            Format入替.ShowDialog()

            ' Cleared after the modal dialog closes so the menu can open it again.
            Format入替OPENF = 0

            If WISENO(窓NO) <> FMODE Then
                WISENO(窓NO) = FMODE
                ' Applies the format: reloads the pattern, rebuilds the table and lays out the
                ' picture boxes with RESIZEF raised. It redraws only when DSPSW is 0.
                PatLoad()
                BBTBLSET()
                VSBAK = 1
                RESIZEF = 1
                PIC画面配置()
                RESIZEF = 0
                If DBGF > 0 Then MsgBox("Format切替ToolStripMenuItem_Click-画像表示")
                BUFFSEL = 0
                If DSPSW = 0 Then 画像表示(0)
                DATA変更F = 1

            End If
        End If
    End Sub

    Private Sub Format作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Format作成ToolStripMenuItem.Click
        ' Starts the external pattern editor from the program folder and does not wait for it.
        System.Diagnostics.Process.Start(PRGDIR & "\ImagePatternEditer7.exe")
    End Sub

    Private Sub Format読込ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Format読込ToolStripMenuItem.Click
        ' Reads the pattern data, then confirms with a message.
        PATDT読込()
        MsgBox("パターンデータISBファイルを読込ました")
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        ' Switches straight to format 1 with the same reload steps. It does not check whether the
        ' format was already 1.
        WISENO(窓NO) = 1
        PatLoad()
        BBTBLSET()
        VSBAK = 1
        RESIZEF = 1
        PIC画面配置()
        RESIZEF = 0
        If DBGF > 0 Then MsgBox("ToolStripMenuItem2_Click-画像表示")
        BUFFSEL = 0
        If DSPSW = 0 Then 画像表示(0)
        DATA変更F = 1
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click

        ' Same sequence for format 2.
        WISENO(窓NO) = 2
        PatLoad()
        BBTBLSET()
        VSBAK = 1
        RESIZEF = 1
        PIC画面配置()
        RESIZEF = 0
        If DBGF > 0 Then MsgBox("ToolStripMenuItem3_Click-画像表示")
        BUFFSEL = 0
        If DSPSW = 0 Then 画像表示(0)
        DATA変更F = 1
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Same sequence for format 3.
        WISENO(窓NO) = 3
        PatLoad()
        BBTBLSET()
        VSBAK = 1
        RESIZEF = 1
        PIC画面配置()
        RESIZEF = 0
        If DBGF > 0 Then MsgBox("ToolStripMenuItem4_Click-画像表示")
        BUFFSEL = 0
        If DSPSW = 0 Then 画像表示(0)
        DATA変更F = 1
    End Sub

#End Region
End Class
