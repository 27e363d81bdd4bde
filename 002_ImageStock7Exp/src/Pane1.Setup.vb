' Sets up and refreshes a form's thumbnail pane. 初期設定 runs once: PatLoad copies the window's
' layout pattern, PIC初期設定 creates the pooled panels, pictures and text boxes, and PIC画面配置
' positions them using the grid sizes that 画面配置1 derives. PAGE_CHK reacts to tab changes and, on
' the folder tab, calls DIRLISTBCNG when the folder or the list boxes differ from the last
' snapshot. DIRLISTBCNG stores the folder and its history, rebuilds the buffer and layout, then
' marks and scrolls to the rows matching LKFNAME. Shared globals, many indexed by 窓NO (WDBPDT,
' PNLXC, BUFFSEL and others), carry state between these steps.
Imports VB = Microsoft.VisualBasic
Partial Public Class 窓1
	Inherits System.Windows.Forms.Form
	
	Public Sub PAGE_CHK()
		
		処理中表示()
		
		' PCHF becomes 1 when the folder tab needs a reload; it starts at 0 on every call.
		Dim PCHF As Integer
		PCHF = 0
		
		STATUS表示()
		
		' DLBF 0 marks the selected folder as unusable here: the file list turns pink and the
		' warning label is centered over it, at the list's position plus half the leftover width
		' and height.
		Select Case DLBF
			Case 0
				FileListBox1.BackColor = System.Drawing.Color.Pink
				フォルダ警告.Location = New System.Drawing.Point((FileListBox1.Left) + (FileListBox1.Width - フォルダ警告.Width) / 2, (FileListBox1.Top) + (FileListBox1.Height - フォルダ警告.Height) / 2)
				フォルダ警告.Visible = True
			Case 1
				FileListBox1.BackColor = System.Drawing.Color.White
				フォルダ警告.Visible = False
		End Select
		
		' TABP mirrors the selected tab as 1 to 3; only the second tab (index 1) can trigger a
		' folder reload.
		Select Case TC.SelectedIndex
			Case 0
				TABP = 1
			Case 1
				
				TABP = 2
				
				' PDIRBK holds the path last loaded by DIRLISTBCNG, so a different path means the
				' user moved to another folder.
				If DirListBox1.Path <> PDIRBK(窓NO) Then
					
					PCHF = 1
					
				End If
				
				' LISTCHK is called here; it returns 1 when ListBox1 or ListBox2 no longer match
				' their snapshots in ListBox3 and ListBox4.
				If LISTCHK = 1 Then
					
					PCHF = 1
					
				End If
				
				' A reload happens only when the folder is usable and CATBUSY is 0; 窓2.WSYSF is
				' held at 0 for the whole DIRLISTBCNG call and set back to 1 afterwards.
				If PCHF = 1 And DLBF = 1 And CATBUSY = 0 Then
					窓2.WSYSF = 0
					DIRLISTBCNG(窓NO)
					窓2.WSYSF = 1
				ElseIf DLBF = 0 Then 
					' For an unusable folder the buffer is emptied and the display redrawn before
					' the message says the folder is already assigned in window 2's multi-folder
					' list.
					BUFF全行削除()
					画像表示(0)
					MsgBox("窓2マルチフォルダ(MDIR)にて指定済です。他のフォルダを選択して下さい")
				End If
			Case 2
				TABP = 3
		End Select
		
		SORTPNL表示設定()
		
		処理中消去()
		
	End Sub
	
	''' <summary>
	''' Returns 1 if the live lists differ from the copies made by DIRLISTBCNG, comparing counts
	''' first and then each index; 0 means unchanged. Example: ListBox1 {a,b} against ListBox3 {a,c}
	''' gives 1 at index 1.
	''' </summary>
	Public Function LISTCHK() As Integer
		
		Dim LOLD As Integer
		
		LISTCHK = 0
		
		If ListBox1.Items.Count <> ListBox3.Items.Count Then
			LISTCHK = 1
			Exit Function
		End If
		
		If ListBox2.Items.Count <> ListBox4.Items.Count Then
			LISTCHK = 1
			Exit Function
		End If
		
		
		' The loop keeps scanning after a mismatch; the result can only go from 0 to 1.
		For LOLD = 0 To ListBox1.Items.Count - 1
			If ListBox1.Items(LOLD) <> ListBox3.Items(LOLD) Then
				LISTCHK = 1
			End If
			If ListBox2.Items(LOLD) <> ListBox4.Items(LOLD) Then
				LISTCHK = 1
			End If
		Next 
	End Function
	
	''' <summary>
	''' Returns 0 when any ListBox2 item also appears in 窓2.ListBox4, otherwise 1. When WOPENF(1) is
	''' false, nothing is compared and the result is 1.
	''' </summary>
	Function LISTCHK2() As Integer
		
		Dim LO1 As Integer
		Dim LO2 As Integer
		
		LISTCHK2 = 1
		
		If WOPENF(1) Then
			
			For LO1 = 0 To ListBox2.Items.Count - 1
				For LO2 = 0 To 窓2.ListBox4.Items.Count - 1
					
					If ListBox2.Items(LO1) = 窓2.ListBox4.Items(LO2) Then
						LISTCHK2 = 0
					End If
					
				Next 
			Next 
			
		End If
	End Function
	
    ''' <summary>
    ''' Reloads the pane for the folder shown in DirListBox1. It snapshots the lists for LISTCHK,
    ''' stores the folder, and rebuilds the buffer and layout. If LKFNAME names a file, it then
    ''' marks that file's rows and scrolls to the panel row holding the first one. NO is used only
    ''' to decide whether the path is pushed to 窓2.
    ''' </summary>
    Public Sub DIRLISTBCNG(ByVal NO As Integer)

        Dim LO As Integer
        Dim POS As Integer

        Dim LONAME As String

        Dim FR1 As Integer
        Dim FR2 As Integer


        処理中表示()

        ListBox3.Items.Clear()
        ListBox4.Items.Clear()

        ListBox6.Items.Clear()
        ' ListBox2 and ListBox5 are indexed by ListBox1's count, so all three are expected to have
        ' the same length.
        For LO = 0 To ListBox1.Items.Count - 1
            ListBox3.Items.Add(ListBox1.Items(LO))
            ListBox4.Items.Add(ListBox2.Items(LO))
            ListBox6.Items.Add(ListBox5.Items(LO))
        Next

        ' DSPSW stays 1 during the rebuild and is cleared just before the single 画像表示 call near
        ' the end.
        DSPSW = 1

        INSEL = 0

        ' PDIR is the working folder; PDIRBK is the copy PAGE_CHK compares against.
        PDIR(窓NO) = DirListBox1.Path
        PDIRBK(窓NO) = DirListBox1.Path

        DIRSTOCK()

        ' POS ends at the last backslash or slash, so DIRN gets the final folder name. For
        ' C:\img\cats, POS is 7 and Right takes the 4 characters "cats"; a path ending in a
        ' separator gives an empty name.
        POS = 0
        For LO = 1 To Len(DirListBox1.Path) Step 1
            If Mid(DirListBox1.Path, LO, 1) = "\" Or Mid(DirListBox1.Path, LO, 1) = "/" Then
                POS = LO
            End If
        Next

        DIRN(窓NO) = VB.Right(DirListBox1.Path, Len(DirListBox1.Path) - POS)

        DirModeCHK(1, 0, PDIR(窓NO))

        BUFFSEL = 0
        BUFF初期設定()
        BBTBLSET()

        VSBAK = 1

        PIC画面配置()

        ' -1 means no row has matched LKFNAME yet; it falls back to 0 further down.
        BUFFSEL = -1

        FR2 = 0

        If Len(LKFNAME) > 0 Then

            ' FR1 stays 0 when LKFNAME is empty, so the scroll block below is skipped. For case 5
            ' nothing is marked, but scrolling still runs, to the top row.
            FR1 = FileCHK(LKFNAME)


            Select Case FR1

                Case 5

                Case 6
                    ' The last four characters (an extension such as .jpg) are dropped and the
                    ' rest is matched against column 3; setting column 8 to 1 marks a row.
                    LONAME = VB.Left(LKFNAME, Len(LKFNAME) - 4)

                    ' Only the first match is taken; its column 2 value becomes FR2, and the next
                    ' loop marks every row sharing that value. If nothing matches, FR2 stays 0 and
                    ' rows whose column 2 is 0 are marked.
                    For LO = 0 To BUFF.Rows.Count - 1
                        If BUFF.Item(3, LO).Value = LONAME Then
                            BUFF.Item(8, LO).Value = 1
                            If BUFFSEL = -1 Then
                                BUFFSEL = LO
                                FR2 = BUFF.Item(2, LO).Value
                                Exit For
                            End If
                        End If
                    Next LO
                    For LO = 0 To BUFF.Rows.Count - 1
                        If BUFF.Item(2, LO).Value = FR2 Then
                            BUFF.Item(8, LO).Value = 1
                            If BUFFSEL = -1 Then
                                BUFFSEL = LO
                            End If
                        End If
                    Next LO

                Case 7
                    LONAME = VB.Left(LKFNAME, Len(LKFNAME) - 4)
                    ' Case 7 marks every row whose name matches and selects the first of them.
                    For LO = 0 To BUFF.Rows.Count - 1
                        If BUFF.Item(3, LO).Value = LONAME Then
                            BUFF.Item(8, LO).Value = 1
                            If BUFFSEL = -1 Then
                                BUFFSEL = LO
                            End If
                        End If
                    Next LO
            End Select
        End If

        If BUFFSEL = -1 Then
            BUFFSEL = 0
        End If

        ' Rounds BUFFSEL down to the first index of its panel row: with PNLXC 4, index 10 becomes
        ' 8.
        BUFFSEL = Int(BUFFSEL / PNLXC) * PNLXC

        Select Case FR1
            Case 5, 6, 7
                VSBSF = 1
                ' VSBAK is the 1-based row number, 3 for index 8 with 4 panels per row. If it
                ' exceeds the scrollbar maximum, the maximum is raised by one and used instead.
                ' VSBSF is 1 only while the value is set.
                VSBAK = (BUFFSEL / PNLXC) + 1
                If VSB.Maximum >= VSBAK Then
                    VSB.Value = VSBAK
                Else
                    VSB.Maximum = VSB.Maximum + 1
                    VSB.Value = VSB.Maximum
                End If
                VSBSF = 0
        End Select

        DSPSW = 0

        If DBGF > 0 Then
            MsgBox("DIRLISTBCNG-画像表示")
        End If

        If DSPSW = 0 Then
            画像表示(0)
        End If

        ' The path is mirrored to 窓2 only when linking is on, not suspended, and the call is for
        ' this window's own number.
        If 連動F = 1 And 連動無効F = 0 And NO = 窓NO Then
            窓2.DirListBox1.Path = DirListBox1.Path
        End If

        '窓１の場合
        If WOPENF(6) = 1 Then
            ' When the tray form is open (WOPENF(6) = 1), only the part belonging to this window
            ' number is cleared and redrawn.
            If 窓NO = 1 Then
                仮置きトレイ.窓1画削除()
                仮置きトレイ.画面再描写1()
            End If
            '窓２の場合
            If 窓NO = 2 Then
                仮置きトレイ.窓2画削除()
                仮置きトレイ.画面再描写2()
            End If
        End If

        並FLG = 0

        順列表示(1)

        ' Clearing LKFNAME stops the next reload from marking the same file again.
        LKFNAME = ""

        処理中消去()

    End Sub

    ''' <summary>
    ''' Pushes the folder onto a five-slot history. Copying runs from the top down (5←4, 4←3, 3←2,
    ''' 2←1), so no entry is overwritten before it moves and the oldest is dropped. Slot 1 then gets
    ''' FileListBox1.Path.
    ''' </summary>
    Sub DIRSTOCK()
        Dim LO As Integer
        For LO = 1 To 4
            DIROLD(5 - LO + 1) = DIROLD(5 - LO)
        Next
        DIROLD(1) = FileListBox1.Path
    End Sub

    ''' <summary>
    ''' Returns to DIROLD(2), the folder before the current one; slots shorter than two characters
    ''' count as empty.
    ''' </summary>
    Private Sub 戻りToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 戻りToolStripMenuItem.Click
        If Len(DIROLD(2)) > 1 Then
            DirListBox1.Path = DIROLD(2)
        End If
    End Sub

    ''' <summary>
    ''' One-time pane setup. Order matters: PatLoad must fill WDBPDT and WDBIC before layout, and
    ''' PIC初期設定 must create the pooled controls before PIC画面配置 positions them.
    ''' </summary>
    Public Sub 初期設定()
        PROCBAR.Visible = False
        PROCBAR.Width = Me.Width - 16
        PROCBAR.Top = 541

        STDSP1.Text = ""
        STDSP2.Text = ""
        STDSP3.Text = ""
        STDSP4.Text = ""
        STDSP5.Text = ""

        並FLG = 0

        SPCNO = 3

        SORTBOX_INIT()

        STDSP5.Text = "初期設定中"

        処理中表示()

        TABP = 1
        SORTPF = 0

        SORTPNL表示設定()

        VSB_OFF()

        BLKINF = 1
        BLKIN.BackColor = System.Drawing.Color.LightGreen
        BLKOUTF = 1
        BLKOUT.BackColor = System.Drawing.Color.LightGreen

        ' WPBASEX and WPBASEY are the parts of the form's width and height not available to
        ' panels; 画面配置1 subtracts them from the current size to get the grid area.
        WPBASEX = (Me.Width - TC.Width) + 10
        WPBASEY = Me.Height - PBASE.Height

        WISENO(窓NO) = 1

        PatLoad()


        BLKTBL初期設定()
        PIC初期設定()

        DirModeCHK(1, 0, PDIR(窓NO))

        BUFF初期設定()

        BBTBLSET()

        PIC画面配置()

        BUFFSEL = 0

        If DBGF > 0 Then
            MsgBox("初期設定-画像表示")
        End If

        If DSPSW = 0 Then
            画像表示(0)
        End If

        INSEL = 0
        INSEL_ALLCLR()

        順列表示(0)

        処理中消去()

    End Sub

    ''' <summary>
    ''' Copies pattern set WISENO(窓NO) from the global tables into this window's WDB* slots. DBPDT
    ''' rows are 1-based, ten per set, so set 2 entry 0 is row 11. Only entries with column 1 above
    ''' 0 are copied, packed from index 0 with the packed index in column 0. WDBPC counts the copied
    ''' entries; WDBIC counts those whose column 2 is 1.
    ''' </summary>
    Public Sub PatLoad()
        Dim BPNO As Integer
        Dim BUFNO As Integer

        WDBPNAME(窓NO) = DBPNAME(WISENO(窓NO))
        WDBPUSEF(窓NO) = DBPUSEF(WISENO(窓NO))
        WDBPC(窓NO) = 0
        WDBIC(窓NO) = 0
        ' All ten entries are cleared first, so a smaller set leaves nothing behind from the
        ' previous one.
        For BPNO = 0 To 9
            For BUFNO = 0 To 6
                WDBPDT(窓NO, BPNO, BUFNO) = 0
            Next
        Next

        For BPNO = 0 To 9 Step 1

            If DBPDT((WISENO(窓NO) - 1) * 10 + BPNO + 1, 1) > 0 Then
                WDBPDT(窓NO, WDBPC(窓NO), 0) = WDBPC(窓NO)
                WDBPDT(窓NO, WDBPC(窓NO), 1) = DBPDT((WISENO(窓NO) - 1) * 10 + BPNO + 1, 1)
                WDBPDT(窓NO, WDBPC(窓NO), 2) = DBPDT((WISENO(窓NO) - 1) * 10 + BPNO + 1, 2)
                WDBPDT(窓NO, WDBPC(窓NO), 3) = DBPDT((WISENO(窓NO) - 1) * 10 + BPNO + 1, 3)
                WDBPDT(窓NO, WDBPC(窓NO), 4) = DBPDT((WISENO(窓NO) - 1) * 10 + BPNO + 1, 4)
                WDBPDT(窓NO, WDBPC(窓NO), 5) = DBPDT((WISENO(窓NO) - 1) * 10 + BPNO + 1, 5)
                WDBPDT(窓NO, WDBPC(窓NO), 6) = DBPDT((WISENO(窓NO) - 1) * 10 + BPNO + 1, 6)
                WDBPC(窓NO) = WDBPC(窓NO) + 1
                If WDBPDT(窓NO, WDBPC(窓NO) - 1, 2) = 1 Then
                    WDBIC(窓NO) = WDBIC(窓NO) + 1
                End If
            End If
        Next


        ' With more than one such entry, block switching is turned on and sorting of BUFF is
        ' disabled; otherwise sorting is allowed.
        If WDBIC(窓NO) > 1 Then
            BLKSW_ON()
        End If

        If WDBIC(窓NO) > 1 Then
            BUFF_SORT_OFF()
        Else
            BUFF_SORT_ON()
        End If

    End Sub

    ''' <summary>
    ''' Allows BUFF to be sorted by clicking any column header.
    ''' </summary>
    Sub BUFF_SORT_ON()
        Dim COL As DataGridViewColumn
        For Each COL In BUFF.Columns
            COL.SortMode = DataGridViewColumnSortMode.Automatic
        Next
    End Sub

    Sub BUFF_SORT_OFF()
        Dim COL As DataGridViewColumn
        For Each COL In BUFF.Columns
            COL.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Builds fixed control pools on PBASE: 401 each of PICB and PICA panels and TXNO, TXNA and
    ''' TXSZ text boxes (indexes 0 to 400), plus 402 picture boxes, all hidden until layout shows
    ''' them. Each control is brought to front as it is added, so later groups stack above earlier
    ''' ones, with PICB at the back. PIC(401) is not positioned by the loops and holds the NON.JPG
    ''' placeholder.
    ''' </summary>
    Public Sub PIC初期設定()
        Dim LO1 As Integer
        Dim fs As System.IO.FileStream

        For LO1 = 0 To 400
            PICB(LO1) = New System.Windows.Forms.Panel
            PICB(LO1).Name = "PICB" & LO1
            PICB(LO1).BorderStyle = System.Windows.Forms.BorderStyle.None
            PICB(LO1).BackColor = System.Drawing.Color.Black
            PICB(LO1).Width = 100
            PICB(LO1).Height = 100
            PICB(LO1).AllowDrop = True
            PICB(LO1).Visible = False
            PBASE.Controls.Add(PICB(LO1))
            PICB(LO1).BringToFront()
        Next

        For LO1 = 0 To 400
            PICB(LO1).Location = New System.Drawing.Point(0, 0)
        Next

        For LO1 = 0 To 400
            PICA(LO1) = New System.Windows.Forms.Panel
            PICA(LO1).Name = "PICA" & LO1
            PICA(LO1).BorderStyle = System.Windows.Forms.BorderStyle.None
            PICA(LO1).BackColor = COL
            PICA(LO1).Width = 100
            PICA(LO1).Height = 100
            PICA(LO1).AllowDrop = True
            PICA(LO1).Visible = False
            PBASE.Controls.Add(PICA(LO1))
            PICA(LO1).BringToFront()

            PICA(LO1).ContextMenuStrip = MenuPIC
            ' One context menu and one click handler serve all 401 PICA panels.
            AddHandler PICA(LO1).Click, AddressOf PICA_Click

        Next

        For LO1 = 0 To 400
            PICA(LO1).Location = New System.Drawing.Point(0, 0)
        Next

        For LO1 = 0 To 401
            PIC(LO1) = New System.Windows.Forms.PictureBox
            PIC(LO1).Name = "PIC" & LO1
            PIC(LO1).Image = Nothing
            PIC(LO1).BorderStyle = System.Windows.Forms.BorderStyle.None
            PIC(LO1).BackColor = COL
            PIC(LO1).Height = 128
            PIC(LO1).Width = 128
            ' WaitOnLoad True makes images loaded through Load or ImageLocation load
            ' synchronously.
            PIC(LO1).WaitOnLoad = True
            PIC(LO1).AllowDrop = True
            PIC(LO1).Visible = False

            PIC(LO1).ContextMenuStrip = MenuPIC
            AddHandler PIC(LO1).MouseDown, AddressOf PIC_MouseDown
            AddHandler PIC(LO1).MouseUp, AddressOf PIC_MouseUp
            AddHandler PIC(LO1).MouseMove, AddressOf PIC_MouseMove
            AddHandler PIC(LO1).MouseHover, AddressOf PIC_MouseHover
            AddHandler PIC(LO1).DoubleClick, AddressOf PIC_DoubleClick
            AddHandler PIC(LO1).DragEnter, AddressOf PIC_DragEnter
            AddHandler PIC(LO1).DragDrop, AddressOf PIC_DragDrop

            PBASE.Controls.Add(PIC(LO1))
            PIC(LO1).BringToFront()
        Next

        For LO1 = 0 To 400
            PIC(LO1).Location = New System.Drawing.Point(0, 0)
        Next


        For LO1 = 0 To 400
            TXNO(LO1) = New System.Windows.Forms.TextBox
            TXNO(LO1).Name = "TXNO" & LO1
            TXNO(LO1).Text = ""
            TXNO(LO1).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            TXNO(LO1).TextAlign = HorizontalAlignment.Center
            TXNO(LO1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            TXNO(LO1).BackColor = System.Drawing.Color.White
            TXNO(LO1).Multiline = True
            TXNO(LO1).WordWrap = False
            TXNO(LO1).Height = 19
            TXNO(LO1).Width = 128
            TXNO(LO1).Visible = False
            PBASE.Controls.Add(TXNO(LO1))
            TXNO(LO1).BringToFront()
        Next

        For LO1 = 0 To 400
            TXNO(LO1).Location = New System.Drawing.Point(0, 0)
        Next

        For LO1 = 0 To 400

            TXNA(LO1) = New System.Windows.Forms.TextBox
            TXNA(LO1).Name = "TXNA" & LO1
            TXNA(LO1).Text = ""
            TXNA(LO1).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            TXNA(LO1).TextAlign = HorizontalAlignment.Center
            TXNA(LO1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            TXNA(LO1).BackColor = System.Drawing.Color.White
            TXNA(LO1).Multiline = True
            TXNA(LO1).WordWrap = False
            TXNA(LO1).Height = 19
            TXNA(LO1).Width = 128
            TXNA(LO1).Visible = False
            PBASE.Controls.Add(TXNA(LO1))
            TXNA(LO1).BringToFront()
        Next

        For LO1 = 0 To 400
            TXNA(LO1).Location = New System.Drawing.Point(0, 0)
        Next

        For LO1 = 0 To 400
            TXSZ(LO1) = New System.Windows.Forms.TextBox
            TXSZ(LO1).Name = "TXSZ" & LO1
            TXSZ(LO1).Text = ""
            TXSZ(LO1).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            TXSZ(LO1).TextAlign = HorizontalAlignment.Center
            TXSZ(LO1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            TXSZ(LO1).BackColor = System.Drawing.Color.White
            TXSZ(LO1).Multiline = True
            TXSZ(LO1).WordWrap = False
            TXSZ(LO1).Height = 19
            TXSZ(LO1).Width = 128
            TXSZ(LO1).Visible = False
            PBASE.Controls.Add(TXSZ(LO1))
            TXSZ(LO1).BringToFront()
        Next

        For LO1 = 0 To 400
            TXSZ(LO1).Location = New System.Drawing.Point(0, 0)
        Next

        PIC(401).SizeMode = PictureBoxSizeMode.StretchImage
        ' Opening throws if NON.JPG is absent from PRGDIR. The image is copied into a new Bitmap
        ' because an Image read with FromStream needs its stream kept open; the copy lets the
        ' stream be closed below.
        fs = New System.IO.FileStream(PRGDIR & "\NON.JPG", System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Using IMG As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
            PIC(401).Image = New System.Drawing.Bitmap(IMG)
        End Using

        fs.Close()
        fs.Dispose()

    End Sub

    ''' <summary>
    ''' Rebuilds BLKTBL as a grid of 64-pixel blocks covering the screen. Old rows and columns are
    ''' removed, then 画面Xsize/64 columns and 画面Ysize/64 rows are added, rounded down (1920 by 1080
    ''' gives 30 by 16).
    ''' </summary>
    Public Sub BLKTBL初期設定()

        Dim COLNAME As String
        Dim CNT As Integer
        Dim CNT2 As Integer

        BLKTBL.Dock = DockStyle.Bottom

        CNT = BLKTBL.RowCount
        If CNT > 0 Then

            BLKTBL.SelectAll()
            Dim DGR As DataGridViewRow
            ' Rows are copied to an array first, so removing them does not alter the collection
            ' being iterated; the new-row placeholder cannot be removed and is skipped.
            For Each DGR In BLKTBL.Rows.Cast(Of DataGridViewRow).ToArray()

                If Not DGR.IsNewRow Then
                    BLKTBL.Rows.Remove(DGR)
                End If
            Next DGR
        End If

        CNT = BLKTBL.Columns.Count
        If CNT > 0 Then
            For CNT2 = 1 To CNT
                ' Removing index 0 CNT times empties the columns whatever their names.
                BLKTBL.Columns.RemoveAt(0)
            Next
        End If


        BLKXC = Int(画面Xsize / 64)
        BLKYC = Int(画面Ysize / 64)


        For CNT = 1 To BLKXC
            ' & binds more loosely than -, so this is "00" & (CNT - 1) cut to two characters: CNT
            ' 1 gives B00 and CNT 12 gives B11. BLKTBL_ALLCLR builds the same names to address
            ' cells.
            COLNAME = "B" & VB.Right("00" & CNT - 1, 2)
            BLKTBL.Columns.Add(COLNAME, COLNAME)
            BLKTBL.Columns(COLNAME).Width = 40
        Next

        For CNT = 1 To BLKYC
            BLKTBL.Rows.Add()
            BLKTBL.Rows(CNT - 1).HeaderCell.Value = (CNT - 1).ToString()
        Next

        BLKTBL_ALLCLR()

    End Sub
    ''' <summary>
    ''' Resets every block cell to value 0 on a white background.
    ''' </summary>
    Public Sub BLKTBL_ALLCLR()
        Dim Y As Integer
        Dim X As Integer
        For Y = 0 To BLKYC - 1
            For X = 0 To BLKXC - 1
                BLKTBL.Item("B" & VB.Right("00" & X, 2), Y).Value = 0
                BLKTBL.Item("B" & VB.Right("00" & X, 2), Y).Style.BackColor = System.Drawing.Color.White
            Next
        Next

    End Sub
    ''' <summary>
    ''' Lays out the panel grid only when WDBIC is above 0; otherwise the controls keep their
    ''' current state. PICC and the text-box counters are reset before the X/Y pass and then passed
    ''' to the 残…非表示 calls. Panels are hidden from PNLCNT + 1 because grid panels are numbered from
    ''' 1.
    ''' </summary>
    Public Sub PIC画面配置()
        Dim X As Integer
        Dim Y As Integer

        STDSP5.Text = "PIC画面配置中"

        処理中表示()

        If WDBIC(窓NO) > 0 Then

            画面配置1()

            PICC = 0
            TXNOC = 0
            TXNAC = 0
            TXSZC = 0

            見本表示()

            For Y = 1 To PNLYC
                For X = 1 To PNLXC
                    画面配置2(X, Y)
                    画面配置3(X, Y)
                Next
            Next

            残PNL非表示(PNLCNT + 1)
            残PIC非表示(PICC)
            残TXNO非表示(TXNOC)
            残TXNA非表示(TXNAC)
            残TXSZ非表示(TXSZC)

        End If

        処理中消去()

    End Sub
    ''' <summary>
    ''' Takes panel width and height from columns 5 and 6 of the first packed pattern entry and
    ''' divides the free area by them, with at least 1 per direction. Example: width 1000, WPBASEX
    ''' 210, PNLW 150 gives Int(790/150) = 5 columns. If BBTBL has more rows than PNLCNT, the
    ''' columns are recomputed without the scrollbar's width and the scrollbar is shown.
    ''' </summary>
    Public Sub 画面配置1()
        If WDBIC(窓NO) > 0 Then
            PNLW = WDBPDT(窓NO, 0, 5)
            PNLH = WDBPDT(窓NO, 0, 6)
            PNLXC = Int((Me.Width - WPBASEX) / PNLW)
            If PNLXC < 1 Then
                PNLXC = 1
            End If
            PNLYC = Int((Me.Height - WPBASEY) / PNLH)
            If PNLYC < 1 Then
                PNLYC = 1
            End If
            PNLCNT = PNLXC * PNLYC
            If BBTBL.RowCount > PNLCNT Then
                PNLXC = Int((Me.Width - WPBASEX - VSB.Width) / PNLW)
                If PNLXC < 1 Then
                    PNLXC = 1
                End If
                PNLCNT = PNLXC * PNLYC
                VSB_ON(0)
            Else
                VSB_OFF()
                BUFFSEL = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Places grid cell (X, Y), both 1-based, at panel ANO = (Y-1)*PNLXC + X, so with 5 columns
    ''' cell (2, 3) is 12 and index 0 is not used here. ANO reaches PNLCNT, which must stay within
    ''' the 400 panels created. PICA sits 2 pixels inside PICB and is 4 pixels smaller each way, so
    ''' PICB shows as a 2-pixel frame.
    ''' </summary>
    Public Sub 画面配置2(ByVal X As Integer, ByVal Y As Integer)
        Dim ANO As Integer
        ANO = (Y - 1) * PNLXC + X
        PICB(ANO).Left = (X - 1) * PNLW
        PICB(ANO).Top = (Y - 1) * PNLH
        PICB(ANO).Width = PNLW
        PICB(ANO).Height = PNLH
        PICA(ANO).Left = ((X - 1) * PNLW) + 2
        PICA(ANO).Top = ((Y - 1) * PNLH) + 2
        PICA(ANO).Width = PNLW - 4
        PICA(ANO).Height = PNLH - 4
    End Sub

End Class
