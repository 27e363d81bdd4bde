' Handles this window's buttons and menus, copies its image buffer to 窓1, feeds selected images
' into the temporary tray, and loads folder configurations from _ISconfig.isb files. The folder
' load runs in a fixed order: 処理中表示, BK14退避, sort BUFF by C00, 退避BUFF初期設定, WISB読込, BK14復帰,
' 両窓BUFF連動. For each folder listed in ListBox4, WISB読込 has ISB読込 fill BKBUFF by reading the isb
' data, dropping rows whose files are gone, adding rows for new files and re-cataloguing rows that
' need it. WISB読込 then appends the rows marked valid in column 8 to BUFF. Shared state includes
' BUFF, BKBUFF, BKBUFFC, IMGCNT, the window-open flags in WOPENF, DATA変更F and 窓1's own BUFF.
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form


    'DGV関係
    Private Sub DBGSW1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If BLKTBL.Visible = True Then
            BLKTBL.Visible = False
        Else
            BLKTBL.Visible = True
        End If

    End Sub

    '窓入れ替え
    Private Sub DBGSW2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    'CBOXパネル表示ON/OFF
    Private Sub DBGSW3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CBOXPNL.Visible = True Then
            CBOXPNL.Visible = False
        Else
            CBOXPNL.Visible = True
        End If
    End Sub

    'CBOXすべてクリア
    Private Sub CBOXSW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOXSW.Click
        INSEL_ALLCLR()
    End Sub

    'ブロック情報ON/OFF
    Private Sub DBGSW4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If BBTBL.Visible = True Then
            BBTBL.Visible = False
        Else
            BBTBL.Visible = True
        End If
    End Sub

    Private Sub SBTN1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBTN1.Click
        ' 窓1 is shown only from window 2 and only while its open flag WOPENF(1) is 0. A 窓1 that
        ' has loaded before (窓LOADF(1) > 0) is restarted, otherwise the button panel is redrawn;
        ' 窓1 is selected in every case.
        If 窓NO = 2 And WOPENF(1) = 0 Then
            WOPENF(1) = 1
            If 窓LOADF(1) > 0 Then
                窓1.Show()
                窓1.窓RESTART()
            Else
                窓1.Show()
                SBTNPNL表示()
            End If
        End If
        窓1.Select()
    End Sub

    Private Sub SBTN2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBTN2.Click

    End Sub

    Private Sub SBTN3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBTN3.Click
        情報窓OPEN()
        情報表示.Select()
    End Sub

    Private Sub SBTN5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBTN5.Click
        ' WOPENF(6) is the tray's open flag, so Show and the panel redraw run only until the flag
        ' is set; 選択画像仮置き追加 also requires this flag to be 1.
        If WOPENF(6) = 0 Then
            WOPENF(6) = 1
            仮置きトレイ.Show()
            SBTNPNL表示()
        End If
        仮置きトレイ.Select()
    End Sub

    Private Sub 連動SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 連動SW.Click
        ' Any value of 連動F other than 0 becomes 0, so repeated clicks alternate between 0 and 1;
        ' both windows then recolour their link buttons.
        If 連動F = 0 Then
            連動F = 1
        Else
            連動F = 0
        End If
        Call 連動SWDSP()
        窓1.連動SWDSP()

    End Sub

    Public Sub 連動SWDSP()
        ' Values other than 0 and 1 leave the button colour unchanged.
        Select Case 連動F
            Case 0
                連動SW.BackColor = Color.LightSteelBlue
            Case 1
                連動SW.BackColor = Color.LightGreen
        End Select
    End Sub
    Public Sub 両窓BUFF連動()
        Dim DIR1 As Integer
        DIR1 = 0

        ' The buffer is copied only when both windows show the same FileListBox1 path; 窓1's state
        ' is saved with BK14退避 before the copy and restored with 復帰F1 and 復帰F2 after it.
        If Me.FileListBox1.Path = 窓1.FileListBox1.Path Then
            窓1.処理中表示()
            窓1.BK14退避()
            両窓BUFFCOPY2TO1()
            窓1.BK14復帰(復帰F1, 復帰F2)
            窓1.FileListBox1.Refresh()
            DirModeCHK(1, 0, PDIR(窓NO))
            窓1.STATUS表示()
            窓1.処理中消去()
        End If
    End Sub
    Public Sub 両窓BUFFCOPY1TO2()


    End Sub

    '窓1へbuff情報の転送
    Public Sub 両窓BUFFCOPY2TO1()
        Dim IDIR As Integer
        Dim J As Integer
        Dim L As Integer
        Dim IX As Integer
        Dim IY As Integer

        窓1.WSYSF = 1
        ' 窓1's sort flag is captured before the copy so that its own ordering is reapplied at the
        ' end; for example, 並FLG = 3 gives SORT_EXE(23, 0).
        IDIR = 窓1.並FLG
        'buffの行数の調整


        If Me.BUFF.Rows.Count > 窓1.BUFF.Rows.Count Then
            'もともとのbuff行数が多い場合、行数を追加
            IY = Me.BUFF.Rows.Count - 窓1.BUFF.Rows.Count
            For J = 1 To IY
                窓1.BUFF.Rows.Add()
            Next J
        Else
            'もともとのbuff行数が多い場合、余分な行を削除
            Do While 窓1.BUFF.Rows.Count > Me.BUFF.Rows.Count
                窓1.BUFF.Rows.RemoveAt(窓1.BUFF.Rows.Count - 1)
            Loop
        End If


        ' Copies columns 0 through 17, values and background colours, row by row, so both grids
        ' need at least 18 columns.
        For J = 0 To Me.BUFF.Rows.Count - 1
            For IX = 0 To 17
                '情報転記
                窓1.BUFF(IX, J).Value = Me.BUFF(IX, J).Value
                '背景色
                窓1.BUFF(IX, J).Style.BackColor = Me.BUFF(IX, J).Style.BackColor
            Next IX
            ' A plain folder's thumbnail (12) in this window's work folder is 窓1's in its own.
            窓1.BUFF(12, J).Value = Replace(Me.BUFF(12, J).Value, WORKDIR(2), WORKDIR(1))
        Next J
        ' Both windows' IMGCNT end up equal to this window's row count.
        IMGCNT = Me.BUFF.Rows.Count
        窓1.IMGCNT = IMGCNT

        窓1.SORT_EXE(IDIR + 20, 0)

        窓1.WSYSF = 0
    End Sub

    Public Sub 情報窓OPEN()
        ' The info window is shown and the panel redrawn only on the first call while WOPENF(3)
        ' stays 1; SBTN3 still selects the window on every click.
        If WOPENF(3) = 0 Then
            WOPENF(3) = 1
            情報表示.Show()
            SBTNPNL表示()
        End If
    End Sub

    '選択画像仮置き追加
    Private Sub 選択画像仮置き追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択画像仮置き追加ToolStripMenuItem.Click
        Dim J As Integer
        Dim K As Integer

        ' Nothing happens unless the tray is open and at least one image is selected (INSEL > 0).
        If WOPENF(6) = 1 And INSEL > 0 Then

            ' Rows whose C08 is above 0 are the selected ones; window 1 appends to the tray's DGV1
            ' and any other window to DGV2. K is the row count before Add, so the header is
            ' zero-based: a tray holding 4 rows labels the new one "4".
            For J = 0 To Me.BUFF.Rows.Count - 1
                '選択画像
                If Me.BUFF("C08", J).Value > 0 Then
                    '左右仮置きへ追加
                    If 窓NO = 1 Then
                        'Left
                        K = 仮置きトレイ.DGV1.Rows.Count
                        仮置きトレイ.DGV1.Rows.Add()
                        仮置きトレイ.DGV1.Rows(K).HeaderCell.Value = K.ToString
                        ' For DIRF 0 or 1 the file name from column 3 goes into tray column 0; for
                        ' 2 or 3 that column is left empty. The remaining columns take DIRF, the
                        ' catalog path (column 12), 0 and column 17.
                        Select Case DIRF(窓NO)
                            Case 0
                                仮置きトレイ.DGV1.Item(0, K).Value = BUFF.Item(3, J).Value
                            Case 1
                                仮置きトレイ.DGV1.Item(0, K).Value = BUFF.Item(3, J).Value
                            Case 2

                            Case 3

                        End Select
                        仮置きトレイ.DGV1.Item(1, K).Value = DIRF(窓NO)
                        仮置きトレイ.DGV1.Item(2, K).Value = BUFF.Item(12, J).Value
                        仮置きトレイ.DGV1.Item(3, K).Value = 0
                        仮置きトレイ.DGV1.Item(4, K).Value = BUFF.Item(17, J).Value
                    Else
                        'Right
                        K = 仮置きトレイ.DGV2.Rows.Count
                        仮置きトレイ.DGV2.Rows.Add()
                        仮置きトレイ.DGV2.Rows(K).HeaderCell.Value = K.ToString
                        Select Case DIRF(窓NO)
                            Case 0
                                仮置きトレイ.DGV2.Item(0, K).Value = BUFF.Item(3, J).Value
                            Case 1
                                仮置きトレイ.DGV2.Item(0, K).Value = BUFF.Item(3, J).Value
                            Case 2

                            Case 3

                        End Select
                        仮置きトレイ.DGV2.Item(1, K).Value = DIRF(窓NO)
                        仮置きトレイ.DGV2.Item(2, K).Value = BUFF.Item(12, J).Value
                        仮置きトレイ.DGV2.Item(3, K).Value = 0
                        仮置きトレイ.DGV2.Item(4, K).Value = BUFF.Item(17, J).Value
                    End If

                End If

            Next J

            仮置きトレイ.画面再描写2()
            ' After the transfer the selection is cleared, the image view is redrawn only when
            ' DSPSW is 0, and the cleared selection is passed on through 両窓INSEL連動.
            INSEL_ALLCLR()
            If DSPSW = 0 Then
                画像表示(0)
            End If
            '連動の場合
            両窓INSEL連動()
        End If
    End Sub

    Private Sub ファイルToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルToolStripMenuItem.Click
        ' The isb load, isb save and forced-pattern items are enabled only on tab 2.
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

    Private Sub Dir構成isb読込ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dir構成isb読込ToolStripMenuItem.Click

        ' AndAlso shows the prompt only when DATA変更F is 1; a cancel leaves before any state
        ' changes.
        If DATA変更F = 1 AndAlso MsgBox("画像に変更があります。読込を実行すると現在の変更データが消滅します。先に保存実行を推奨します。読込実行しますか?", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
            Exit Sub
        End If
        処理中表示()
        DSPSW = 1
        BK14退避()
        ' BUFF is put back into C00 order with 並FLG reset to 0 before its rows are deleted and
        ' rebuilt.
        BUFF.Sort(BUFF.Columns.Item("C00"), System.ComponentModel.ListSortDirection.Ascending)
        並FLG = 0
        退避BUFF初期設定()
        Me.FileListBox1.Refresh()
        Me.FileListBox2.Refresh()
        ' FLG 0 re-catalogues only rows that need it; the forced menu passes 1.
        WISB読込(0)

        BK14復帰(0, 0)
        両窓BUFF連動()
        STATUS表示()
        処理中消去()
    End Sub

    ''' <summary>
    ''' Same sequence as the isb load but with no unsaved-change prompt and no FileListBox refresh,
    ''' and FLG = 1 makes ISB読込 re-catalogue every valid row.
    ''' </summary>
    Private Sub 強制PAT作成読込ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 強制PAT作成読込ToolStripMenuItem.Click

        処理中表示()
        DSPSW = 1
        BK14退避()
        BUFF.Sort(BUFF.Columns.Item("C00"), System.ComponentModel.ListSortDirection.Ascending)
        並FLG = 0
        退避BUFF初期設定()
        WISB読込(1)

        BK14復帰(0, 0)
        両窓BUFF連動()
        STATUS表示()
        処理中消去()
    End Sub
    ''' <summary>
    ''' For each folder J in ListBox4, ISB読込 rebuilds BKBUFF and its rows marked valid are appended
    ''' to BUFF. An empty ListBox4 leaves BUFF empty and IMGCNT at 0.
    ''' </summary>
    Public Sub WISB読込(ByVal FLG As Integer)
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        Dim P As Integer

        'BUFF全行削除
        BUFF全行削除()
        Me.IMGCNT = 0
        For J = 0 To Me.ListBox4.Items.Count - 1
            Me.FileListBox2.Path = CType(Me.ListBox4.Items.Item(J), String)
            ISB読込(FLG, CType(Me.ListBox4.Items.Item(J), String), 1, J)
            For K = 0 To Me.BKBUFF.Rows.Count - 1
                ' Column 8 marks rows that ISB読込 found as existing files or freshly catalogued.
                If Me.BKBUFF.Item(8, K).Value > 0 Then
                    '有効な画像のbuff へ移動

                    Me.BUFF.Rows.Add()
                    Me.BUFF.Rows(Me.IMGCNT).HeaderCell.Value = Me.IMGCNT.ToString
                    ' Column 0 is the 1-based running position across all folders, and column 8 is
                    ' reset to 0 in BUFF after the copy.
                    Me.BUFF.Item(0, Me.IMGCNT).Value = Me.IMGCNT + 1
                    For L = 1 To 17
                        Me.BUFF.Item(L, Me.IMGCNT).Value = Me.BKBUFF.Item(L, K).Value
                    Next L
                    Me.BUFF.Item(8, Me.IMGCNT).Value = 0
                    ' Offsetting column 2 by 20000 per folder keeps values from different folders
                    ' apart while each stays below 20000; for example, folder 2 with value 15
                    ' stores 40015. Columns 16 and 17 record the folder index.
                    Me.BUFF.Item(2, Me.IMGCNT).Value = Me.BUFF.Item(2, Me.IMGCNT).Value + (20000 * J)
                    Me.BUFF.Item(16, Me.IMGCNT).Value = J
                    Me.BUFF.Item(17, Me.IMGCNT).Value = J
                    Me.IMGCNT = Me.IMGCNT + 1
                End If

            Next K
            ' Renumbering and sorting run after each folder, not once at the end.
            BUFFRENUM(0)
            SORT_EXE(20, 1)
        Next J

        ' When WDBIC for this window is above 1, block mode is switched on and grid sorting off;
        ' otherwise sorting is switched on.
        If WDBIC(窓NO) > 1 Then
            BLKSW_ON()

        End If
        If WDBIC(窓NO) > 1 Then
            BUFF_SORT_OFF()
        Else
            BUFF_SORT_ON()
        End If
        ' IMGCNT is resynced to the real row count after the renumbering and sorting.
        Me.IMGCNT = Me.BUFF.Rows.Count

        ' Clearing the change flag means the next isb load will not prompt.
        DATA変更F = 0
    End Sub


    Sub ISB読込(ByVal FLG As Integer, ByVal WFDIR As String, ByVal WDIRF As Integer, ByVal WNO As Integer)
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        Dim P As Integer
        Dim Q As Integer
        Dim R As Integer
        Dim S As Integer
        Dim T As Integer
        Dim Z As Integer
        Dim X As Integer
        Dim IMGDIR As String
        Dim IMGFLNAME As String
        Dim CATALOGC As String
        Dim CATALOGN As String
        Dim FLGK As Integer
        Dim BUFFK As Integer
        Dim WDATE As String
        Dim XDATE As String
        Dim XSIZE As Long
        Dim FI As System.IO.FileInfo
        Dim FI2 As System.IO.FileInfo
        Dim IRET As Integer
        Dim IDIR As Integer
        Dim IBLK As Integer
        Dim XDIR As Integer
        Dim XIMG As Integer
        Dim XLK As Integer
        Dim BUFTX As Integer
        Dim CATALOGR As Integer
        Dim BUFF3 As Integer
        Dim CNT1 As Integer

        Dim PATADR As Integer


        ' BKBUFF is re-initialised on every call, before the check for the config file.
        Call 退避BUFF初期設定()

        Me.FileListBox2.Path = WFDIR

        ' A folder without _ISconfig.isb returns at once, before anything is read for it.
        If Dir(WFDIR & "\" & "_ISconfig.isb") = "_ISconfig.isb" Then

        Else
            Exit Sub
        End If

        PDIR(窓NO) = Me.FileListBox1.Path
        ' FDIR becomes the base of every Dir and file path below, and FNAME is later reused for
        ' each image being catalogued.
        FDIR = WFDIR
        FNAME = "_ISconfig.isb"

        DBREAD_ISB(窓NO, WNO)

        ' New rows take block numbers counting up from BLKEND.
        IBLK = Me.BLKEND

        'BKBUFFを列0順にソート
        WSYSF = 0
        Me.BKBUFF.Sort(BKBUFF.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
        WSYSF = 1

        'ISBFILEに記載の画像の削除
        For K = 0 To Me.BKBUFF.Rows.Count - 1

            Z = -1

            For L = 1 To Me.FileListBox2.Items.Count
                IMGFLNAME = Me.FileListBox2.Items(L - 1)
                If WDIRF < 2 Then
                    '=IMG
                    If Me.BKBUFF.Item(3, K).Value = IMGFLNAME Then
                        Z = L
                        Exit For
                    End If
                End If
                If WDIRF = 2 Then
                    '=CTG
                    If CStr(Microsoft.VisualBasic.Right("00000000" & Me.BKBUFF.Item(1, K).Value, 8)) = CStr(Microsoft.VisualBasic.Left(IMGFLNAME, Len(IMGFLNAME) - 4)) Then
                        Z = L
                        Exit For
                    End If

                End If


            Next L

            ' An unmatched row has all 18 columns zeroed, its name blanked and its background set
            ' to white. Column 0 becomes 0, so the catalog pass skips it, and its empty name
            ' cannot match again later.
            If Z = -1 Then
                '存在しない画像か、登録済みのファイル名の場合画像BUFFREC.を削除
                For M = 0 To 17
                    Me.BKBUFF.Item(M, K).Value = 0
                    Me.BKBUFF.Item(3, K).Value = ""
                    Me.BKBUFF.Item(M, K).Style.BackColor = Color.White
                Next M


            End If

        Next K

        ' Second pass: keeps column 9 only when the catalog path in column 12 still points at an
        ' existing file. For example, "\ISVCatalog\abc.ctg" with image "abc.jpg" gives IMGFLNAME
        ' "abc.ctg" and base "abc", and Dir(FDIR & "\ISVCatalog\abc.ctg") must return "abc.ctg".
        For K = 0 To Me.BKBUFF.Rows.Count - 1

            Z = -1
            P = -1

            If Len(Me.BKBUFF.Item(12, K).Value) > 0 Then
                '一旦、ディレクトリを除いたファイル名を取り出し
                For M = 1 To Len(Me.BKBUFF.Item(12, K).Value)
                    If Mid(CType(Me.BKBUFF.Item(12, K).Value, String), M, 1) = "\" Then
                        P = M 'P=最後に指定したディレクトリ記号の位置
                    End If
                Next M
                ' A path with no backslash, or one ending in a backslash, yields an empty name, so
                ' the row fails the check.
                If P > 0 And P < Len(Me.BKBUFF.Item(12, K).Value) Then
                    IMGFLNAME = Microsoft.VisualBasic.Right(Me.BKBUFF.Item(12, K).Value, Len(Me.BKBUFF.Item(12, K).Value) - P)

                Else
                    IMGFLNAME = ""
                End If
                If Len(IMGFLNAME) > 0 Then
                    If WDIRF < 2 Then
                        '=img
                        If CStr(Microsoft.VisualBasic.Left(Me.BKBUFF.Item(3, K).Value, Len(Me.BKBUFF.Item(3, K).Value) - 4)) = CStr(Microsoft.VisualBasic.Left(IMGFLNAME, Len(IMGFLNAME) - 4)) Then
                            If CStr(Dir(FDIR & Me.BKBUFF.Item(12, K).Value)) = IMGFLNAME Then
                                Z = 1
                            End If
                        End If
                    End If
                    If WDIRF = 2 Then
                        '=ctg
                        If CStr(Microsoft.VisualBasic.Right("00000000" & Me.BKBUFF.Item(1, K).Value, 8)) = CStr(Microsoft.VisualBasic.Left(IMGFLNAME, Len(IMGFLNAME) - 4)) Then
                            If CStr(Dir(FDIR & Me.BKBUFF.Item(12, K).Value)) = IMGFLNAME Then
                                Z = 1
                            End If
                        End If

                    End If
                End If
            End If

            '存在しない場合、絶対アドレス情報を削除
            If Z = -1 Then
                ' A column 9 shorter than 3 characters later triggers re-cataloguing when the
                ' image exists.
                Me.BKBUFF.Item(9, K).Value = ""
            End If
        Next K
        'FNAME_CHK()のFNAMEをフォルダ最後で検証
        If FNAME_CHK() = 0 Then
            ' Progress is Int(L / count * 100), so file 3 of 12 shows 25.
            For L = 1 To Me.FileListBox2.Items.Count
                '進行状況ON
                Me.PROCBAR.Value = Int(((L / Me.FileListBox2.Items.Count) * 100))
                K = 0
                IMGFLNAME = Me.FileListBox2.Items(L - 1)
                K = FileCHK(IMGFLNAME)
                ' FileCHK results of 3 and 4 are treated like 0, so those files are neither
                ' matched nor added.
                If K = 3 Or K = 4 Then
                    K = 0
                End If
                If K > 0 Then
                    Z = -1
                    For P = 0 To Me.BKBUFF.Rows.Count - 1
                        If WDIRF < 2 Then
                            '=IMG
                            If Me.BKBUFF.Item(3, P).Value = IMGFLNAME Then
                                Z = P
                                Exit For
                            End If
                        End If
                        If WDIRF = 2 Then
                            '=CTG
                            If CStr(Microsoft.VisualBasic.Right("00000000" & Me.BKBUFF.Item(1, P).Value, 8)) = CStr(Microsoft.VisualBasic.Left(IMGFLNAME, Len(IMGFLNAME) - 4)) Then
                                Z = P
                                Exit For
                            End If

                        End If

                    Next P
                    ' Exit For leaves P equal to Z, so the matched row is the one marked valid.
                    If Z > -1 Then
                        '登録済みの画像ファイル
                        Me.BKBUFF.Item(8, P).Value = 1
                    Else
                        'BUFF行を追加する
                        Me.BKBUFF.Rows.Add()
                        ' The new row must sit at index BKBUFFC, so BKBUFFC has to equal the row
                        ' count before Add. Column 0 = BKBUFFC + 1 is positive, so the row is
                        ' catalogued below.
                        Me.BKBUFF.Rows(Me.BKBUFFC).HeaderCell.Value = Me.BKBUFFC.ToString
                        Me.BKBUFF.Item(0, Me.BKBUFFC).Value = Me.BKBUFFC + 1
                        'IMG NO
                        Me.BKBUFF.Item(1, Me.BKBUFFC).Value = 0
                        'Srce Blk
                        Me.BKBUFF.Item(2, Me.BKBUFFC).Value = IBLK
                        'FILE名
                        Me.BKBUFF.Item(3, Me.BKBUFFC).Value = IMGFLNAME
                        '日時
                        WDATE = Format(System.IO.File.GetLastWriteTime(WFDIR & "\" & IMGFLNAME), "yyyy/MM/dd HH:mm:ss")
                        Me.BKBUFF.Item(4, Me.BKBUFFC).Value = WDATE
                        'サイズ
                        FI = New System.IO.FileInfo(WFDIR & "\" & IMGFLNAME)
                        XSIZE = FI.Length
                        Me.BKBUFF.Item(5, Me.BKBUFFC).Value = XSIZE

                        Me.BKBUFF.Item(6, Me.BKBUFFC).Value = 0
                        Me.BKBUFF.Item(7, Me.BKBUFFC).Value = 0
                        Me.BKBUFF.Item(8, Me.BKBUFFC).Value = 1
                        Me.BKBUFF.Item(9, Me.BKBUFFC).Value = ""
                        Me.BKBUFF.Item(10, Me.BKBUFFC).Value = ""
                        Me.BKBUFF.Item(11, Me.BKBUFFC).Value = ""
                        Me.BKBUFF.Item(12, Me.BKBUFFC).Value = ""
                        Me.BKBUFF.Item(13, Me.BKBUFFC).Value = ""
                        Me.BKBUFF.Item(14, Me.BKBUFFC).Value = ""
                        Me.BKBUFF.Item(15, Me.BKBUFFC).Value = ""
                        Me.BKBUFF.Item(16, Me.BKBUFFC).Value = WNO
                        Me.BKBUFF.Item(17, Me.BKBUFFC).Value = WNO

                        IBLK = IBLK + 1
                        Me.BKBUFFC = Me.BKBUFFC + 1
                    End If
                End If
            Next L
        End If

        'カタログリセット
        CATBUSY = 1
        ' CATBUSY stays 1 while the Catalog window is in use and is reset after CATALOG_CLOSE.
        Catalog.Show()
        PROCBAR.Visible = True


        IMGDIR = ""
        CATALOGC = ""
        ' Only rows with column 0 above 0 are considered for cataloguing.
        For L = 0 To Me.BKBUFF.Rows.Count - 1
            'IMGNO >0の場合、有効な画像
            If Me.BKBUFF.Item(0, L).Value > 0 Then
                If WDIRF < 2 Then
                    ' CATALOGC is the expected catalog name and IMGDIR the image file name; in
                    ' numbered mode the name is 8 digits plus the last 4 characters of column 3.
                    CATALOGC = Microsoft.VisualBasic.Left(CType(Me.BKBUFF.Item(3, L).Value, String), Len(Me.BKBUFF.Item(3, L).Value) - 4) & ".ctg"
                    IMGDIR = Me.BKBUFF.Item(3, L).Value
                End If
                If WDIRF = 2 Then
                    CATALOGC = Microsoft.VisualBasic.Right("00000000" & Me.BKBUFF.Item(1, L).Value, 8) & ".ctg"
                    IMGDIR = Microsoft.VisualBasic.Right("00000000" & Me.BKBUFF.Item(1, L).Value, 8) & Microsoft.VisualBasic.Right(Me.BKBUFF.Item(3, L).Value, 4)
                End If
                BUFTX = 0
                If Dir(FDIR & "\" & IMGDIR) = IMGDIR Then
                    BUFTX = 1
                End If
                'ISVCatalog
                CATALOGR = 0
                If Dir(FDIR & "\" & "ISVCatalog" & "\" & CATALOGC) = CATALOGC Then
                    CATALOGR = 1
                End If

                '座標値なし
                BUFF3 = 1
                ' Column 14 holds Catalog.CPAT; a value of 63 characters or fewer marks the row
                ' for re-cataloguing.
                If Len(Me.BKBUFF.Item(14, L).Value) > 63 Then
                    BUFF3 = 0
                End If

                CNT1 = 0

                ' The row is catalogued when the image exists and either column 9 is shorter than
                ' 3 characters or its .ctg file is missing. The short-pattern rule and FLG > 0 set
                ' CNT1 even when the image was not found.
                If ((Len(Me.BKBUFF.Item(9, L).Value) < 3 Or CATALOGR = 0) And BUFTX = 1) Then
                    CNT1 = 1

                End If

                If BUFF3 > 0 Then
                    CNT1 = 1
                End If

                If FLG > 0 Then
                    CNT1 = 1
                End If

                '進行状況ON
                Me.PROCBAR.Value = Int(((L / Me.BKBUFF.Rows.Count) * 100))

                If CNT1 = 1 Then
                    'セッティング
                    FNAME = CType(Me.BKBUFF.Item(3, L).Value, String)
                    ' IMGLOAD's result decides the outcome: above 0 fills the row from the Catalog
                    ' fields, and 2 ends the whole loop.
                    K = Catalog.IMGLOAD(FDIR & "\" & FNAME, 0)

                    ' The catalog goes under FDIR\ISVCatalog when that folder exists, otherwise
                    ' under this window's WORKDIR. XDATE holds that directory, relative
                    ' ("\ISVCatalog") or absolute, and is stored in column 12.
                    If Dir(FDIR & "\" & "ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                        CATALOGN = FDIR & "\ISVCatalog\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4)
                        XDATE = "\" & "ISVCatalog"

                    Else
                        CATALOGN = WORKDIR(窓NO) & "\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4)
                        XDATE = WORKDIR(窓NO)
                    End If
                    ' The catalog target path is shown both in Catalog.TX2 and in this window's
                    ' caption.
                    Catalog.TX2.Text = CATALOGN
                    Me.Text = CATALOGN

                    If K > 0 Then
                        'date
                        WDATE = Format(System.IO.File.GetLastWriteTime(FDIR & "\" & FNAME), "yyyy/MM/dd HH:mm:ss")
                        Me.BKBUFF.Item(4, L).Value = WDATE
                        'サイズ
                        FI2 = New System.IO.FileInfo(FDIR & "\" & FNAME)
                        XSIZE = FI2.Length
                        ' WDATE is reused here to hold the file size.
                        WDATE = Int(XSIZE)
                        Me.BKBUFF.Item(5, L).Value = WDATE

                        '幅
                        Me.BKBUFF.Item(6, L).Value = Catalog.PICX
                        '高さ
                        Me.BKBUFF.Item(7, L).Value = Catalog.PICY
                        Me.BKBUFF.Item(8, L).Value = 1
                        ' CRC is written as hex with 4 digits (for example, 0xAB becomes "00AB")
                        ' and CODE as hex with 6 digits.
                        Me.BKBUFF.Item(9, L).Value = Microsoft.VisualBasic.Right("0000" & Hex(Catalog.CRC), 4)
                        Me.BKBUFF.Item(10, L).Value = Microsoft.VisualBasic.Right("000000" & Hex(Catalog.CODE), 6)

                        Me.BKBUFF.Item(11, L).Value = Catalog.COLCODE

                        ' Column 12 gets the catalog directory plus the image base name with .ctg,
                        ' which the second pass above checks on the next load.
                        Me.BKBUFF.Item(12, L).Value = XDATE & "\" & Microsoft.VisualBasic.Left(FNAME, Len(FNAME) - 4) & ".ctg"

                        Me.BKBUFF.Item(13, L).Value = "" 'カタログコード
                        Me.BKBUFF.Item(14, L).Value = Catalog.CPAT
                        Me.BKBUFF.Item(15, L).Value = ""
                        Me.BKBUFF.Item(16, L).Value = WNO
                        Me.BKBUFF.Item(17, L).Value = WNO

                        IRET = Catalog.IMGSAVE()

                    End If
                    'RETURN code=2ならBreak
                    If K = 2 Then
                        Exit For
                    End If
                End If
            End If
        Next L


        '進行状況off
        Me.PROCBAR.Visible = False

        'Catalog終了
        CATALOG_CLOSE()
        CATBUSY = 0

    End Sub
End Class
