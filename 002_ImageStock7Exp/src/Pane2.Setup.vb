' Sets up and refreshes the form's grid of image panels for the folder picked in DirListBox1. 初期設定
' runs once to reset status fields, load the pattern rows (PatLoad), rebuild BLKTBL, create hidden
' control pools (PIC初期設定) and lay them out (PIC画面配置). PAGE_CHK runs on each tab change. When the
' folder or the list contents differ from the recorded copies, it calls DIRLISTBCNG, which records
' the new state, rebuilds the buffer and scrolls to the row holding LKFNAME. All state is shared
' through form and module fields, most of them indexed by 窓NO.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Color
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Math

Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Updates the folder warning and TABP for the current tab. Only on index 1 does it compare the
    ''' current folder with PDIRBK(窓NO) and the lists with their snapshots through LISTCHK. It
    ''' reloads only when something changed, DLBF is 1 and CATBUSY is 0.
    ''' </summary>
    Public Sub PAGE_CHK()
        Call 処理中表示()

        Dim CHKF As Integer = 0
        Call STATUS表示()
        Select Case DLBF
            Case 0
                Me.FileListBox1.BackColor = Color.Pink
                ' Centers the warning over FileListBox1; e.g. list left 10, width 200 and warning
                ' width 100 give a left of 10 + (200 - 100) / 2 = 60.
                Me.フォルダ警告.Location = New System.Drawing.Point( _
                                                    Me.FileListBox1.Left + (Me.FileListBox1.Width - Me.フォルダ警告.Width) / 2, _
                                                    Me.FileListBox1.Top + (Me.FileListBox1.Height - Me.フォルダ警告.Height) / 2)
                Me.フォルダ警告.Visible = True
            Case 1
                Me.FileListBox1.BackColor = Color.White
                Me.フォルダ警告.Visible = False
        End Select

        Select Case Me.TC.SelectedIndex
            Case 0          '選択処理
                TABP = 1
            Case 1          '画像処理
                TABP = 2
                If Me.DirListBox1.Path <> PDIRBK(窓NO) Then
                    CHKF = 1
                End If
                If LISTCHK() = 1 Then
                    CHKF = 1
                End If
                ' 窓1.WSYSF is held at 0 for the whole reload and set back to 1 afterwards.
                If CHKF = 1 And DLBF = 1 And CATBUSY = 0 Then
                    窓1.WSYSF = 0
                    Call DIRLISTBCNG(窓NO)
                    窓1.WSYSF = 1
                ElseIf DLBF = 0 Then
                    Call BUFF全行削除()
                    Call 画像表示(0)
                    MsgBox("窓1マルチフォルダ(MDIR)にて指定済です。他のフォルダを選択して下さい")
                End If
            Case 2          '取込処理
                TABP = 3
        End Select
        Call SORTPNL表示設定()

        Call 処理中消去()
    End Sub
    ''' <summary>
    ''' Returns 1 when ListBox1 or ListBox2 differ from the snapshots in ListBox3 and ListBox4 (made
    ''' by DIRLISTBCNG) in count or in any item at the same position, otherwise 0. The loop indexes
    ''' ListBox2 by ListBox1's count, so both are expected to hold the same number of items. The
    ''' loop does not stop at the first difference, but the result is the same.
    ''' </summary>
    Public Function LISTCHK() As Integer
        Dim rtn As Integer = 0
        If Me.ListBox1.Items.Count <> Me.ListBox3.Items.Count Then
            rtn = 1
        ElseIf Me.ListBox2.Items.Count <> Me.ListBox4.Items.Count Then
            rtn = 1
        Else
            Dim i As Integer
            For i = 0 To Me.ListBox1.Items.Count - 1
                If Me.ListBox1.Items(i) <> Me.ListBox3.Items(i) Then
                    rtn = 1
                End If
                If Me.ListBox2.Items(i) <> Me.ListBox4.Items(i) Then
                    rtn = 1
                End If
            Next
        End If
        Return rtn
    End Function
    ''' <summary>
    ''' Returns 0 if any ListBox2 item equals any item of 窓1.ListBox4, and 1 when none does or
    ''' WOPENF(1) is 0. Every pair is compared, so the cost grows as the product of both counts.
    ''' </summary>
    Public Function LISTCHK2() As Integer
        Dim rtn As Integer = 1
        If WOPENF(1) <> 0 Then
            Dim i As Integer
            Dim k As Integer
            For i = 0 To Me.ListBox2.Items.Count - 1
                For k = 0 To 窓1.ListBox4.Items.Count - 1
                    If Me.ListBox2.Items(i) = 窓1.ListBox4.Items(k) Then
                        rtn = 0
                    End If
                Next
            Next
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Reloads the display for the folder in DirListBox1. Copying the lists into ListBox3, ListBox4
    ''' and ListBox6 and storing the path in PDIRBK make the next PAGE_CHK see no change until
    ''' something moves again. ListBox2 and ListBox5 are read by ListBox1's index, so all three must
    ''' be the same length.
    ''' </summary>
    Public Sub DIRLISTBCNG(ByVal NO As Integer)
        Dim NA As String
        Dim toppos As Integer
        Dim i As Integer

        Call 処理中表示()

        Me.ListBox3.Items.Clear()
        Me.ListBox4.Items.Clear()
        Me.ListBox6.Items.Clear()
        For i = 0 To Me.ListBox1.Items.Count - 1
            Me.ListBox3.Items.Add(Me.ListBox1.Items(i))
            Me.ListBox4.Items.Add(Me.ListBox2.Items(i))
            Me.ListBox6.Items.Add(Me.ListBox5.Items(i))
        Next

        ' DSPSW stays 1 while the buffer and layout are rebuilt and is cleared just before the
        ' final redraw.
        DSPSW = 1
        INSEL = 0
        PDIR(窓NO) = Me.DirListBox1.Path
        PDIRBK(窓NO) = Me.DirListBox1.Path
        ' DIRSTOCK pushes FileListBox1.Path, not DirListBox1.Path, onto the history.
        Call DIRSTOCK()
        toppos = 0
        ' Finds the last separator to keep only the final folder name; e.g. "C:\img\cats" has its
        ' last "\" at 7, and Right with 11 - 7 = 4 gives "cats". With no separator, toppos stays 0
        ' and the whole path is kept.
        For i = 1 To Len(Me.DirListBox1.Path) 'ディレクトリ名のカット　フォルダ階層を取得しDIRN(1)〜(3)にセット
            NA = Mid(Me.DirListBox1.Path, i, 1)
            If NA = "\" Or NA = "/" Then
                toppos = i
            End If
        Next i
        DIRN(窓NO) = Microsoft.VisualBasic.Right(Me.DirListBox1.Path, Len(Me.DirListBox1.Path) - toppos)
        Call DirModeCHK(2, 0, PDIR(窓NO))
        BUFFSEL = 0
        Call BUFF初期設定()
        Call BBTBLSET()
        VSBAK = 1
        Call PIC画面配置()
        ' -1 marks "no row matched yet" for the LKFNAME search below.
        BUFFSEL = -1
        Dim buff1 As Integer = 0
        Dim buffnm As String
        Dim filmode As Integer

        ' Only cases 6 and 7 search; case 5 and other values leave BUFFSEL at -1. The name is
        ' matched against column 3 with its last four characters removed; e.g. "a001.jgd" becomes
        ' "a001".
        If Len(LKFNAME) > 0 Then
            filmode = FileCHK(LKFNAME)
            Select Case filmode
                Case 5'3ファイル jpg,jgd,jgp
                Case 6'4ファイル jpg,jgd,jgp,jgw
                    buffnm = Microsoft.VisualBasic.Left(LKFNAME, Len(LKFNAME) - 4)
                    ' Marks column 8 of the first row whose name matches and keeps its column 2
                    ' value in buff1.
                    For i = 0 To Me.BUFF.Rows.Count - 1
                        If Me.BUFF.Item(3, i).Value = buffnm Then
                            Me.BUFF.Item(8, i).Value = 1
                            If BUFFSEL = -1 Then
                                BUFFSEL = i
                                buff1 = Me.BUFF.Item(2, i).Value
                                Exit For
                            End If
                        End If
                    Next
                    ' Marks every row that shares that column 2 value. If no row matched, buff1
                    ' stays 0, so rows whose column 2 is 0 are marked and BUFFSEL takes the first
                    ' of them.
                    For i = 0 To Me.BUFF.Rows.Count - 1
                        If Me.BUFF.Item(2, i).Value = buff1 Then
                            Me.BUFF.Item(8, i).Value = 1
                            If BUFFSEL = -1 Then
                                BUFFSEL = i
                            End If
                        End If
                    Next
                Case 7'1ファイル jgd
                    buffnm = Microsoft.VisualBasic.Left(LKFNAME, Len(LKFNAME) - 4)
                    ' Marks every matching row; BUFFSEL becomes the first one.
                    For i = 0 To Me.BUFF.Rows.Count - 1
                        If Me.BUFF.Item(3, i).Value = buffnm Then
                            Me.BUFF.Item(8, i).Value = 1
                            If BUFFSEL = -1 Then
                                BUFFSEL = i
                            End If
                        End If
                    Next
            End Select
        End If

        ' Rounds the selection down to the start of its panel row; e.g. BUFFSEL 13 with PNLXC 5
        ' gives Int(2.6) * 5 = 10. When LKFNAME is empty, filmode stays 0 and the scroll step
        ' below is skipped.
        If BUFFSEL = -1 Then BUFFSEL = 0
        BUFFSEL = Int(BUFFSEL / PNLXC) * PNLXC
        Select Case filmode
            Case 5, 6, 7
                ' VSBSF is 1 only while the scrollbar value is set. With BUFFSEL 10 and PNLXC 5,
                ' VSBAK is 3. If Maximum is below that, Maximum grows by one and the value takes
                ' it.
                VSBSF = 1
                VSBAK = BUFFSEL / PNLXC + 1
                If Me.VSB.Maximum >= VSBAK Then
                    Me.VSB.Value = VSBAK
                Else
                    Me.VSB.Maximum = Me.VSB.Maximum + 1
                    Me.VSB.Value = Me.VSB.Maximum
                End If
                VSBSF = 0
        End Select

        DSPSW = 0
        If DBGF > 0 Then
            MsgBox("DIRLISTBCNG-画像表示")
        End If
        If DSPSW = 0 Then
            Call 画像表示(0)
        End If

        ' Passes the path on to 窓1 only when linking is on and not suppressed, and only when the
        ' call was made for this window's own number.
        If (連動F = 1) And (連動無効F = 0) And (NO = 窓NO) Then
            窓1.DirListBox1.Path = Me.DirListBox1.Path
        End If

        ' Runs only when WOPENF(6) is 1; picks the 仮置きトレイ calls that match this window's number.
        If WOPENF(6) = 1 Then
            If 窓NO = 1 Then
                仮置きトレイ.窓1画削除()
                仮置きトレイ.画面再描写1()
            End If
            If 窓NO = 2 Then
                仮置きトレイ.窓2画削除()
                仮置きトレイ.画面再描写2()
            End If
        End If
        並FLG = 0
        Call 順列表示(1)

        ' Cleared so later reloads do not search for the same file again.
        LKFNAME = ""
        Call 処理中消去()

    End Sub
    ''' <summary>
    ''' Shifts the five-entry history down and puts the newest path at DIROLD(1); the old DIROLD(5)
    ''' is dropped. Copying runs from index 5 downward, so no entry is overwritten before it is
    ''' moved.
    ''' </summary>
    Public Sub DIRSTOCK()
        Dim i As Integer
        For i = 1 To 5 - 1
            DIROLD(5 - i + 1) = DIROLD(5 - i)
        Next
        DIROLD(1) = Me.FileListBox1.Path
    End Sub
    Private Sub 戻りToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 戻りToolStripMenuItem.Click
        ' DIROLD(2) holds the entry before the one most recently pushed. The length check skips
        ' slots that were never filled.
        If Len(Me.DIROLD(2)) > 1 Then
            Me.DirListBox1.Path = Me.DIROLD(2)
        End If
    End Sub

    ''' <summary>
    ''' Order matters. WPBASEX and WPBASEY, and WDBPDT and WDBIC from PatLoad, must be set before
    ''' PIC画面配置, because 画面配置1 reads them. BLKTBL初期設定 and PIC初期設定 must create their controls before
    ''' anything is placed.
    ''' </summary>
    Public Sub 初期設定()
        Me.PROCBAR.Visible = False
        Me.PROCBAR.Width = Me.Width - 16
        Me.PROCBAR.Top = 541
        Me.STDSP1.Text = ""
        Me.STDSP2.Text = ""
        Me.STDSP3.Text = ""
        Me.STDSP4.Text = ""
        Me.STDSP5.Text = ""
        並FLG = 0
        'SORT切替('20170527
        SPCNO = 3
        Call SORTBOX_INIT()
        Me.STDSP5.Text = "初期設定中"
        Call 処理中表示()

        TABP = 1 'TCのTAB先頭のタブNO
        SORTPF = 0
        Call SORTPNL表示設定() 'SORTパネルを表示する
        Call VSB_OFF()
        BLKINF = 1 : Me.BLKIN.BackColor = Color.LightGreen

        BLKOUTF = 1 : Me.BLKOUT.BackColor = Color.LightGreen

        ' These are the parts of the form width and height not available to panels; e.g. form
        ' width 1000 and TC width 700 give WPBASEX 310. 画面配置1 subtracts them from the form size.
        WPBASEX = Me.Width - Me.TC.Width + 10 'マージン調整
        WPBASEY = Me.Height - Me.PBASE.Height

        WISENO(窓NO) = 1

        PatLoad()   'パターン初期設定
        Call BLKTBL初期設定()
        Call PIC初期設定()

        Call DirModeCHK(2, 0, PDIR(窓NO))
        Call BUFF初期設定()
        Call BBTBLSET()
        Call PIC画面配置()
        BUFFSEL = 0

        If DBGF > 0 Then
            MsgBox("初期設定-画像表示")
        End If
        If DSPSW = 0 Then
            Call 画像表示(0)
        End If
        INSEL = 0 : Call INSEL_ALLCLR() '選択なし

        Call 順列表示(0)

        Call 処理中消去()

    End Sub
    ''' <summary>
    ''' Builds this window's pattern table from the block of ten DBPDT rows chosen by WISENO(窓NO);
    ''' e.g. WISENO 2 reads rows 11 to 20. It clears all entries first so nothing from an earlier
    ''' pattern survives.
    ''' </summary>
    Public Sub PatLoad()
        Dim PNO As Integer
        Dim PDTNO As Integer

        WDBPNAME(窓NO) = DBPNAME(WISENO(窓NO))
        WDBPUSEF(窓NO) = DBPUSEF(WISENO(窓NO))
        WDBPC(窓NO) = 0
        WDBIC(窓NO) = 0
        For PNO = 0 To 9
            For PDTNO = 0 To 6
                WDBPDT(窓NO, PNO, PDTNO) = 0
            Next
        Next
        For PNO = 0 To 9
            ' Rows whose column 1 is not above 0 are skipped, and the rest are packed from slot 0,
            ' with column 0 holding the packed index. WDBPC counts the copied rows, and WDBIC
            ' counts those whose column 2 is 1.
            If DBPDT((WISENO(窓NO) - 1) * 10 + PNO + 1, 1) > 0 Then '1:BLK番
                WDBPDT(窓NO, WDBPC(窓NO), 0) = WDBPC(窓NO)
                WDBPDT(窓NO, WDBPC(窓NO), 1) = DBPDT((WISENO(窓NO) - 1) * 10 + PNO + 1, 1)
                WDBPDT(窓NO, WDBPC(窓NO), 2) = DBPDT((WISENO(窓NO) - 1) * 10 + PNO + 1, 2)
                WDBPDT(窓NO, WDBPC(窓NO), 3) = DBPDT((WISENO(窓NO) - 1) * 10 + PNO + 1, 3)
                WDBPDT(窓NO, WDBPC(窓NO), 4) = DBPDT((WISENO(窓NO) - 1) * 10 + PNO + 1, 4)
                WDBPDT(窓NO, WDBPC(窓NO), 5) = DBPDT((WISENO(窓NO) - 1) * 10 + PNO + 1, 5)
                WDBPDT(窓NO, WDBPC(窓NO), 6) = DBPDT((WISENO(窓NO) - 1) * 10 + PNO + 1, 6)
                WDBPC(窓NO) += 1
                If WDBPDT(窓NO, WDBPC(窓NO) - 1, 2) = 1 Then
                    WDBIC(窓NO) += 1
                End If
            End If
        Next
        ' BLKSW_ON is called only when more than one copied row has column 2 equal to 1.
        If WDBIC(窓NO) > 1 Then
            Call BLKSW_ON()
        End If
        If WDBIC(窓NO) > 1 Then
            BUFF_SORT_OFF()
        Else
            BUFF_SORT_ON()
        End If
    End Sub
    '2つ以上ブロックがある場合ソート機能無効とする('20170314
    Public Sub BUFF_SORT_ON()
        Dim CL As DataGridViewColumn
        For Each CL In Me.BUFF.Columns
            CL.SortMode = DataGridViewColumnSortMode.Automatic
        Next
    End Sub
    Public Sub BUFF_SORT_OFF()
        Dim CL As DataGridViewColumn
        For Each CL In Me.BUFF.Columns
            CL.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub
    ''' <summary>
    ''' Creates hidden pools of 401 PICB, PICA, TXNO, TXNA and TXSZ controls (0 to 400) and 402
    ''' PictureBoxes (0 to 401), all on PBASE. Each control is brought to front as it is added, so
    ''' TXSZ ends up frontmost, then TXNA, TXNO, PIC, PICA, with PICB at the back. Running this
    ''' again would add a second set to PBASE.
    ''' </summary>
    Public Sub PIC初期設定()
        Dim K As Integer
        Dim newfont As Font

        For K = 0 To 400
            PICB(K) = New Panel
            PICB(K).Name = "PICB" & K
            PICB(K).BorderStyle = BorderStyle.None
            PICB(K).BackColor = Color.Black
            PICB(K).Width = 100
            PICB(K).Height = 100
            PICB(K).AllowDrop = True

            PICB(K).Visible = False
            PBASE.Controls.Add(PICB(K))
            PICB(K).BringToFront()
        Next
        For K = 0 To 400
            PICB(K).Location = New System.Drawing.Point(0, 0)
        Next
        For K = 0 To 400
            PICA(K) = New Panel
            PICA(K).Name = "PICA" & K
            PICA(K).BorderStyle = BorderStyle.None
            PICA(K).BackColor = COL
            PICA(K).Width = 100
            PICA(K).Height = 100
            PICA(K).AllowDrop = True

            PICA(K).Visible = False
            PBASE.Controls.Add(PICA(K))
            PICA(K).BringToFront()
            PICA(K).ContextMenuStrip = Me.MenuPIC
            AddHandler PICA(K).Click, AddressOf PICA_Click
        Next
        For K = 0 To 400
            PICA(K).Location = New System.Drawing.Point(0, 0)
        Next

        ' PIC(401) is the extra box that is not positioned by the loop below; it holds the NON.JPG
        ' image.
        For K = 0 To 400 + 1
            PIC(K) = New PictureBox
            PIC(K).Name = "PIC" & K
            PIC(K).Image = Nothing
            PIC(K).BorderStyle = BorderStyle.None
            PIC(K).BackColor = COL
            PIC(K).Height = 128
            PIC(K).Width = 128
            PIC(K).WaitOnLoad = True
            PIC(K).AllowDrop = True

            PIC(K).Visible = False
            PIC(K).ContextMenuStrip = Me.MenuPIC
            AddHandler PIC(K).MouseDown, AddressOf PIC_MouseDown
            AddHandler PIC(K).MouseUp, AddressOf PIC_MouseUp
            AddHandler PIC(K).MouseMove, AddressOf PIC_MouseMove
            AddHandler PIC(K).MouseHover, AddressOf PIC_MouseHover
            AddHandler PIC(K).DoubleClick, AddressOf PIC_DoubleClick
            AddHandler PIC(K).DragEnter, AddressOf PIC_DragEnter
            AddHandler PIC(K).DragDrop, AddressOf PIC_DragDrop

            PBASE.Controls.Add(PIC(K))
            PIC(K).BringToFront()
        Next
        For K = 0 To 400
            PIC(K).Location = New System.Drawing.Point(0, 0)
        Next

        For K = 0 To 400
            TXNO(K) = New TextBox
            TXNO(K).Name = "TXNO" & K
            TXNO(K).Text = ""
            TXNO(K).BorderStyle = BorderStyle.FixedSingle
            TXNO(K).TextAlign = HorizontalAlignment.Center
            newfont = New Font("ＭＳ ゴシック", 9)
            TXNO(K).Font = newfont
            TXNO(K).BackColor = Color.White
            TXNO(K).Multiline = True
            TXNO(K).WordWrap = False
            TXNO(K).Height = 19
            TXNO(K).Width = 128

            TXNO(K).Visible = False
            PBASE.Controls.Add(TXNO(K))
            TXNO(K).BringToFront()
        Next
        For K = 0 To 400
            TXNO(K).Location = New System.Drawing.Point(0, 0)
        Next
        For K = 0 To 400
            TXNA(K) = New TextBox
            TXNA(K).Name = "TXNA" & K
            TXNA(K).Text = ""
            TXNA(K).BorderStyle = BorderStyle.FixedSingle
            TXNA(K).TextAlign = HorizontalAlignment.Center
            newfont = New Font("ＭＳ ゴシック", 9)
            TXNA(K).Font = newfont
            TXNA(K).BackColor = Color.White
            TXNA(K).Multiline = True
            TXNA(K).WordWrap = False
            TXNA(K).Height = 19
            TXNA(K).Width = 128

            TXNA(K).Visible = False
            PBASE.Controls.Add(TXNA(K))
            TXNA(K).BringToFront()
        Next
        For K = 0 To 400
            TXNA(K).Location = New System.Drawing.Point(0, 0)
        Next
        For K = 0 To 400
            TXSZ(K) = New TextBox
            TXSZ(K).Name = "TXSZ" & K
            TXSZ(K).Text = ""
            TXSZ(K).BorderStyle = BorderStyle.FixedSingle
            TXSZ(K).TextAlign = HorizontalAlignment.Center
            newfont = New Font("ＭＳ ゴシック", 9)
            TXSZ(K).Font = newfont
            TXSZ(K).BackColor = Color.White
            TXSZ(K).Multiline = True
            TXSZ(K).WordWrap = False
            TXSZ(K).Height = 19
            TXSZ(K).Width = 128

            TXSZ(K).Visible = False
            PBASE.Controls.Add(TXSZ(K))
            TXSZ(K).BringToFront()
        Next
        For K = 0 To 400
            TXSZ(K).Location = New System.Drawing.Point(0, 0)
        Next

        PIC(401).SizeMode = PictureBoxSizeMode.StretchImage
        ' The image is copied into a new Bitmap, so the decoded image and the stream can be
        ' released right away. A missing NON.JPG makes the FileStream constructor throw.
        Dim fs As New FileStream(PRGDIR & "\NON.JPG", FileMode.Open, FileAccess.Read)
        Using img As Image = Image.FromStream(fs)
            PIC(401).Image = New Bitmap(img)
        End Using
        fs.Close()   '一応後始末
        fs.Dispose() '後始末

    End Sub

    ''' <summary>
    ''' Rebuilds BLKTBL with one column per 64 pixels of 画面Xsize and one row per 64 of 画面Ysize; e.g.
    ''' 1920 x 1080 gives columns B00 to B29 and 16 rows.
    ''' </summary>
    Public Sub BLKTBL初期設定()

        'データグリッドのクリア
        Me.BLKTBL.Dock = DockStyle.Bottom
        Dim D As String
        Dim A As Integer
        Dim C As Integer
        Dim CL As Integer
        A = Me.BLKTBL.RowCount
        If A > 0 Then
            Call Me.BLKTBL.SelectAll()
            ' Rows are copied to an array before removal so the collection is not changed while
            ' being enumerated. The uncommitted new row cannot be removed and is skipped.
            For Each Row As DataGridViewRow In Me.BLKTBL.Rows.Cast(Of DataGridViewRow).ToArray()
                If Row.IsNewRow = False Then
                    Me.BLKTBL.Rows.Remove(Row)
                End If
            Next
        End If
        CL = Me.BLKTBL.Columns.Count
        If CL > 0 Then
            For A = 1 To CL
                Me.BLKTBL.Columns.RemoveAt(0)
            Next
        End If

        BLKXC = Int(画面Xsize / 64)
        BLKYC = Int(画面Ysize / 64)

        For C = 1 To BLKXC
            ' Column names use two digits, matching the names BLKTBL_ALLCLR builds from the same
            ' counts.
            D = "B" & Microsoft.VisualBasic.Right("00" & (C - 1), 2)
            Me.BLKTBL.Columns.Add(D, D)
            Me.BLKTBL.Columns.Item(D).Width = 40
        Next
        For C = 1 To BLKYC
            Me.BLKTBL.Rows.Add()
            Me.BLKTBL.Rows(C - 1).HeaderCell.Value = (C - 1).ToString
        Next
        Call BLKTBL_ALLCLR()

    End Sub
    Public Sub BLKTBL_ALLCLR()
        Dim I As Integer
        Dim J As Integer
        Dim D As String
        ' Sets every cell to 0 with a white background; BLKXC and BLKYC must match the current
        ' columns and rows.
        For J = 0 To BLKYC - 1
            For I = 0 To BLKXC - 1
                D = "B" & Microsoft.VisualBasic.Right("00" & I, 2)
                Me.BLKTBL.Item(D, J).Value = 0
                Me.BLKTBL.Item(D, J).Style.BackColor = Color.White
            Next
        Next
    End Sub

    Public Sub PIC画面配置()
        STDSP5.Text = "PIC画面配置中"
        Call 処理中表示()
        ' With no row counted in WDBIC, nothing is laid out and the controls keep their state.
        If WDBIC(窓NO) > 0 Then
            Call 画面配置1()
            ' The counters are reset before the layout calls, and their final values tell the
            ' 残…非表示 calls where to start hiding. Panels are numbered from 1, so hiding starts at
            ' PNLCNT + 1.
            PICC = 0  'PIC
            TXNOC = 0 'TXNO
            TXNAC = 0 'TXNA
            TXSZC = 0 'TXSZ
            Call 見本表示()
            Dim X As Integer
            Dim Y As Integer
            For Y = 1 To PNLYC
                For X = 1 To PNLXC
                    Call 画面配置2(X, Y)
                    Call 画面配置3(X, Y)
                Next
            Next
            Call 残PNL非表示(PNLCNT + 1)
            Call 残PIC非表示(PICC)
            Call 残TXNO非表示(TXNOC)
            Call 残TXNA非表示(TXNAC)
            Call 残TXSZ非表示(TXSZC)

        End If
        Call 処理中消去()
    End Sub
    Public Sub 画面配置1()
        If WDBIC(窓NO) > 0 Then
            ' Panel size comes from columns 5 and 6 of the first packed pattern row. E.g. form
            ' width 1000, WPBASEX 310 and PNLW 138 give Int(690 / 138) = 5 columns, never fewer
            ' than 1.
            PNLW = WDBPDT(窓NO, 0, 5)
            PNLH = WDBPDT(窓NO, 0, 6)
            PNLXC = Int((Me.Width - WPBASEX) / PNLW)
            If PNLXC < 1 Then PNLXC = 1
            PNLYC = Int((Me.Height - WPBASEY) / PNLH)
            If PNLYC < 1 Then PNLYC = 1
            PNLCNT = PNLXC * PNLYC

            ' When BBTBL has more rows than fit, the column count is recomputed without the
            ' scrollbar width and the scrollbar is shown. Otherwise it is hidden and BUFFSEL
            ' returns to 0.
            If Me.BBTBL.RowCount > PNLCNT Then
                PNLXC = Int((Me.Width - WPBASEX - Me.VSB.Width) / PNLW)
                If PNLXC < 1 Then PNLXC = 1
                PNLCNT = PNLXC * PNLYC
                Call VSB_ON(0)
            Else
                Call VSB_OFF()
                BUFFSEL = 0
            End If
        End If
    End Sub
    Public Sub 画面配置2(ByVal X As Integer, ByVal Y As Integer)
        Dim NO As Integer
        ' Panels are numbered row by row from 1; e.g. PNLXC 5, X 2 and Y 3 give 12. The arrays end
        ' at 400, so PNLCNT must not exceed 400.
        NO = (Y - 1) * PNLXC + X
        PICB(NO).Left = (X - 1) * PNLW
        PICB(NO).Top = (Y - 1) * PNLH
        PICB(NO).Width = PNLW
        PICB(NO).Height = PNLH

        ' PICA is inset 2 pixels on every side inside PICB, so it is 4 pixels smaller in width and
        ' height.
        PICA(NO).Left = (X - 1) * PNLW + 2
        PICA(NO).Top = (Y - 1) * PNLH + 2
        PICA(NO).Width = PNLW - 4
        PICA(NO).Height = PNLH - 4
    End Sub
End Class
