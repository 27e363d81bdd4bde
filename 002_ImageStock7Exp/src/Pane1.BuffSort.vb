' Manages a window's image grid BUFF and the display slots around it. Helpers hide leftover
' picture and text slots from a start index up to 400. BUFF初期設定 fills the grid, either by loading
' image files through Catalog in BUFFLOAD1 or by reading saved data, and STATUS表示 writes counts
' into the status line. Sorting runs from SORTBOX_TextChanged to SORT_EXE, which sorts BUFF by one
' column, refreshes the display and relabels the box through 順列表示. WSYSF is the shared guard: the
' change handler sorts only while it is 1, so code that writes SORTBOX.Text drops it to 0 first.
Option Strict Off
Option Explicit On

Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides every panel slot from STADR through 400 inclusive, moves both controls to the origin
    ''' and resets the PICA background to COL. An STADR above 400 runs no iterations, and the arrays
    ''' need an upper bound of at least 400. Always returns 0.
    ''' </summary>
    Private Function 残PNL非表示(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        宣言部 = 0
        For I = STADR To 400
            PICB(I).Visible = False
            PICB(I).Location = New System.Drawing.Point(0, 0)
            PICA(I).Visible = False
            PICA(I).Location = New System.Drawing.Point(0, 0)
            PICA(I).BackColor = COL
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Covers the same range as the panel version, and also drops each slot's image so a later
    ''' refill starts blank.
    ''' </summary>
    Private Function 残PIC非表示(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        宣言部 = 0
        For I = STADR To 400
            PIC(I).Visible = False
            PIC(I).Location = New System.Drawing.Point(0, 0)
            PIC(I).Image = Nothing
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Hides the number boxes from STADR to 400, parks them at the origin and empties their text.
    ''' </summary>
    Private Function 残TXNO非表示(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        宣言部 = 0
        For I = STADR To 400
            TXNO(I).Visible = False
            TXNO(I).Location = New System.Drawing.Point(0, 0)
            TXNO(I).Text = ""
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Name boxes get the same hide, park and clear treatment as the number boxes.
    ''' </summary>
    Private Function 残TXNA非表示(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        宣言部 = 0
        For I = STADR To 400
            TXNA(I).Visible = False
            TXNA(I).Location = New System.Drawing.Point(0, 0)
            TXNA(I).Text = ""
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Size boxes get the same hide, park and clear treatment.
    ''' </summary>
    Private Function 残TXSZ非表示(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        宣言部 = 0
        For I = STADR To 400
            TXSZ(I).Visible = False
            TXSZ(I).Location = New System.Drawing.Point(0, 0)
            TXSZ(I).Text = ""
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Changes only visibility and background colour, so each slot keeps the location the last
    ''' layout gave it.
    ''' </summary>
    Private Function 残PNL非表示2(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer

        宣言部 = 0
        For I = STADR To 400
            PICB(I).Visible = False
            PICA(I).Visible = False
            PICA(I).BackColor = COL
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Hides only, so location and Image stay attached to each slot.
    ''' </summary>
    Private Function 残PIC非表示2(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        Dim I As Integer

        宣言部 = 0
        For I = STADR To 400
            PIC(I).Visible = False
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Visibility-only counterpart of 残TXNO非表示; text and position are kept.
    ''' </summary>
    Private Function 残TXNO非表示2(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        Dim I As Integer

        宣言部 = 0
        For I = STADR To 400
            TXNO(I).Visible = False
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Visibility-only counterpart of 残TXNA非表示; text and position are kept.
    ''' </summary>
    Private Function 残TXNA非表示2(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        Dim I As Integer

        宣言部 = 0
        For I = STADR To 400
            TXNA(I).Visible = False
        Next
        Return 宣言部
    End Function

    Private Function 残TXSZ非表示2(ByVal STADR As Integer) As Integer
        Dim 宣言部 As Integer
        Dim I As Integer

        宣言部 = 0
        For I = STADR To 400
            ' A box already hidden is skipped, and the boxes after it are still hidden.
            If TXSZ(I).Visible = False Then Continue For
            TXSZ(I).Visible = False
        Next
        Return 宣言部
    End Function

    ''' <summary>
    ''' Rebuilds the four status labels and the window caption. It uses the directory type, a count
    ''' source chosen by TABP and MDIRF, the sort label and the selection count.
    ''' </summary>
    Public Sub STATUS表示()

        Dim BCNT, LCNT As Integer
        Dim DSPCNT, I, i1 As Integer
        Dim DIRTP As String
        Dim STCOL As Color
        STCOL = Color.Black
        DSPCNT = WDIRICOUNT + WDIRLCOUNT
        DIRTP = ""
        ' A WDIRTYPE outside 0 to 3 leaves the label empty and the colour black.
        Select Case WDIRTYPE
            Case 0
                DIRTP = "通常Dir"
                STCOL = Color.Red
            Case 1
                DIRTP = "通常+ISB"
                STCOL = Color.Black
            Case 2
                DIRTP = "IMGDir"
                STCOL = Color.DarkGreen
            Case 3
                DIRTP = "LISTDir"
                STCOL = Color.DarkBlue
        End Select
        STDSP1.ForeColor = STCOL
        If TABP = 1 Then
            Select Case MDIRF
                Case 0
                    BCNT = WDIRICOUNT
                    LCNT = WDIRLCOUNT
                Case 1
                    ' The loop runs for ListBox1's item count but reads ListBox5 at the same
                    ' index, so ListBox5 must hold at least as many items. Each item's first four
                    ' characters add to images and its last four to links: an item beginning 0012
                    ' and ending 0003 adds 12 and 3.
                    For I = 0 To ListBox1.Items.Count - 1
                        BCNT = BCNT + VB.Val(VB.Left(ListBox5.Items(I), 4))
                        LCNT = LCNT + VB.Val(VB.Right(ListBox5.Items(I), 4))
                    Next
                ' Any other MDIRF leaves both counts at 0.
                Case Else
                    Exit Select
            End Select
        Else
            BCNT = 0
            LCNT = 0
            For I = 0 To BUFF.Rows.Count - 1
                ' Classifies each row by FileCHK of its C03 name. Codes 1 and 2 count as images
                ' and codes above 4 as links; 0, 3 and 4 count toward neither.
                i1 = FileCHK(BUFF(3, I).Value)
                If i1 = 1 OrElse i1 = 2 Then
                    BCNT = BCNT + 1
                ElseIf i1 > 4 Then
                    LCNT = LCNT + 1
                End If
            Next
        End If
        STDSP1.Text = "[" + DIRTP + "] " + "IMG[" + CStr(BCNT) + "件] " + "LINK[" + CStr(LCNT) + "件]"

        ' The selected folder is shown only when it differs from the folder this window currently
        ' holds.
        If PDIR(窓NO) <> DirListBox1.Path Then
            STDSP2.ForeColor = Color.Black
            STDSP2.Text = " 選択Dir[" + LastDIR(DirListBox1.Path) + "]"
        Else
            STDSP2.Text = " "
        End If

        STDSP3.ForeColor = Color.Black
        STDSP3.Text = " 順列[" + SORTBOX.Text + "] 先頭行[" + CStr(BBTBLADR) + "]"
        STDSP4.ForeColor = Color.Black
        STDSP4.Text = " 選択IMG[" + CStr(INSEL) + " 件選択中]"

        ' With MDIRF nonzero the caption names the first ListBox2 entry, so ListBox2 must not be
        ' empty then.
        If MDIRF = 0 Then
            Text = "窓" + CStr(窓NO) + " [" + LastDIR(PDIR(窓NO)) + "]"
        Else
            Text = "窓" + CStr(窓NO) + " [" + LastDIR(ListBox2.Items(0)) + "]"
        End If

    End Sub

    ''' <summary>
    ''' Shows the centred busy panel, then pumps messages until Timer2's first tick switches the
    ''' timer off. This lets the panel and wait cursor paint before the caller starts blocking work,
    ''' and holds the caller for one timer interval.
    ''' </summary>
    Public Sub 処理中表示()
        Me.Cursor = Cursors.WaitCursor
        処理中.Visible = True
        処理中.Top = (Me.Height - 処理中.Height) / 2
        処理中.Left = (Me.Width - 処理中.Width) / 2
        Timer2.Enabled = True
        While Timer2.Enabled = True
            System.Windows.Forms.Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Disabling the timer here is what ends the wait loop in 処理中表示.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' Undoes 処理中表示 and also clears STDSP5.
    ''' </summary>
    Public Sub 処理中消去()
        Me.Cursor = Cursors.Default
        STDSP5.Text = ""
        処理中.Visible = False
    End Sub

    Public Sub BUFF全行削除()
        Dim BUFFROW As System.Windows.Forms.DataGridViewRow
        BUFF.SelectAll()
        ' Rows are copied to an array first, so removing them does not disturb enumeration of the
        ' live collection. The new-row placeholder cannot be removed and is skipped.
        For Each BUFFROW In BUFF.Rows.Cast(Of DataGridViewRow).ToArray()
            If Not BUFFROW.IsNewRow Then
                BUFF.Rows.Remove(BUFFROW)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds BUFF from the files in FileListBox1. Each usable image is loaded through Catalog,
    ''' described in one row, and kept only if Catalog saves it. IMGCNT is both the number of kept
    ''' rows and the index of the next row, so BUFF must hold IMGCNT data rows on entry.
    ''' </summary>
    Public Sub BUFFLOAD1()
        Dim CODE, DT1, RST As Integer
        Dim I As Integer
        Dim IMGTITLE As String
        Dim FDATE As String
        Dim IFI As FileInfo
        Dim FILESIZE As Long

        IMGCNT = 0
        ' CATBUSY stays 1 while Catalog is open and is reset only after CATALOG_CLOSE.
        CATBUSY = 1
        Catalog.Show()
        PROCBAR.Visible = True
        For I = 1 To FileListBox1.Items.Count
            ' Gives the percentage of files visited, truncated: file 3 of 8 gives 37.
            PROCBAR.Value = Int(I / FileListBox1.Items.Count * 100)
            CODE = 0
            IMGTITLE = FileListBox1.Items(I - 1)
            CODE = FileCHK(IMGTITLE)
            ' Codes 3 and 4 are skipped just like code 0.
            If CODE = 3 Or CODE = 4 Then
                CODE = 0
            End If
            If CODE > 0 Then
                Me.Text = "NOW LOAD = " + IMGTITLE
                RST = Catalog.IMGLOAD(PDIRBK(窓NO) + "\" + IMGTITLE, 0)
                ' Cutting the last four characters assumes a dot and a three-letter extension, so
                ' cat.jpg becomes cat.
                Catalog.TX2.Text = WORKDIR(窓NO) + "\" + VB.Left(IMGTITLE, Len(IMGTITLE) - 4)

                If RST > 0 Then
                    BUFF.Rows.Add()
                    ' The header shows the 0-based index, while C00 and C02 store the 1-based
                    ' registration number. C00 is the key for registration order.
                    BUFF.Rows(IMGCNT).HeaderCell.Value = IMGCNT.ToString()
                    BUFF("C00", IMGCNT).Value = IMGCNT + 1
                    BUFF("C01", IMGCNT).Value = 0
                    BUFF("C02", IMGCNT).Value = IMGCNT + 1
                    BUFF("C03", IMGCNT).Value = IMGTITLE
                    FDATE = Format(File.GetLastWriteTime(PDIRBK(窓NO) + "\" + IMGTITLE), "yyyy/MM/dd HH:mm:ss")
                    BUFF("C04", IMGCNT).Value = FDATE
                    IFI = New FileInfo(PDIRBK(窓NO) + "\" + IMGTITLE)
                    FILESIZE = IFI.Length
                    BUFF("C05", IMGCNT).Value = FILESIZE
                    BUFF("C06", IMGCNT).Value = Catalog.PICX
                    BUFF("C07", IMGCNT).Value = Catalog.PICY
                    BUFF("C08", IMGCNT).Value = 0
                    ' Hex codes are zero-padded and cut to fixed widths, 4 digits for C09 and 6
                    ' for C10, so text order follows numeric order. A longer value keeps only its
                    ' low digits.
                    BUFF("C09", IMGCNT).Value = VB.Right("0000" + Hex(Catalog.CRC), 4)
                    BUFF("C10", IMGCNT).Value = VB.Right("000000" + Hex(Catalog.CODE), 6)
                    BUFF("C11", IMGCNT).Value = Catalog.COLCODE
                    BUFF("C12", IMGCNT).Value = WORKDIR(窓NO) + "\" + VB.Left(IMGTITLE, Len(IMGTITLE) - 4) + ".ctg"
                    BUFF("C13", IMGCNT).Value = ""
                    BUFF("C14", IMGCNT).Value = Catalog.CPAT
                    BUFF("C15", IMGCNT).Value = ""
                    BUFF("C16", IMGCNT).Value = 0
                    BUFF("C17", IMGCNT).Value = 0

                    ' If the save does not return 1, the row is removed and IMGCNT stays put, so
                    ' the next image reuses the index.
                    DT1 = Catalog.IMGSAVE()
                    If DT1 = 1 Then
                        IMGCNT = IMGCNT + 1
                    Else
                        BUFF.Rows.RemoveAt(IMGCNT)
                    End If
                End If
                ' An RST of 2 ends the scan after this file, even when its row was kept.
                If RST = 2 Then
                    Exit For
                End If
            End If
        Next I
        PROCBAR.Visible = False
        Call CATALOG_CLOSE()
        CATBUSY = 0
        Return

    End Sub

    ''' <summary>
    ''' Empties the grid and refills it by DIRF. Types 1 and 2 load from files or read saved data,
    ''' depending on ISBF. Type 0 reads saved data only when MDIRF is above 0, and type 3 leaves the
    ''' grid empty. It then records the folder, reapplies the sort label and refreshes the status
    ''' line.
    ''' </summary>
    Public Sub BUFF初期設定()

        BUFF.Columns("C00").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        BUFF.Columns("C01").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        BUFF.Columns("C02").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        BUFF.Columns("C03").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        BUFF.Columns("C04").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        BUFF.Columns("C05").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        BUFF.Columns("C06").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        BUFF.Columns("C07").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Clearing rows and zeroing IMGCNT first keeps the row count and IMGCNT equal for
        ' BUFFLOAD1.
        BUFF全行削除()
        IMGCNT = 0
        BLKCNT = 0
        Select Case DIRF(窓NO)
            Case 0 '通常
                If MDIRF > 0 Then
                    窓Work初期化(窓NO)
                    退避BUFF初期設定()
                    WISB読込(0)
                    WISENO(窓NO) = 0
                    If MDIRF > 0 Then
                        WISENO(窓NO) = 1
                        PatLoad()
                    End If
                End If
            Case 1 '通常
                ' With ISBF 0, files are loaded only when FNAME_CHK returns 0, and blocks are
                ' assigned either way.
                If ISBF = 0 Then
                    窓Work初期化(窓NO)
                    WISENO(窓NO) = 1
                    PatLoad()
                    If FNAME_CHK() = 0 Then
                        BUFFLOAD1()
                    End If
                    BUFFBLK初期割当(窓NO)
                Else
                    窓Work初期化(窓NO)
                    退避BUFF初期設定()
                    ' On the saved-data path WISENO ends at 0 unless MDIRF is above 0, in which
                    ' case it becomes 1 and patterns are loaded.
                    WISB読込(0)
                    WISENO(窓NO) = 0
                    If MDIRF > 0 Then
                        WISENO(窓NO) = 1
                        PatLoad()
                    End If
                End If
            Case 2 '通常
                If ISBF = 0 Then
                    窓Work初期化(窓NO)
                    WISENO(窓NO) = 1
                    PatLoad()
                    If FNAME_CHK() = 0 Then
                        BUFFLOAD1()
                    End If
                    BUFFBLK初期割当(窓NO)
                Else
                    窓Work初期化(窓NO)
                    退避BUFF初期設定()
                    WISB読込(0)
                    WISENO(窓NO) = 0
                    If MDIRF > 0 Then
                        WISENO(窓NO) = 1
                        PatLoad()
                    End If
                End If
            Case 3 'LIST

        End Select
        ' PDIR now matches the folder list, so STATUS表示 omits the selected-folder text. 順列表示(0)
        ' then replaces the zeroed 並FLG with SORTBOX's SelectedIndex.
        PDIR(窓NO) = DirListBox1.Path
        並FLG = 0
        順列表示(0)
        STATUS表示()
    End Sub

    ''' <summary>
    ''' Writes the current sort's label into SORTBOX.Text without starting a sort: WSYSF is cleared
    ''' first and the caller's value is restored at the end. PRM 0 takes 並FLG from SelectedIndex;
    ''' any other PRM uses the 並FLG already set.
    ''' </summary>
    Public Sub 順列表示(ByVal PRM As Integer)
        Dim WS1 As Integer
        WS1 = WSYSF
        WSYSF = 0
        If PRM = 0 Then
            並FLG = SORTBOX.SelectedIndex
            ' A SelectedIndex of -1 makes 並FLG -1, and no label is written.
            Select Case 並FLG
                Case 0
                    SORTBOX.Text = "登録順"
                Case 1
                    SORTBOX.Text = "INO順"
                Case 2
                    SORTBOX.Text = "BLK順"
                Case 3
                    SORTBOX.Text = "Name順"
                Case 4
                    SORTBOX.Text = "更新順"
                Case 5
                    SORTBOX.Text = "Fsize順"
                Case 6
                    SORTBOX.Text = "Xsize順"
                Case 7
                    SORTBOX.Text = "Ysize順"
                Case 8
                    SORTBOX.Text = "XYsize順"
                Case 9
                    SORTBOX.Text = "CRC順"
                Case 10
                    SORTBOX.Text = "Code順"
                Case 11
                    SORTBOX.Text = "CCode順"
                Case 12
                    SORTBOX.Text = "CPAT順"
                Case 13
                    SORTBOX.Text = "SPCode順"
                Case 14
                    SORTBOX.Text = "CDIR順"
                Case 15
                    SORTBOX.Text = "SDIR順"
            End Select
        Else
            ' This branch sets WSYSF back to 1 after each label, so STATUS表示 runs with it at 1.
            ' Only a 並FLG outside 0 to 15 leaves it at 0.
            Select Case 並FLG
                Case 0
                    WSYSF = 0
                    SORTBOX.Text = "登録順"
                    WSYSF = 1
                Case 1
                    WSYSF = 0
                    SORTBOX.Text = "INO順"
                    WSYSF = 1
                Case 2
                    WSYSF = 0
                    SORTBOX.Text = "BLK順"
                    WSYSF = 1
                Case 3
                    WSYSF = 0
                    SORTBOX.Text = "Name順"
                    WSYSF = 1
                Case 4
                    WSYSF = 0
                    SORTBOX.Text = "更新順"
                    WSYSF = 1
                Case 5
                    WSYSF = 0
                    SORTBOX.Text = "Fsize順"
                    WSYSF = 1
                Case 6
                    WSYSF = 0
                    SORTBOX.Text = "Xsize順"
                    WSYSF = 1
                Case 7
                    WSYSF = 0
                    SORTBOX.Text = "Ysize順"
                    WSYSF = 1
                Case 8
                    WSYSF = 0
                    SORTBOX.Text = "XYsize順"
                    WSYSF = 1
                Case 9
                    WSYSF = 0
                    SORTBOX.Text = "CRC順"
                    WSYSF = 1
                Case 10
                    WSYSF = 0
                    SORTBOX.Text = "Code順"
                    WSYSF = 1
                Case 11
                    WSYSF = 0
                    SORTBOX.Text = "CCode順"
                    WSYSF = 1
                Case 12
                    WSYSF = 0
                    SORTBOX.Text = "CPAT順"
                    WSYSF = 1
                Case 13
                    WSYSF = 0
                    SORTBOX.Text = "SPCode順"
                    WSYSF = 1
                Case 14
                    WSYSF = 0
                    SORTBOX.Text = "CDIR順"
                    WSYSF = 1
                Case 15
                    WSYSF = 0
                    SORTBOX.Text = "SDIR順"
                    WSYSF = 1
            End Select
        End If
        STATUS表示()
        WSYSF = WS1
        Return
    End Sub

    ''' <summary>
    ''' Places the sort panel by DBGF and hides the sort list on tabs 1 and 3 only.
    ''' </summary>
    Public Sub SORTPNL表示設定()

        If DBGF = 1 Then
            SORTPNL.Left = 360
        Else
            SORTPNL.Left = 135
        End If

        Select Case TABP
            Case 1
                SORTSW非表示()
            Case 2
                SORTSW表示()
            Case 3
                SORTSW非表示()
            Case Else
                SORTSW表示()
        End Select
    End Sub

    Public Sub SORTSW表示()
        SORTPNL.Visible = True
        SORTBOX.Visible = True

    End Sub

    ''' <summary>
    ''' The panel stays visible; only the list box is hidden.
    ''' </summary>
    Public Sub SORTSW非表示()
        SORTPNL.Visible = True
        SORTBOX.Visible = False
    End Sub

    ''' <summary>
    ''' Only labels 0 to 13 are added, so CDIR順 and SDIR順 can be written by 順列表示 but never picked
    ''' from the list.
    ''' </summary>
    Public Sub SORTBOX_INIT()
        SORTBOX.Items.Clear()
        SORTBOX.Items.Add("登録順")
        SORTBOX.Items.Add("INO順")
        SORTBOX.Items.Add("BLK順")
        SORTBOX.Items.Add("Name順")
        SORTBOX.Items.Add("更新順")
        SORTBOX.Items.Add("Fsize順")
        SORTBOX.Items.Add("Xsize順")
        SORTBOX.Items.Add("Ysize順")
        SORTBOX.Items.Add("XYsize順")
        SORTBOX.Items.Add("CRC順")
        SORTBOX.Items.Add("Code順")
        SORTBOX.Items.Add("CCode順")
        SORTBOX.Items.Add("CPAT順")
        SORTBOX.Items.Add("SPCode順")
        ' Writing Text raises SORTBOX_TextChanged, which sorts only if WSYSF is 1 at that moment.
        SORTBOX.Text = "登録順"
    End Sub

    ''' <summary>
    ''' Indices 8 and 13 need a computed key in C15, so they go through EX_SORT8 and EX_SORT13.
    ''' Every other index goes straight to SORT_EXE with INP 1.
    ''' </summary>
    Private Sub SORTBOX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SORTBOX.TextChanged
        If WSYSF = 1 Then
            処理中表示()
            ' An index of -1, such as typed text matching no item, sorts nothing but still shows
            ' and hides the busy panel.
            Select Case SORTBOX.SelectedIndex
                Case 0
                    並FLG = 0
                    SORT_EXE(0, 1)
                Case 1
                    並FLG = 1
                    SORT_EXE(1, 1)
                Case 2
                    並FLG = 2
                    SORT_EXE(2, 1)
                Case 3
                    並FLG = 3
                    SORT_EXE(3, 1)
                Case 4
                    並FLG = 4
                    SORT_EXE(4, 1)
                Case 5
                    並FLG = 5
                    SORT_EXE(5, 1)
                Case 6
                    並FLG = 6
                    SORT_EXE(6, 1)
                Case 7
                    並FLG = 7
                    SORT_EXE(7, 1)
                Case 8
                    並FLG = 8
                    EX_SORT8()
                Case 9
                    並FLG = 9
                    SORT_EXE(9, 1)
                Case 10
                    並FLG = 10
                    SORT_EXE(10, 1)
                Case 11
                    並FLG = 11
                    SORT_EXE(11, 1)
                Case 12
                    並FLG = 12
                    SORT_EXE(12, 1)
                Case 13
                    並FLG = 13
                    EX_SORT13()
            End Select
            処理中消去()
        End If
    End Sub

    ''' <summary>
    ''' Sorts by aspect ratio: C06 times 1000 over C07, rounded to an Integer and stored in C15 as
    ''' five zero-padded digits. A 1920 by 1080 image gives 1777.8, stored as 01778.
    ''' </summary>
    Public Sub EX_SORT8()
        Dim I, 比 As Integer

        For I = 0 To BUFF.Rows.Count - 1
            比 = BUFF(6, I).Value * 1000 / BUFF(7, I).Value
            BUFF(15, I).Value = VB.Right("00000" + CStr(比), 5) '縦横比
        Next I
        SORT_EXE(13, 1) '縦横比
        ' Its sort on C15 is labelled SPCode順 (13) by BUFF_Sorted; this one is XYsize順.
        並FLG = 8
        順列表示(1)
    End Sub


    ''' <summary>
    ''' Asks for a group count SPCNO in SORT入力, then sorts on a C15 key. The key is that many
    ''' 3-digit hex groups from C11, followed by C14 when the check box is ticked, else C10. Nothing
    ''' changes when INPF is 0.
    ''' </summary>
    Public Sub EX_SORT13()
        Dim I, K As Integer
        Dim PRT, RST As String
        Dim WR1 As Long
        SORT入力.TextBox1.Text = SPCNO
        SORT入力.Location = New System.Drawing.Point(Me.Left + Me.Width / 2 - SORT入力.Width / 2, Me.Top + Me.Height / 2 - SORT入力.Height / 2)
        SORT入力.ShowDialog()

        If SORT入力.INPF > 0 Then
            処理中表示()
            SPCNO = Val(SORT入力.TextBox1.Text)
            Dim SPCNO4 As Integer
            SPCNO4 = SPCNO * 4
            For I = 0 To BUFF.Rows.Count - 1
                RST = ""
                For K = 0 To (SPCNO - 1)
                    ' Group K is read from C11 at 1-based position K*4+2, skipping the first
                    ' character of each 4-character block. Past the end of the text, Mid returns
                    ' empty, Val gives 0 and the group becomes 000.
                    WR1 = Val("&H" + Mid(BUFF(11, I).Value, K * 4 + 1 + 1, 3))
                    PRT = ""
                    ' With one group all 12 bits are kept. With two or more, every group is masked
                    ' with &HEEE, which clears the lowest bit of each hex digit: ABF becomes AAE,
                    ' so digits differing only in that bit compare equal.
                    Select Case SPCNO
                        Case 1
                            PRT = VB.Right("000" + Hex(WR1 And &HFFF), 3)
                        Case 2
                            If K = 0 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                            If K = 1 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                        Case 3
                            If K = 0 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                            If K = 1 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                            If K = 2 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                        Case Else
                            If K = 0 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                            If K = 1 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                            If K = 2 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                            If K > 2 Then
                                PRT = VB.Right("000" + Hex(WR1 And &HEEE), 3) '12
                            End If
                    End Select
                    RST = RST + PRT
                Next K
                ' An SPCNO of 0 or less leaves RST empty, so the key is just the C14 or C10 value.
                If SORT入力.CheckBox1.Checked = True Then
                    BUFF(15, I).Value = RST & BUFF(14, I).Value '空白1
                Else
                    BUFF(15, I).Value = RST & BUFF(10, I).Value '空白1
                End If
            Next I
            SORT_EXE(13, 1)

        End If

    End Sub

    ''' <summary>
    ''' Sorts BUFF by one column and, when WSYSF is 1 at that point, refreshes the display. NO 8 and
    ''' 13 both sort on C15, and 14 to 19 sort only by C00. Adding 20 picks the same column but
    ''' skips the C00 pass and the refresh: NO 25 only sorts by C05. WSYSF ends at 1 on every exit.
    ''' </summary>
    Public Sub SORT_EXE(ByVal NO As Integer, ByVal INP As Integer)
        If NO > 19 Then
            WSYSF = 0
        End If
        If NO <> 0 And NO < 20 Then
            BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
        End If
        ' NO 0 keeps the caller's WSYSF, so a registration-order sort refreshes only if the guard
        ' was already on.
        If NO > 0 And NO < 20 Then
            WSYSF = 1
        End If

        If NO > 19 Then
            NO = NO - 20
        End If
        Select Case NO
            Case 0
                BUFF.Sort(BUFF.Columns("C00"), System.ComponentModel.ListSortDirection.Ascending)
            Case 1
                BUFF.Sort(BUFF.Columns("C01"), System.ComponentModel.ListSortDirection.Ascending)
            Case 2
                BUFF.Sort(BUFF.Columns("C02"), System.ComponentModel.ListSortDirection.Ascending)
            Case 3
                BUFF.Sort(BUFF.Columns("C03"), System.ComponentModel.ListSortDirection.Ascending)
            Case 4
                BUFF.Sort(BUFF.Columns("C04"), System.ComponentModel.ListSortDirection.Ascending)
            Case 5
                BUFF.Sort(BUFF.Columns("C05"), System.ComponentModel.ListSortDirection.Ascending)
            Case 6
                BUFF.Sort(BUFF.Columns("C06"), System.ComponentModel.ListSortDirection.Ascending)
            Case 7
                BUFF.Sort(BUFF.Columns("C07"), System.ComponentModel.ListSortDirection.Ascending)
            Case 8
                BUFF.Sort(BUFF.Columns("C15"), System.ComponentModel.ListSortDirection.Ascending)
            Case 9
                BUFF.Sort(BUFF.Columns("C09"), System.ComponentModel.ListSortDirection.Ascending)
            Case 10
                BUFF.Sort(BUFF.Columns("C10"), System.ComponentModel.ListSortDirection.Ascending)
            Case 11
                BUFF.Sort(BUFF.Columns("C11"), System.ComponentModel.ListSortDirection.Ascending)
            Case 12
                BUFF.Sort(BUFF.Columns("C14"), System.ComponentModel.ListSortDirection.Ascending)
            Case 13
                BUFF.Sort(BUFF.Columns("C15"), System.ComponentModel.ListSortDirection.Ascending)
        End Select

        ' The refresh packs blocks when BLKOUTF is 1, clears BUFFSEL, rebuilds the table and
        ' redraws images unless DSPSW or RESIZEF is set. It then relabels the box through 順列表示,
        ' which lowers the guard so no second sort starts.
        If WSYSF = 1 Then
            If BLKOUTF = 1 Then
                BLK寄せ()
            End If
            BUFFSEL = 0
            BBTBLSET()
            ' VSBSF is 1 only while the scroll bar is forced to 1 after a sort with positive INP.
            If INP > 0 Then
                VSBSF = 1
                VSB.Value = 1
                VSBSF = 0
            End If
            If DSPSW = 0 And RESIZEF = 0 Then
                画像表示(0)
            End If
            順列表示(1)
        End If
        WSYSF = 1
        Return
    End Sub

End Class
