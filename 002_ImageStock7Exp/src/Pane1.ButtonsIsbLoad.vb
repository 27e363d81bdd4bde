' Keeps a grid of image files (BUFF) for one of two browser windows, and handles the buttons that
' open the second window, the info window and the temporary tray. Its main job is loading
' "_ISconfig.isb" folder configurations. WISB読込 walks the folders in ListBox4 and calls ISB読込 for
' each one. ISB読込 fills BKBUFF from the stored file, drops entries whose files are gone, registers
' new files and re-catalogs images through Catalog. WISB読込 then copies the flagged rows into BUFF
' with per-folder block offsets. The menu handlers wrap this between BK14退避 and BK14復帰, then call
' 両窓BUFF連動, which mirrors BUFF into 窓2 when both windows list the same folder.
Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 両窓BUFFCOPY1TO2 sets 窓2's copy to 1 for the whole bulk copy; ISB読込 lowers it to 0 only while
    ''' sorting BKBUFF.
    ''' </summary>
    Public WSYSF As Integer
    ''' <summary>
    ''' Indexes the per-window arrays PDIR, DIRF, WDBIC and WORKDIR; a value of 1 also routes tray
    ''' rows to DGV1 and is the only value from which SBTN2 opens 窓2.
    ''' </summary>
    Public 窓NO As Integer
    ''' <summary>
    ''' Count of rows in BUFF; while WISB読込 runs it is also the index of the next row to append.
    ''' </summary>
    Public IMGCNT As Integer
    ''' <summary>
    ''' Sort-state flag: the load handlers clear it, and 窓2's value plus 20 is passed to SORT_EXE
    ''' after a linked copy.
    ''' </summary>
    Public 並FLG As Integer
    ''' <summary>
    ''' Adding to the tray is ignored unless this is above 0.
    ''' </summary>
    Public INSEL As Integer
    ''' <summary>
    ''' The isb menu items are enabled only when this equals 2.
    ''' </summary>
    Public TABP As Integer
    ''' <summary>
    ''' Index used for each row ISB読込 appends to BKBUFF, so it must equal BKBUFF's row count at that
    ''' moment.
    ''' </summary>
    Public BKBUFFC As Integer
    ''' <summary>
    ''' This and 復帰F2 are passed to 窓2.BK14復帰 during a linked copy.
    ''' </summary>
    Public 復帰F1 As Integer
    Public 復帰F2 As Integer
    ''' <summary>
    ''' Read right after DBREAD_ISB as the starting column-2 value for newly registered files.
    ''' </summary>
    Public BLKEND As Integer
    ''' <summary>
    ''' Set to 1 when there are unsaved changes, which makes the isb load ask for confirmation;
    ''' WISB読込 resets it to 0.
    ''' </summary>
    Public DATA変更F As Integer
    ''' <summary>
    ''' The load handlers set this to 1; the tray-add handler redraws the image only when it is 0.
    ''' </summary>
    Public DSPSW As Integer

    ''' <summary>
    ''' Folder paths to load, one per block; an entry's index becomes the block number of its rows.
    ''' </summary>
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Pointed at each folder in turn so ISB読込 can match grid rows against the files actually
    ''' present.
    ''' </summary>
    Friend WithEvents FileListBox2 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Friend WithEvents C00 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C08 As System.Windows.Forms.DataGridViewTextBoxColumn


    ''' <summary>
    ''' Opens 窓2 only from window 1 and only if it is not already open, but always brings it to the
    ''' front.
    ''' </summary>
    Private Sub SBTN2_Click(sender As Object, e As EventArgs) Handles SBTN2.Click

        If 窓NO = 1 And WOPENF(2) = 0 Then
            WOPENF(2) = 1
            ' A window that was loaded before is restarted instead of shown fresh, and in that
            ' case the button panel is not refreshed.
            If 窓LOADF(2) > 0 Then
                窓2.Show()
                窓2.窓RESTART()
            Else
                窓2.Show()
                SBTNPNL表示()
            End If
        End If
        窓2.Select()

    End Sub

    Private Sub SBTN3_Click(sender As Object, e As EventArgs) Handles SBTN3.Click
        情報窓OPEN()
        情報表示.Select()
    End Sub

    Private Sub SBTN5_Click(sender As Object, e As EventArgs) Handles SBTN5.Click
        ' WOPENF(6) keeps the tray from being opened twice; the Select below runs either way.
        If WOPENF(6) = 0 Then
            WOPENF(6) = 1
            仮置きトレイ.Show()
            SBTNPNL表示()
        End If
        仮置きトレイ.Select()

    End Sub

    ''' <summary>
    ''' Toggles 連動F between 0 and 1, where any other value becomes 0, then repaints the switch in
    ''' both windows.
    ''' </summary>
    Private Sub 連動SW_Click(sender As Object, e As EventArgs) Handles 連動SW.Click
        If 連動F = 0 Then
            連動F = 1
        Else
            連動F = 0
        End If
        連動SWDSP()
        窓2.連動SWDSP()
    End Sub

    Public Sub 連動SWDSP()
        ' A value other than 0 or 1 leaves the colour unchanged.
        Select Case 連動F
            Case 0
                連動SW.BackColor = Color.LightSteelBlue
            Case 1
                連動SW.BackColor = Color.LightGreen
        End Select
    End Sub

    Public Sub 両窓BUFF連動()
        Dim j As Integer = 0
        ' Mirrors only when both windows list the same folder; 窓2's own BK14 save and restore
        ' bracket the copy so its state survives it.
        If FileListBox1.Path = 窓2.FileListBox1.Path Then
            窓2.処理中表示()
            窓2.BK14退避()
            Call 両窓BUFFCOPY1TO2()
            窓2.BK14復帰(復帰F1, 復帰F2)
            窓2.FileListBox1.Refresh()
            ' Re-checks window 2's directory mode against this window's current path.
            Call DirModeCHK(2, 0, PDIR(窓NO))
            窓2.STATUS表示()
            窓2.処理中消去()
        End If
    End Sub

    ''' <summary>
    ''' Copies every BUFF row into 窓2.BUFF cell by cell, both values and background colours, and
    ''' then re-sorts 窓2 in the order it had before the copy.
    ''' </summary>
    Public Sub 両窓BUFFCOPY1TO2()

        窓2.WSYSF = 1

        ' Read before the copy so the earlier order can be restored; if it was 3, the call below
        ' becomes SORT_EXE(23, 0).
        Dim j As Integer = 窓2.並FLG
        Dim i, k As Integer
        ' Window 2 gains rows when it has fewer and loses its trailing rows when it has more.
        If BUFF.Rows.Count > 窓2.BUFF.Rows.Count Then
            k = BUFF.Rows.Count - 窓2.BUFF.Rows.Count
            For i = 1 To k
                窓2.BUFF.Rows.Add()
            Next
        ElseIf BUFF.Rows.Count < 窓2.BUFF.Rows.Count Then
            k = 窓2.BUFF.Rows.Count - BUFF.Rows.Count
            For i = 1 To k
                窓2.BUFF.Rows.RemoveAt(窓2.BUFF.Rows.Count - 1)
            Next
        End If
        For h = 0 To BUFF.Rows.Count - 1
            i = 0
            ' Runs i from 0 to 17, so both grids need at least 18 columns.
            Do
                窓2.BUFF.Item(i, h).Value = BUFF.Item(i, h).Value
                窓2.BUFF.Item(i, h).Style.BackColor = BUFF.Item(i, h).Style.BackColor
                i = i + 1
            Loop Until i > 17
            ' A plain folder's thumbnail (12) in this window's work folder is 窓2's in its own.
            窓2.BUFF.Item(12, h).Value = Replace(BUFF.Item(12, h).Value, WORKDIR(1), WORKDIR(2))
        Next
        ' Keeps both windows' counts equal to the copied row count.
        IMGCNT = BUFF.Rows.Count
        窓2.IMGCNT = IMGCNT               '並び順復帰するとき必要
        窓2.SORT_EXE(j + 20, 0)
        窓2.WSYSF = 0


    End Sub


    Public Sub 両窓BUFFCOPY2TO1()


    End Sub

    ''' <summary>
    ''' WOPENF(3) makes the info window open only once.
    ''' </summary>
    Public Sub 情報窓OPEN()
        If WOPENF(3) = 0 Then
            WOPENF(3) = 1
            情報表示.Show()
            SBTNPNL表示()
        End If

    End Sub

    Private Sub 選択画像仮置き追加ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 選択画像仮置き追加ToolStripMenuItem.Click
        ' Works only while the tray is open and something is selected.
        If WOPENF(6) = 1 And INSEL > 0 Then
            Dim i, j As Integer
            ' Each BUFF row with a positive C08 becomes one new tray row, in DGV1 for window 1 and
            ' in DGV2 otherwise.
            For j = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C08", j).Value > 0 Then
                    If 窓NO = 1 Then
                        ' The row count before Add is the new row's index; with 4 rows the new row
                        ' is 4 and its header reads "4".
                        i = 仮置きトレイ.DGV1.Rows.Count
                        仮置きトレイ.DGV1.Rows.Add()
                        仮置きトレイ.DGV1.Rows(i).HeaderCell.Value = i.ToString
                        ' Only modes 0 and 1 put the file name from column 3 into column 0; for 2
                        ' and 3 that cell stays unset.
                        Select Case DIRF(窓NO)
                            Case 0
                                仮置きトレイ.DGV1.Item(0, i).Value = BUFF.Item(3, j).Value
                            Case 1
                                仮置きトレイ.DGV1.Item(0, i).Value = BUFF.Item(3, j).Value
                            Case 2
                            Case 3
                        End Select
                        仮置きトレイ.DGV1.Item(1, i).Value = DIRF(窓NO)
                        仮置きトレイ.DGV1.Item(2, i).Value = BUFF.Item(12, j).Value
                        仮置きトレイ.DGV1.Item(3, i).Value = 0
                        仮置きトレイ.DGV1.Item(4, i).Value = BUFF.Item(17, j).Value
                    Else
                        i = 仮置きトレイ.DGV2.Rows.Count
                        仮置きトレイ.DGV2.Rows.Add()
                        仮置きトレイ.DGV2.Rows(i).HeaderCell.Value = i.ToString
                        Select Case DIRF(窓NO)
                            Case 0
                                仮置きトレイ.DGV2.Item(0, i).Value = BUFF.Item(3, j).Value
                            Case 1
                                仮置きトレイ.DGV2.Item(0, i).Value = BUFF.Item(3, j).Value
                            Case 2
                            Case 3
                        End Select
                        仮置きトレイ.DGV2.Item(1, i).Value = DIRF(窓NO)
                        仮置きトレイ.DGV2.Item(2, i).Value = BUFF.Item(12, j).Value
                        仮置きトレイ.DGV2.Item(3, i).Value = 0
                        仮置きトレイ.DGV2.Item(4, i).Value = BUFF.Item(17, j).Value
                    End If
                End If
            Next
            仮置きトレイ.画面再描写1()
            ' After copying, the selection is cleared, the image redrawn only when DSPSW is 0, and
            ' the cleared selection pushed to the other window.
            INSEL_ALLCLR()
            If DSPSW = 0 Then 画像表示(0)
            両窓INSEL連動()
        End If

    End Sub

    Private Sub ファイルToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ファイルToolStripMenuItem.Click
        ' The isb load, save and forced-load items are usable only on tab 2; they are set each
        ' time the File menu opens.
        If TABP = 2 Then
            Dir構成isb読込ToolStripMenuItem.Enabled = True
            Dir構成isb保存ToolStripMenuItem.Enabled = True
            強制PAT作成読込ToolStripMenuItem.Enabled = True
        Else
            Dir構成isb読込ToolStripMenuItem.Enabled = False
            Dir構成isb保存ToolStripMenuItem.Enabled = False
            強制PAT作成読込ToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub Dir構成isb読込ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Dir構成isb読込ToolStripMenuItem.Click
        ' Unsaved changes need an OK, because the reload rebuilds BUFF from the stored
        ' configuration.
        If DATA変更F = 1 Then
            If MsgBox("画像に変更があります。読込を実行すると現在の変更データが消滅します。先に保存実行を推奨します。読込実行しますか?", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If
        処理中表示()
        ' Set before reloading, so selection changes made later skip the image redraw.
        DSPSW = 1
        BK14退避()
        ' Sorting by C00 ascending puts BUFF back into its numbered order before the state is
        ' saved and the grid rebuilt.
        BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
        並FLG = 0   'PAT作成での並替完了フラグ
        退避BUFF初期設定()
        ' Refreshes both lists so the reload compares against the current folder contents.
        FileListBox1.Refresh()
        FileListBox2.Refresh()
        ' Passing 0 re-catalogs only the entries that need it; the forced handler below passes 1.
        WISB読込(0)
        BK14復帰(0, 0)
        両窓BUFF連動()
        STATUS表示()
        処理中消去()
    End Sub

    Private Sub 強制PAT作成読込ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 強制PAT作成読込ToolStripMenuItem.Click
        処理中表示()
        DSPSW = 1
        BK14退避()
        BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
        並FLG = 0   'PAT作成での並替完了フラグ
        退避BUFF初期設定()
        ' FLG 1 makes ISB読込 reload every registered image; unlike the normal load, there is no
        ' unsaved-change prompt and no list refresh.
        WISB読込(1)
        BK14復帰(0, 0)
        両窓BUFF連動()
        STATUS表示()
        処理中消去()
    End Sub

    Public Sub WISB読込(FLG As Integer)
        ' Builds BUFF from scratch: for each listed folder, it loads that folder's configuration
        ' into BKBUFF and appends its rows that have a positive column 8.
        BUFF全行削除()
        IMGCNT = 0
        Dim i, j, k As Integer
        For i = 0 To ListBox4.Items.Count - 1
            FileListBox2.Path = ListBox4.Items.Item(i)
            ' Always passes directory mode 1, so files are matched by name and not by number.
            ISB読込(FLG, ListBox4.Items.Item(i), 1, i)

            For j = 0 To BKBUFF.Rows.Count - 1
                If BKBUFF.Item(8, j).Value > 0 Then
                    BUFF.Rows.Add()
                    ' Numbering restarts at 1 across all folders, and column 8 is cleared on the
                    ' copy.
                    BUFF.Rows(IMGCNT).HeaderCell.Value = IMGCNT.ToString
                    BUFF.Item(0, IMGCNT).Value = IMGCNT + 1
                    For k = 1 To 17
                        BUFF.Item(k, IMGCNT).Value = BKBUFF.Item(k, j).Value
                    Next
                    BUFF.Item(8, IMGCNT).Value = 0
                    ' Offsets each folder by 20000 so a later folder's column-2 values come after
                    ' an earlier one's; in the second folder (i=1), 5 becomes 20005.
                    BUFF.Item(2, IMGCNT).Value = BUFF.Item(2, IMGCNT).Value + 20000 * i
                    ' Both block columns record which ListBox4 folder the row came from.
                    BUFF.Item(16, IMGCNT).Value = i
                    BUFF.Item(17, IMGCNT).Value = i
                    IMGCNT += 1
                End If
            Next
        Next
        ' Renumbers and applies sort code 20; with more than one block, block mode is switched on
        ' and grid sorting turned off.
        BUFFRENUM(0)
        SORT_EXE(20, 1)
        If WDBIC(窓NO) > 1 Then BLKSW_ON()
        If WDBIC(窓NO) > 1 Then BUFF_SORT_OFF() Else BUFF_SORT_ON()
        IMGCNT = BUFF.Rows.Count
        DATA変更F = 0


    End Sub

    ''' <summary>
    ''' Does nothing unless the folder holds _ISconfig.isb, which Dir reports by returning that
    ''' name.
    ''' </summary>
    Public Sub ISB読込(FLG As Integer, WFDIR As String, WDIRF As Integer, WNO As Integer)
        Dim WFN, WFILE, DTIME As String
        退避BUFF初期設定()
        FileListBox2.Path = WFDIR
        Dim i, j, K, L, M As Integer
        Dim NO As Integer = -1
        Dim FLEN As Long
        If Dir(WFDIR & "\_ISconfig.isb") = "_ISconfig.isb" Then
            ' FDIR and FNAME are shared with DBREAD_ISB, which reads the file they name.
            PDIR(窓NO) = FileListBox1.Path
            FDIR = WFDIR
            FNAME = "_ISconfig.isb"
            Call DBREAD_ISB(窓NO, WNO)
            ' A local copy of BLKEND counts up as new files are registered in this folder.
            Dim BLKENDD As Integer = BLKEND
            WSYSF = 0
            ' WSYSF is lowered only around this sort by column 0.
            BKBUFF.Sort(BKBUFF.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            WSYSF = 1
            For i = 0 To BKBUFF.Rows.Count - 1                         '登録済ファイルの存在確認
                NO = -1
                ' Modes below 2 match column 3 against the file name; mode 2 matches column 1,
                ' zero-padded to 8 digits, against the name without its 4-character extension. For
                ' example, 123 matches "00000123.jpg".
                For j = 1 To FileListBox2.Items.Count
                    WFN = FileListBox2.Items(j - 1)
                    If WDIRF < 2 Then
                        If BKBUFF.Item(3, i).Value = WFN Then
                            NO = j
                            Exit For
                        End If
                    End If
                    If WDIRF = 2 Then
                        If Microsoft.VisualBasic.Right("00000000" & BKBUFF.Item(1, i).Value, 8) = Microsoft.VisualBasic.Left(WFN, Len(WFN) - 4) Then
                            NO = j
                            Exit For
                        End If
                    End If
                Next
                ' Rows with no matching file get 0 in every column, an empty name and a white
                ' background. Column 0 being 0 then keeps them out of the image loop, and column 8
                ' being 0 keeps them out of WISB読込's copy.
                If NO = -1 Then
                    For K = 0 To 17
                        BKBUFF.Item(K, i).Value = 0
                        BKBUFF.Item(3, i).Value = ""
                        BKBUFF.Item(K, i).Style.BackColor = Color.White
                    Next
                End If
            Next

            For i = 0 To BKBUFF.Rows.Count - 1                         ' BKBUFF読込検査
                NO = -1
                j = -1
                If Len(BKBUFF.Item(12, i).Value) > 0 Then                  '.cptファイル登録が有ればその登録パスに.ctgがあるか検索
                    ' Finds the last backslash in the stored .ctg path; for "\ISVCatalog\a.ctg" j
                    ' becomes 12 and WFN becomes "a.ctg".
                    For K = 1 To Len(BKBUFF.Item(12, i).Value)
                        If Mid(BKBUFF.Item(12, i).Value, K, 1) = "\" Then
                            j = K
                        End If
                    Next K
                    ' A path with no backslash, or one that ends in a backslash, yields no name,
                    ' so the row's column 9 is cleared.
                    If j > 0 And j < Len(BKBUFF.Item(12, i).Value) Then
                        WFN = Microsoft.VisualBasic.Right(BKBUFF.Item(12, i).Value, Len(BKBUFF.Item(12, i).Value) - j)
                    Else
                        WFN = ""
                    End If
                    If Len(WFN) > 0 Then
                        If WDIRF < 2 Then
                            ' The .ctg counts only when its base name matches the image's base
                            ' name and it exists at FDIR plus the stored path.
                            If Microsoft.VisualBasic.Left(BKBUFF.Item(3, i).Value, Len(BKBUFF.Item(3, i).Value) - 4) = Microsoft.VisualBasic.Left(WFN, Len(WFN) - 4) Then
                                If Dir(FDIR & BKBUFF.Item(12, i).Value) = WFN Then
                                    NO = 1
                                End If
                            End If
                        End If
                        If WDIRF = 2 Then
                            If Microsoft.VisualBasic.Right("00000000" & BKBUFF.Item(1, i).Value, 8) = Microsoft.VisualBasic.Left(WFN, Len(WFN) - 4) Then
                                If Dir(FDIR & BKBUFF.Item(12, i).Value) = WFN Then
                                    NO = 1
                                End If
                            End If
                        End If
                    End If
                End If
                ' An empty column 9 makes the image loop below treat the row as needing a reload.
                If NO = -1 Then
                    BKBUFF.Item(9, i).Value = ""
                End If
            Next

            ' New files are registered only when FNAME_CHK returns 0.
            If FNAME_CHK() = 0 Then
                For i = 1 To FileListBox2.Items.Count
                    ' Percent done; file 5 of 20 shows 25.
                    PROCBAR.Value = Int(i / FileListBox2.Items.Count * 100)
                    K = 0
                    WFN = FileListBox2.Items(i - 1)
                    K = FileCHK(WFN)
                    ' FileCHK results 3 and 4 are dropped along with 0, so only other positive
                    ' results are registered.
                    If K = 3 Or K = 4 Then
                        K = 0
                    End If
                    If K > 0 Then
                        NO = -1
                        For j = 0 To BKBUFF.Rows.Count - 1
                            If WDIRF < 2 Then
                                If BKBUFF.Item(3, j).Value = WFN Then
                                    NO = j
                                    Exit For
                                End If
                            End If
                            If WDIRF = 2 Then
                                If Microsoft.VisualBasic.Right("00000000" & BKBUFF.Item(1, j).Value, 8) = Microsoft.VisualBasic.Left(WFN, Len(WFN) - 4) Then
                                    NO = j
                                    Exit For
                                End If
                            End If
                        Next
                        ' Exit For leaves j equal to NO, so the matched row is the one flagged as
                        ' present.
                        If NO > -1 Then
                            BKBUFF.Item(8, j).Value = 1
                        Else
                            ' An unregistered file is appended with empty catalog fields, the next
                            ' column-2 number and the current block number.
                            BKBUFF.Rows.Add()
                            BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                            BKBUFF.Item(0, BKBUFFC).Value = BKBUFFC + 1
                            BKBUFF.Item(1, BKBUFFC).Value = 0
                            BKBUFF.Item(2, BKBUFFC).Value = BLKENDD
                            BKBUFF.Item(3, BKBUFFC).Value = WFN
                            DTIME = Format(IO.File.GetLastWriteTime(WFDIR & "\" & WFN), "yyyy/MM/dd HH:mm:ss")
                            BKBUFF.Item(4, BKBUFFC).Value = DTIME
                            Dim info As New IO.FileInfo(WFDIR & "\" & WFN)
                            FLEN = info.Length
                            BKBUFF.Item(5, BKBUFFC).Value = FLEN
                            BKBUFF.Item(6, BKBUFFC).Value = 0
                            BKBUFF.Item(7, BKBUFFC).Value = 0
                            BKBUFF.Item(8, BKBUFFC).Value = 1
                            BKBUFF.Item(9, BKBUFFC).Value = ""
                            BKBUFF.Item(10, BKBUFFC).Value = ""
                            BKBUFF.Item(11, BKBUFFC).Value = ""
                            BKBUFF.Item(12, BKBUFFC).Value = ""
                            BKBUFF.Item(13, BKBUFFC).Value = ""
                            BKBUFF.Item(14, BKBUFFC).Value = ""
                            BKBUFF.Item(15, BKBUFFC).Value = ""
                            BKBUFF.Item(16, BKBUFFC).Value = WNO     'BLOCK位置
                            BKBUFF.Item(17, BKBUFFC).Value = WNO     'BLOCK位置
                            BLKENDD += 1   'ファイル登録数
                            BKBUFFC += 1
                        End If
                    End If
                Next
            End If  'ファイル名重複検査

            CATBUSY = 1
            Catalog.Show()
            PROCBAR.Visible = True
            Dim FNAME1 As String = ""
            Dim FNAME2 As String = ""
            ' J is the same variable as j, because Visual Basic names are case-insensitive.
            For J = 0 To BKBUFF.Rows.Count - 1                         ' BKBUFF画像読込ループ
                ' Skips rows that were zeroed because their file is gone.
                If BKBUFF.Item(0, J).Value > 0 Then
                    If WDIRF < 2 Then
                        ' In mode 2, the image and .ctg names come from the padded number, as in
                        ' column 1 = 123 with "x.jpg" giving "00000123.jpg" and "00000123.ctg".
                        FNAME2 = Microsoft.VisualBasic.Left(BKBUFF.Item(3, J).Value, Len(BKBUFF.Item(3, J).Value) - 4) & ".ctg"
                        FNAME1 = BKBUFF.Item(3, J).Value
                    End If
                    If WDIRF = 2 Then
                        FNAME2 = Microsoft.VisualBasic.Right("00000000" & BKBUFF.Item(1, J).Value, 8) & ".ctg"
                        FNAME1 = Microsoft.VisualBasic.Right("00000000" & BKBUFF.Item(1, J).Value, 8) & Microsoft.VisualBasic.Right(BKBUFF.Item(3, J).Value, 4)
                    End If
                    ' K means the image exists in the folder, L means its .ctg exists in
                    ' ISVCatalog, and M means column 14 is 63 characters or fewer.
                    K = 0
                    If Dir(FDIR & "\" & FNAME1) = FNAME1 Then
                        K = 1                                                             '過去にImageStockで変換上書きしたファイル
                    End If
                    L = 0
                    If Dir(FDIR & "\ISVCatalog\" & FNAME2) = FNAME2 Then
                        L = 1                                                             '過去にownphotoで作った.ctgファイルが存在
                    End If
                    M = 1
                    If Len(BKBUFF.Item(14, J).Value) > 63 Then                           'CPAT指定が64文字を超えていた
                        M = 0
                    End If
                    NO = 0
                    ' A row is loaded if its catalog data is missing and its image exists, or if
                    ' column 14 is short enough, or if the load is forced. With a 70-character
                    ' column 14, an existing .ctg and a 4-digit column 9, the row keeps its stored
                    ' data unless FLG is 1.
                    If (Len(BKBUFF.Item(9, J).Value) < 3 Or L = 0) And K = 1 Then            '登録バッファ内の.ctgファイルの対応.ctgがISVCatalog、シンボル指定がない場合、FNAME1があればこれを読み込対象にする
                        NO = 1
                    End If
                    If M > 0 Then
                        NO = 1
                    End If
                    If FLG > 0 Then
                        NO = 1
                    End If
                    PROCBAR.Value = Int(J / (BKBUFF.Rows.Count) * 100)
                    If NO = 1 Then
                        FNAME = BKBUFF.Item(3, J).Value
                        ' A positive result refreshes columns 4 to 17 and saves the catalog, and a
                        ' result of 2 also ends the loop after that row.
                        K = Catalog.IMGLOAD(FDIR & "\" & FNAME, 0)
                        ' Output goes to the folder's ISVCatalog subfolder if there is one,
                        ' otherwise to this window's work folder; DTIME is reused to hold that
                        ' folder for column 12.
                        If Dir(FDIR & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                            WFILE = FDIR & "\ISVCatalog\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4)
                            DTIME = "\ISVCatalog"
                        Else
                            WFILE = WORKDIR(窓NO) & "\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4)
                            DTIME = WORKDIR(窓NO)
                        End If

                        Catalog.TX2.Text = WFILE
                        Me.Text = WFILE
                        If K > 0 Then
                            WFN = Format(IO.File.GetLastWriteTime(FDIR & "\" & FNAME), "yyyy/MM/dd HH:mm:ss")
                            BKBUFF.Item(4, J).Value = WFN
                            Dim info As New IO.FileInfo(FDIR & "\" & FNAME)
                            FLEN = info.Length
                            WFN = Int(FLEN)
                            BKBUFF.Item(5, J).Value = WFN
                            BKBUFF.Item(6, J).Value = Catalog.PICX
                            BKBUFF.Item(7, J).Value = Catalog.PICY
                            BKBUFF.Item(8, J).Value = 1
                            ' Zero-padded hex, so a CRC of A3 is stored as "00A3"; Right keeps
                            ' only the lowest digits of longer values.
                            BKBUFF.Item(9, J).Value = Microsoft.VisualBasic.Right("0000" & Hex(Catalog.CRC), 4)
                            BKBUFF.Item(10, J).Value = Microsoft.VisualBasic.Right("000000" & Hex(Catalog.CODE), 6)
                            BKBUFF.Item(11, J).Value = Catalog.COLCODE
                            BKBUFF.Item(12, J).Value = DTIME & "\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4) & ".ctg"
                            BKBUFF.Item(13, J).Value = ""
                            BKBUFF.Item(14, J).Value = Catalog.CPAT
                            BKBUFF.Item(15, J).Value = ""
                            BKBUFF.Item(16, J).Value = WNO
                            BKBUFF.Item(17, J).Value = WNO
                            L = Catalog.IMGSAVE()
                        End If

                        If K = 2 Then
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Hides the progress bar, closes the catalog window and clears CATBUSY once every row
            ' has been handled or the loop has ended early.
            PROCBAR.Visible = False
            CATALOG_CLOSE()
            CATBUSY = 0
        End If
    End Sub


End Class
