' Shows two thumbnail grids side by side, one for the rows of DGV1 in SC.Panel1 and one for DGV2
' in SC.Panel2, and lets the user flag thumbnails for deletion. Each side draws on fixed pools of
' controls built once at load: a frame panel, an inner panel and a picture box per slot. Every
' redraw runs in the same order: work out the grid from the panel size, set the scroll bar, load
' and scale each visible row's image file, update the status labels, then recount the flagged
' rows. Clicking a thumbnail toggles the flag in column 3 and passes the change to 窓1 or 窓2
' through their BUFF grids. WSYSF holds back redraws until loading finishes, RESizeF holds back
' splitter redraws during a resize, and VSBSF with Timer1 delays redraws while a scroll thumb is
' dragged.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem

Public Class 仮置きトレイ
    ''' <summary>
    ''' Row counts per side at indexes 1 and 2, taken from DGV1/DGV2 by the redraw routines and
    ''' cleared by the delete routines; index 0 is not used.
    ''' </summary>
    Public ICNT(2) As Integer
    ''' <summary>
    ''' 0 while the form is loading and 1 afterwards; the resize, splitter and scroll handlers
    ''' redraw only when it is 1.
    ''' </summary>
    Public WSYSF As Integer
    ''' <summary>
    ''' Set by SizeChanged and cleared at ResizeEnd, so a splitter move caused by resizing the form
    ''' does not also redraw.
    ''' </summary>
    Public RESizeF As Integer
    ''' <summary>
    ''' Frame panels indexed (slot, side); PIC初期設定 fills slots 0 to 400 on sides 1 and 2. The frame
    ''' colour comes from column 4 of the row shown in the slot.
    ''' </summary>
    Public PICA(401, 2) As Panel
    ''' <summary>
    ''' Inner panels placed 3 px inside each frame; white when the row is unflagged and pink when
    ''' flagged.
    ''' </summary>
    Public PICB(401, 2) As Panel
    ''' <summary>
    ''' Picture boxes placed OFFSET px inside each frame. Slots 0 to 401 are created, and the click
    ''' handler finds its row from the control name.
    ''' </summary>
    Public PIC(402, 2) As PictureBox
    ''' <summary>
    ''' Partly transparent (alpha 100) near-white backing given to every picture box.
    ''' </summary>
    Dim COL As Color = Color.FromArgb(100, 250, 250, 250)
    Dim COL2 As Color = Color.FromArgb(100, 250, 10, 10)
    ''' <summary>
    ''' Thumbnail columns per side, found by whole division of the panel width by PNLSize, with a
    ''' floor of 1.
    ''' </summary>
    Dim PNLXC(2) As Integer
    Dim PNLYC(2) As Integer
    ''' <summary>
    ''' Number of slots on screen per side, PNLXC * PNLYC; only slots below this count are drawn.
    ''' </summary>
    Dim PNLCNT(2) As Integer
    ''' <summary>
    ''' Thumbnail size choice: 0, 1 or 2, set from the size menu items and read by PICSize設定.
    ''' </summary>
    Dim FOMTNO As Integer
    Dim PNLSize As Integer
    Dim PICSize As Integer
    ''' <summary>
    ''' Top grid row shown on each side, copied from the scroll bar value; the first DGV row shown
    ''' is DSEL * PNLXC.
    ''' </summary>
    Dim DSEL(2) As Integer
    ''' <summary>
    ''' Count of flagged rows (column 3 &gt; 0) per side, rebuilt by INPSELCHK.
    ''' </summary>
    Dim INPSELC(2) As Integer
    ''' <summary>
    ''' Gap in pixels between the frame's edge and the picture box, set to 7 in PICSize設定.
    ''' </summary>
    Dim OFFSET As Integer
    ''' <summary>
    ''' 0 when idle; 1 or 2 while a drag on VSB1 or VSB2 waits for Timer1; 3 while the wheel handler
    ''' changes a value. Any nonzero value makes ValueChanged skip its redraw.
    ''' </summary>
    Dim VSBSF As Integer
    ''' <summary>
    ''' Row index whose flag the last click turned on, or -1 when it was turned off; set back to -1
    ''' when PIC_Click ends.
    ''' </summary>
    Public INPF As Integer

    ''' <summary>
    ''' Builds the control pools, sizes them and draws both empty grids before WSYSF is raised, so
    ''' no event handler redraws while setup is half done.
    ''' </summary>
    Private Sub 仮置きトレイ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        WSYSF = 0
        RESizeF = 0
        ' Marks this form as open in slot 6 of WOPENF (FormClosing clears it), then has any open
        ' 窓1/窓2 run SBTNPNL表示.
        WOPENF(6) = 1
        If WOPENF(1) = 1 Then 窓1.SBTNPNL表示()
        If WOPENF(2) = 1 Then 窓2.SBTNPNL表示()
        SC.Dock = DockStyle.Fill
        VSB1.Visible = False
        VSB2.Visible = False
        VSB1.Value = 0
        VSB2.Value = 0
        ' Both trays start with no rows each time the form loads, and ICNT is cleared.
        DGV1全行削除()
        DGV2全行削除()
        FOMTNO = 0
        DSEL(1) = 0
        DSEL(2) = 0
        INPSELC(1) = 0
        INPSELC(2) = 0
        ' Order matters: the pools must exist before PICSize設定 resizes them, and PNLSize must be
        ' set before the redraw divides panel sizes by it.
        PIC初期設定()
        PICSize設定()
        画面再描写()
        ' Only from here can resize, splitter and scroll events trigger redraws.
        WSYSF = 1
    End Sub

    ''' <summary>
    ''' Reverses the open mark set in Load and has open 窓1/窓2 run SBTNPNL表示 again.
    ''' </summary>
    Private Sub 仮置きトレイ_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        WOPENF(6) = 0
        If WOPENF(1) = 1 Then 窓1.SBTNPNL表示()
        If WOPENF(2) = 1 Then 窓2.SBTNPNL表示()
    End Sub

    ''' <summary>
    ''' Removes every row of DGV1 and sets its count to zero.
    ''' </summary>
    Public Sub DGV1全行削除()
        Dim M As DataGridViewRow

        DGV1.SelectAll()

        ' The rows are copied into an array first, so removing them does not change the collection
        ' being looped over; the new-row placeholder cannot be removed and is skipped.
        For Each M In DGV1.Rows.Cast(Of DataGridViewRow).ToArray()
            If (M.IsNewRow = False) Then
                DGV1.Rows.Remove(M)
            End If
        Next

        ICNT(1) = 0
    End Sub

    Public Sub DGV2全行削除()
        Dim M As DataGridViewRow

        DGV2.SelectAll()

        For Each M In DGV2.Rows.Cast(Of DataGridViewRow).ToArray()
            If (M.IsNewRow = False) Then
                DGV2.Rows.Remove(M)
            End If
        Next

        ICNT(2) = 0
    End Sub


    ''' <summary>
    ''' Flags every DGV1 row by writing 1 to column 3, then recolours the inner panels without
    ''' reloading images.
    ''' </summary>
    Public Sub DGV1全選択()
        Dim i As Integer
        For i = 0 To DGV1.Rows.Count - 1
            DGV1.Item(3, i).Value = 1
        Next
        INPPIC再描写()
    End Sub
    Public Sub DGV2全選択()
        Dim i As Integer
        For i = 0 To DGV2.Rows.Count - 1
            DGV2.Item(3, i).Value = 1
        Next
        INPPIC再描写()
    End Sub


    ''' <summary>
    ''' Clears the column 3 flag on every DGV1 row and recolours the inner panels.
    ''' </summary>
    Public Sub DGV1全選択解除()
        Dim i As Integer
        For i = 0 To DGV1.Rows.Count - 1
            DGV1.Item(3, i).Value = 0
        Next
        INPPIC再描写()
    End Sub

    Public Sub DGV2全選択解除()
        Dim i As Integer
        For i = 0 To DGV2.Rows.Count - 1
            DGV2.Item(3, i).Value = 0
        Next
        INPPIC再描写()

    End Sub


    ''' <summary>
    ''' Creates the three control pools for both sides, adds them to SC.Panel1 or SC.Panel2 hidden
    ''' at (0,0), and wires each picture box to PIC_Click.
    ''' </summary>
    Public Sub PIC初期設定()
        Dim NO As Integer
        For M = 1 To 2
            For NO = 0 To 400
                PICA(NO, M) = New Panel
                ' Names encode side and a three-digit slot: slot 7 on side 1 gives "000" & 7 =
                ' "0007", its right three characters "007", so "PICA1007".
                PICA(NO, M).Name = "PICA" & M & Strings.Right("000" & NO, 3)
                PICA(NO, M).BorderStyle = BorderStyle.None
                PICA(NO, M).BackColor = Color.White
                PICA(NO, M).Width = 100
                PICA(NO, M).Height = 100
                PICA(NO, M).AllowDrop = True
                PICA(NO, M).Visible = False
                If M = 1 Then
                    SC.Panel1.Controls.Add(PICA(NO, M))
                    ' Each BringToFront raises the control just added, so within a side the later
                    ' pools (inner panels, then picture boxes) sit above the frames.
                    PICA(NO, M).BringToFront()
                End If
                If M = 2 Then
                    SC.Panel2.Controls.Add(PICA(NO, M))
                    PICA(NO, M).BringToFront()
                End If
            Next
            For NO = 0 To 400
                PICA(NO, M).Location = New Point(0, 0)
            Next
        Next

        For M = 1 To 2
            For NO = 0 To 400
                PICB(NO, M) = New Panel
                PICB(NO, M).Name = "PICB" & M & Strings.Right("000" & NO, 3)
                PICB(NO, M).BorderStyle = BorderStyle.None
                PICB(NO, M).BackColor = Color.White
                PICB(NO, M).Width = 96
                PICB(NO, M).Height = 96
                PICB(NO, M).AllowDrop = True
                PICB(NO, M).Visible = False
                If M = 1 Then
                    SC.Panel1.Controls.Add(PICB(NO, M))
                    PICB(NO, M).BringToFront()
                End If
                If M = 2 Then
                    SC.Panel2.Controls.Add(PICB(NO, M))
                    PICB(NO, M).BringToFront()
                End If
            Next
            For NO = 0 To 400
                PICB(NO, M).Location = New Point(0, 0)
            Next
        Next

        For M = 1 To 2
            For NO = 0 To 401
                PIC(NO, M) = New PictureBox
                ' PIC_Click reads the side and slot back from this name, e.g. "PIC2007" gives side
                ' 2, slot 7.
                PIC(NO, M).Name = "PIC" & M & Strings.Right("000" & NO, 3)
                PIC(NO, M).Image = Nothing
                PIC(NO, M).BorderStyle = BorderStyle.None
                PIC(NO, M).BackColor = COL
                PIC(NO, M).Height = 128
                PIC(NO, M).Width = 128
                PIC(NO, M).WaitOnLoad = True
                PIC(NO, M).AllowDrop = True
                PIC(NO, M).Visible = False
                ' Click passes MouseEventArgs at run time, which PIC_Click uses to tell the left
                ' button from the right.
                AddHandler PIC(NO, M).Click, AddressOf PIC_Click
                If M = 1 Then
                    SC.Panel1.Controls.Add(PIC(NO, M))
                    PIC(NO, M).BringToFront()
                End If
                If M = 2 Then
                    SC.Panel2.Controls.Add(PIC(NO, M))
                    PIC(NO, M).BringToFront()
                End If
            Next
            For NO = 0 To 400
                PIC(NO, M).Location = New Point(0, 0)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets the thumbnail and frame sizes from FOMTNO and applies them to every slot. The frame is
    ''' always PICSize + 14, leaving OFFSET (7 px) on each side. For FOMTNO 1: picture 96, frame
    ''' 110, inner panel 104 placed 3 px in, so 3 px of frame colour and 4 px of white or pink show
    ''' around the picture.
    ''' </summary>
    Public Sub PICSize設定()
        OFFSET = 7
        Select Case FOMTNO
            Case 0
                PICSize = 64
                PNLSize = 78
            Case 1
                PICSize = 96
                PNLSize = 110
            Case 2
                PICSize = 128
                PNLSize = 142
        End Select

        For M = 1 To 2
            For NO = 0 To 400
                PICA(NO, M).Width = PNLSize
                PICA(NO, M).Height = PNLSize
                PICB(NO, M).Width = PNLSize - 6
                PICB(NO, M).Height = PNLSize - 6
                PIC(NO, M).Width = PICSize
                PIC(NO, M).Height = PICSize
            Next
        Next

    End Sub

    ''' <summary>
    ''' Only marks that a resize is under way; the redraw waits for ResizeEnd.
    ''' </summary>
    Private Sub 仮置きトレイ_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        RESizeF = 1
    End Sub

    ''' <summary>
    ''' Redraws once when the user finishes a resize rather than at every size step, then allows
    ''' splitter redraws again.
    ''' </summary>
    Private Sub 仮置きトレイ_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If WSYSF = 1 Then
            画面再描写()
        End If
        RESizeF = 0
    End Sub

    ''' <summary>
    ''' Redraws when the user moves the splitter between the two grids, except during a form resize,
    ''' which redraws at its end.
    ''' </summary>
    Private Sub SC_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SC.SplitterMoved
        If WSYSF = 1 And RESizeF = 0 Then
            画面再描写()
        End If
    End Sub

    ''' <summary>
    ''' Shows the row counts in ICNT, so it must run after a routine that refreshes ICNT from the
    ''' grids.
    ''' </summary>
    Public Sub STDSP表示()
        STDSP1.Text = "窓1数=" & ICNT(1)
        STDSP2.Text = "窓2数=" & ICNT(2)
    End Sub

    ''' <summary>
    ''' Shows a scroll bar only when a side has more rows than slots, measuring in whole grid rows.
    ''' For 23 rows and 5 columns, Maximum = Int((23 + 4) / 5) = 5. LargeChange is the number of
    ''' rows on screen, and the bar's highest reachable value is Maximum - LargeChange + 1. When
    ''' everything fits, the bar is hidden and reset to 0 so the grid starts at the first row.
    ''' </summary>
    Public Sub VSB表示設定()
        If PNLCNT(1) < DGV1.Rows.Count Then
            VSB1.Visible = True
            VSB1.Maximum = Int((DGV1.Rows.Count + PNLXC(1) - 1) / PNLXC(1))
            VSB1.LargeChange = PNLYC(1)
            VSB1.SmallChange = 1
        Else
            VSB1.Visible = False
            VSB1.Value = 0
        End If

        If PNLCNT(2) < DGV2.Rows.Count Then
            VSB2.Visible = True
            VSB2.Maximum = Int((DGV2.Rows.Count + PNLXC(2) - 1) / PNLXC(2))
            VSB2.LargeChange = PNLYC(2)
            VSB2.SmallChange = 1
        Else
            VSB2.Visible = False
            VSB2.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Gives the bar focus when the mouse rests on it, so wheel events reach the bar's MouseWheel
    ''' handler.
    ''' </summary>
    Private Sub VSB1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSB1.MouseHover
        VSB1.Select()
    End Sub

    Private Sub VSB2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSB2.MouseHover
        VSB2.Select()
    End Sub

    ''' <summary>
    ''' Scrolls by half the visible rows minus one per wheel notch: with PNLYC(1) = 6 a notch moves
    ''' 2 grid rows, clamped to 0 and Maximum.
    ''' </summary>
    Private Sub VSB1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VSB1.MouseWheel
        Dim VV As Integer

        VV = VSB1.Value
        ' Cancels any delayed drag redraw, and VSBSF = 3 stops ValueChanged from redrawing while
        ' the value is set, so the call below redraws exactly once.
        Timer1.Enabled = False
        VSBSF = 3
        If e.Delta > 0 Then
            VV = VV - (PNLYC(1) / 2 - 1)
            If VV < 0 Then VV = 0
            VSB1.Value = VV
        Else
            VV = VV + (PNLYC(1) / 2 - 1)
            If VV > VSB1.Maximum Then VV = VSB1.Maximum
            VSB1.Value = VV
        End If
        VSBSF = 0
        If WSYSF = 1 Then VSB1_VALUESET()

        ' The form title shows both scroll positions as "value1-value2".
        Text = VSB1.Value & "-" & VSB2.Value
    End Sub

    Private Sub VSB2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VSB2.MouseWheel
        Dim VV As Integer

        VV = VSB2.Value
        Timer1.Enabled = False
        VSBSF = 3
        If e.Delta > 0 Then
            VV = VV - (PNLYC(2) / 2 - 1)
            If VV < 0 Then VV = 0
            VSB2.Value = VV
        Else
            VV = VV + (PNLYC(2) / 2 - 1)
            If VV > VSB2.Maximum Then VV = VSB2.Maximum
            VSB2.Value = VV
        End If
        VSBSF = 0
        If WSYSF = 1 Then VSB2_VALUESET()
        Text = VSB1.Value & "-" & VSB2.Value
    End Sub

    ''' <summary>
    ''' While the left button is held, the redraw is put off: each scroll event restarts a 500 ms
    ''' one-shot timer, so the grid redraws once the thumb has been still for half a second. VSBSF =
    ''' 1 keeps ValueChanged from redrawing meanwhile.
    ''' </summary>
    Private Sub VSB1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB1.Scroll
        If (MouseButtons And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            VSBSF = 1
            Timer1.Enabled = False
            Timer1.Interval = 500
            Timer1.Enabled = True
            Timer1.Start()
        End If
    End Sub

    Private Sub VSB2_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB2.Scroll
        If (MouseButtons And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            VSBSF = 2
            Timer1.Enabled = False
            Timer1.Interval = 500
            Timer1.Enabled = True
            Timer1.Start()
        End If
    End Sub

    ''' <summary>
    ''' Redraws straight away for value changes that neither a drag nor the wheel handler is
    ''' managing, such as keyboard scrolling or code setting Value.
    ''' </summary>
    Private Sub VSB1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSB1.ValueChanged
        If WSYSF = 1 And VSBSF = 0 Then
            VSB1_VALUESET()
        End If
    End Sub

    Private Sub VSB2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSB2.ValueChanged
        If WSYSF = 1 And VSBSF = 0 Then
            VSB2_VALUESET()
        End If
    End Sub

    ''' <summary>
    ''' Makes the scroll value the top row: with Value 2 and 5 columns, the first slot shows DGV1
    ''' row 10. Only side 1 is laid out and drawn again.
    ''' </summary>
    Public Sub VSB1_VALUESET()
        DSEL(1) = VSB1.Value
        画面再描写1()
        Text = VSB1.Value & "-" & VSB2.Value
    End Sub

    Public Sub VSB2_VALUESET()
        DSEL(2) = VSB2.Value
        画面再描写2()
        Text = VSB1.Value & "-" & VSB2.Value
    End Sub

    ''' <summary>
    ''' Runs once after a drag pauses, redraws the side named by VSBSF, and then clears the flag so
    ''' ValueChanged handles values again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Select Case VSBSF
            Case 1
                VSB1_VALUESET()
            Case 2
                VSB2_VALUESET()
        End Select
        VSBSF = 0
    End Sub

    ''' <summary>
    ''' Full redraw of both sides. The layout must come first because the scroll bar, drawing and
    ''' slot checks all read the PNLXC/PNLYC/PNLCNT it computes.
    ''' </summary>
    Public Sub 画面再描写()
        PIC画面配置()
        VSB表示設定()
        画面表示()
        STDSP表示()
        INPSELCHK()

    End Sub
    ''' <summary>
    ''' Redraws side 1 only. The layout step still recomputes both sides' grid sizes, and VSB表示設定
    ''' updates both bars.
    ''' </summary>
    Public Sub 画面再描写1()
        PIC画面配置1()
        VSB表示設定()
        画面表示1()
        STDSP表示()
        INPSELCHK()

    End Sub
    Public Sub 画面再描写2()
        PIC画面配置2()
        VSB表示設定()
        画面表示2()
        STDSP表示()
        INPSELCHK()
    End Sub

    Private Sub 全画削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全画削除ToolStripMenuItem.Click
        全画削除()
        画面再描写()
    End Sub


    Private Sub 窓1画削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 窓1画削除ToolStripMenuItem.Click
        窓1画削除()
        画面再描写1()
    End Sub

    Private Sub 窓2画削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 窓2画削除ToolStripMenuItem.Click
        窓2画削除()
        画面再描写2()
    End Sub

    Public Sub 全画削除()
        窓1画削除()
        窓2画削除()
    End Sub

    Public Sub 窓1画削除()
        DGV1全行削除()
    End Sub

    Public Sub 窓2画削除()
        DGV2全行削除()
    End Sub


    Private Sub 選択画削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択画削除ToolStripMenuItem.Click
        ' INPSELC holds the counts from the last INPSELCHK, so nothing is deleted when no row is
        ' flagged.
        If INPSELC(1) > 0 Or INPSELC(2) > 0 Then
            選択画削除()
        End If
        If INPSELC(1) > 0 Then
            画面再描写1()
            窓1.選択解除()
        End If
        If INPSELC(2) > 0 Then
            画面再描写2()
            窓2.選択解除()
        End If
    End Sub

    ''' <summary>
    ''' Removes every flagged row (column 3 &gt; 0) from both grids. It walks from the last row to
    ''' the first, so a removal never shifts a row that still has to be checked: with 4 rows it
    ''' visits 3, 2, 1, 0.
    ''' </summary>
    Public Sub 選択画削除()
        Dim M As Integer
        Dim NM As Integer
        Dim NM2 As Integer
        Dim NO As Integer

        NM = DGV1.Rows.Count
        If NM > 0 Then
            For M = 0 To NM - 1
                NO = NM - M - 1
                If DGV1.Item(3, NO).Value > 0 Then
                    DGV1.Rows.Remove(DGV1.Rows(NO))
                End If
            Next
        End If

        NM2 = DGV2.Rows.Count
        If NM2 > 0 Then
            For M = 0 To NM2 - 1
                NO = NM2 - M - 1
                If DGV2.Item(3, NO).Value > 0 Then
                    DGV2.Rows.Remove(DGV2.Rows(NO))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Toggles the flag of the row under the clicked thumbnail. The side and slot come from the
    ''' sender's name, and the row is the slot plus the rows scrolled past. MSBTN, DRGKEY, MSX and
    ''' MSY are set for every click, but only the left button changes anything.
    ''' </summary>
    Private Sub PIC_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim NAM As String
        Dim PNO As String
        Dim WNO As Integer

        WNO = 0

        MSBTN = 0
        DRGKEY = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        ' Cursor position in screen pixels minus the form's screen location, so it counts from the
        ' form's outer corner and includes the border and title bar.
        MSX = System.Windows.Forms.Cursor.Position.X - Me.Location.X
        MSY = System.Windows.Forms.Cursor.Position.Y - Me.Location.Y

        Select Case MSBTN
            Case 1
                NAM = CType(sender, PictureBox).Name
                ' For "PIC2007": Right(…, 4) = "2007", so the side is "2" and the slot is "007",
                ' which Val turns into 7.
                NAM = Strings.Right(NAM, 4)
                PNO = Strings.Right(NAM, 3)
                If Strings.Left(NAM, 1) = "1" Then WNO = 1
                If Strings.Left(NAM, 1) = "2" Then WNO = 2

                Select Case WNO
                    Case 1
                        ' Row = top row × columns + slot; with DSEL(1) = 2, PNLXC(1) = 5 and slot
                        ' 7 that is row 17.
                        Dim i As Integer = DSEL(1) * PNLXC(1) + Val(PNO)
                        INPF = i
                        If DGV1.Item(3, i).Value = 0 Then
                            DGV1.Item(3, i).Value = 1
                        Else
                            DGV1.Item(3, i).Value = 0
                            INPF = -1
                        End If
                        ' When 窓1 is open, the change is passed to the matching row of its BUFF
                        ' grid.
                        If WOPENF(1) = 1 Then 窓1BUFFINP設定(i, DGV1.Item(3, i).Value)
                    Case 2
                        Dim i As Integer = DSEL(2) * PNLXC(2) + Val(PNO)
                        INPF = i
                        If DGV2.Item(3, i).Value = 0 Then
                            DGV2.Item(3, i).Value = 1
                        Else
                            DGV2.Item(3, i).Value = 0
                            INPF = -1
                        End If
                        If WOPENF(2) = 1 Then 窓2BUFFINP設定(i, DGV2.Item(3, i).Value)
                End Select
                ' Only the inner panel colours need updating after a toggle, so the images are not
                ' reloaded.
                INPPIC再描写()
            Case 2
        End Select
        INPSELCHK()
        INPF = -1
    End Sub

    ''' <summary>
    ''' Recounts the flagged rows on each side into INPSELC; an empty grid gives 0.
    ''' </summary>
    Public Sub INPSELCHK()
        Dim i As Integer
        Dim NM As Integer
        INPSELC(1) = 0
        INPSELC(2) = 0

        NM = DGV1.Rows.Count
        If NM > 0 Then
            For i = 0 To NM - 1
                If DGV1.Item(3, i).Value > 0 Then INPSELC(1) = INPSELC(1) + 1
            Next
        End If

        NM = DGV2.Rows.Count
        If NM > 0 Then
            For i = 0 To NM - 1
                If DGV2.Item(3, i).Value > 0 Then INPSELC(2) = INPSELC(2) + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Recolours only the inner panels of the slots on screen (white unflagged, pink flagged) and
    ''' refreshes ICNT. It loads no images, so it is much cheaper than the 画面表示 routines.
    ''' </summary>
    Public Sub INPPIC再描写()
        Dim PICNO1 As Integer
        Dim PICNO2 As Integer
        Dim NO As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim XC As Integer
        Dim YC As Integer
        Dim XDMX As Integer
        Dim YDMY As Integer

        ICNT(1) = DGV1.Rows.Count
        ICNT(2) = DGV2.Rows.Count

        For M = 1 To 2
            For YDMY = 0 To PNLYC(M)
                For XDMX = 0 To PNLXC(M)
                    Y = YDMY
                    X = XDMX
                    NO = Y * PNLXC(M) + X
                    If M = 1 Then PICNO1 = NO + DSEL(1) * PNLXC(1)
                    If M = 2 Then PICNO2 = NO + DSEL(2) * PNLXC(2)

                    XC = X * PNLSize + 2
                    YC = Y * PNLSize + 2

                    Select Case M
                        Case 1
                            ' A slot is coloured only if its row exists and the slot is within the
                            ' on-screen count.
                            If PICNO1 < DGV1.Rows.Count And NO < PNLCNT(M) Then
                                Select Case DGV1.Item(3, PICNO1).Value
                                    Case 0
                                        PICB(NO, M).BackColor = Color.White
                                    Case Else
                                        PICB(NO, M).BackColor = Color.Pink
                                End Select
                            End If
                        Case 2
                            If PICNO2 < DGV2.Rows.Count And NO < PNLCNT(M) Then
                                Select Case DGV2.Item(3, PICNO2).Value
                                    Case 0
                                        PICB(NO, M).BackColor = Color.White
                                    Case Else
                                        PICB(NO, M).BackColor = Color.Pink
                                End Select
                            End If
                    End Select
                Next
            Next
        Next
        ' Brought forward last so the scroll bars stay above the thumbnail controls that were just
        ' raised.
        VSB1.BringToFront()
        VSB2.BringToFront()

    End Sub

    Public Sub PIC画面配置()
        PIC画面配置1()
        PIC画面配置2()
    End Sub
    ''' <summary>
    ''' Although it works for side 1, it recomputes the grid sizes of both sides, so the shared
    ''' scroll bar code sees current values for both. Example: a panel 400 × 250 with PNLSize 78
    ''' gives Int(5.13) = 5 columns, 3 rows, 15 slots.
    ''' </summary>
    Public Sub PIC画面配置1()
        Dim PICNO As Integer
        Dim M As Integer

        PNLXC(1) = Int(SC.Panel1.Width / PNLSize)
        If PNLXC(1) < 1 Then PNLXC(1) = 1
        PNLYC(1) = Int(SC.Panel1.Height / PNLSize)
        If PNLYC(1) < 1 Then PNLYC(1) = 1
        PNLCNT(1) = PNLXC(1) * PNLYC(1)
        PNLXC(2) = Int(SC.Panel2.Width / PNLSize)
        If PNLXC(2) < 1 Then PNLXC(2) = 1
        PNLYC(2) = Int(SC.Panel2.Height / PNLSize)
        If PNLYC(2) < 1 Then PNLYC(2) = 1
        PNLCNT(2) = PNLXC(2) * PNLYC(2)
        For M = 1 To 1
            ' Every slot on this side is hidden here, and 画面表示1 shows again only those with rows.
            ' Slots beyond the row count or the on-screen count also lose their image reference.
            For NO = 0 To 400
                If M = 1 And NO < DGV1.Rows.Count And NO < PNLCNT(M) Then
                    PICA(NO, M).Visible = False
                    PIC(NO, M).Visible = False
                    PICB(NO, M).Visible = False
                Else
                    PICA(NO, M).Visible = False
                    PICB(NO, M).Visible = False
                    PIC(NO, M).Visible = False
                    PIC(NO, M).Image = Nothing
                End If

            Next
            ' Places the on-screen slots in row-major order (slot = Y * columns + X): frame at the
            ' cell corner, inner panel 3 px in, picture OFFSET px in.
            For Y = 0 To PNLYC(M) - 1
                For X = 0 To PNLXC(M) - 1
                    PICNO = CInt(Y * PNLXC(M) + X)

                    PICA(PICNO, M).Location = New Point(X * PNLSize, Y * PNLSize)
                    PICA(PICNO, M).BringToFront()
                    PICB(PICNO, M).Location = New Point(X * PNLSize + 3, Y * PNLSize + 3)
                    PICB(PICNO, M).BringToFront()
                    PIC(PICNO, M).Location = New Point(X * PNLSize + OFFSET, Y * PNLSize + OFFSET)
                    PIC(PICNO, M).BringToFront()
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Same as PIC画面配置1 but hides and places side 2's slots; it also recomputes both sides' grid
    ''' sizes.
    ''' </summary>
    Public Sub PIC画面配置2()
        Dim PICNO As Integer
        Dim M As Integer

        PNLXC(1) = Int(SC.Panel1.Width / PNLSize)
        If PNLXC(1) < 1 Then PNLXC(1) = 1
        PNLYC(1) = Int(SC.Panel1.Height / PNLSize)
        If PNLYC(1) < 1 Then PNLYC(1) = 1
        PNLCNT(1) = PNLXC(1) * PNLYC(1)
        PNLXC(2) = Int(SC.Panel2.Width / PNLSize)
        If PNLXC(2) < 1 Then PNLXC(2) = 1
        PNLYC(2) = Int(SC.Panel2.Height / PNLSize)
        If PNLYC(2) < 1 Then PNLYC(2) = 1
        PNLCNT(2) = PNLXC(2) * PNLYC(2)
        For M = 2 To 2
            For NO = 0 To 400
                If M = 2 And NO < DGV2.Rows.Count And NO < PNLCNT(M) Then
                    PICA(NO, M).Visible = False
                    PIC(NO, M).Visible = False
                    PICB(NO, M).Visible = False
                Else
                    PICA(NO, M).Visible = False
                    PICB(NO, M).Visible = False
                    PIC(NO, M).Visible = False
                    PIC(NO, M).Image = Nothing
                End If

            Next
            For Y = 0 To PNLYC(M) - 1
                For X = 0 To PNLXC(M) - 1
                    PICNO = CInt(Y * PNLXC(M) + X)

                    PICA(PICNO, M).Location = New Point(X * PNLSize, Y * PNLSize)
                    PICA(PICNO, M).BringToFront()
                    PICB(PICNO, M).Location = New Point(X * PNLSize + 3, Y * PNLSize + 3)
                    PICB(PICNO, M).BringToFront()
                    PIC(PICNO, M).Location = New Point(X * PNLSize + OFFSET, Y * PNLSize + OFFSET)
                    PIC(PICNO, M).BringToFront()
                Next
            Next
        Next

    End Sub

    Public Sub 画面表示()
        画面表示1()
        画面表示2()
    End Sub
    ''' <summary>
    ''' For each side 1 slot that has a row: sets the frame colour from column 4 and the inner
    ''' colour from the flag, builds the file path, loads the image into PICIN, and draws it scaled
    ''' and centred into the slot's picture box, keeping its aspect ratio.
    ''' </summary>
    Public Sub 画面表示1()
        Dim PICNO1, PICNO2 As Integer
        Dim NO As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim XC As Integer
        Dim YC As Integer
        Dim XDMX As Integer
        Dim YDMY As Integer
        Dim D1TOP As Integer
        Dim PICZW As String
        Dim DT1 As String
        Dim DT2 As String
        Dim DT3 As String
        Dim DT4 As String
        Dim DT5 As String
        Dim STR As String

        ICNT(1) = DGV1.Rows.Count
        ICNT(2) = DGV2.Rows.Count
        For M = 1 To 1
            For YDMY = 0 To PNLYC(M)
                For XDMX = 0 To PNLXC(M)
                    Y = YDMY
                    X = XDMX
                    NO = Y * PNLXC(M) + X

                    If M = 1 Then PICNO1 = NO + DSEL(1) * PNLXC(1)
                    If M = 2 Then PICNO2 = NO + DSEL(2) * PNLXC(2)

                    XC = X * PNLSize + OFFSET
                    YC = Y * PNLSize + OFFSET

                    Select Case M
                        Case 1
                            If PICNO1 < DGV1.Rows.Count And NO < PNLCNT(M) Then
                                ' An error in the colour, path or file-load steps jumps to D1,
                                ' which puts NON.JPG into PICIN and continues after the statement
                                ' that failed.
                                On Error GoTo D1
                                ' v - Int(v / 4) * 4 is the remainder of v divided by 4 for
                                ' non-negative values: column 4 = 6 gives 2, so the frame is blue;
                                ' remainder 0 is black.
                                D1TOP = CInt(DGV1.Item(4, PICNO1).Value - (Int(DGV1.Item(4, PICNO1).Value / 4) * 4))
                                Select Case D1TOP
                                    Case 1
                                        PICA(NO, M).BackColor = Color.Pink
                                    Case 2
                                        PICA(NO, M).BackColor = Color.Blue
                                    Case 3
                                        PICA(NO, M).BackColor = Color.LightGreen
                                    Case Else
                                        PICA(NO, M).BackColor = Color.Black
                                End Select

                                Select Case DGV1.Item(3, PICNO1).Value
                                    Case 0
                                        PICB(NO, M).BackColor = Color.White
                                    Case 1
                                        PICB(NO, M).BackColor = Color.Pink
                                End Select

                                PICA(NO, M).Visible = True
                                PICA(NO, M).BringToFront()
                                PICB(NO, M).Visible = True
                                PICB(NO, M).BringToFront()

                                DT1 = CStr(DGV1.Item(0, PICNO2).Value)
                                DT2 = CStr(DGV1.Item(1, PICNO2).Value)
                                DT3 = CStr(DGV1.Item(2, PICNO2).Value)
                                DT4 = CStr(DGV1.Item(3, PICNO2).Value)
                                DT5 = CStr(DGV1.Item(4, PICNO2).Value)
                                ' A path in column 2 that starts with "\" is relative: it is
                                ' prefixed with the 窓1 ListBox4 item at the index held in column
                                ' 4, e.g. "C:\pics" & "\a.jpg".
                                If Strings.Left(DGV1.Item(2, PICNO1).Value, 1) = "\" Then
                                    STR = CStr(窓1.ListBox4.Items(DGV1.Item(4, PICNO1).Value))
                                    PICZW = STR & DGV1.Item(2, PICNO1).Value
                                Else
                                    PICZW = CStr(DGV1.Item(2, PICNO1).Value)
                                End If
                                ' The file is opened read-only and the decoded image is copied, so
                                ' the stream can be closed right after.
                                Dim PICPOPEN1 = New FileStream(PICZW, FileMode.Open, FileAccess.Read)
                                PICIN.Image = PICIN複製(Image.FromStream(PICPOPEN1))
                                PICIN.Size = PICIN.Image.Size ' the fit below reads it (Mono sizes AutoSize late)
                                PICPOPEN1.Close()
                                PICPOPEN1.Dispose()

                                ' From here an error shows its number and description, then
                                ' drawing carries on with the next statement.
                                On Error GoTo D2

                                PIC(NO, M).SizeMode = PictureBoxSizeMode.StretchImage
                                Dim PX, PY, W, H As Integer
                                PX = XC : PY = YC : W = PICSize : H = PICSize
                                ' Wider images take the full width and are centred vertically: 800
                                ' × 600 at PICSize 96 gives H2 = Int(600 / 8.33) = 72 and Top = PY
                                ' + 12. Taller or square images take the full height and are
                                ' centred horizontally.
                                If (PICIN.Width > PICIN.Height) Then
                                    Dim W2 = W
                                    Dim H2 = Int(PICIN.Height / (PICIN.Width / W2))
                                    PIC(NO, M).Left = PX
                                    PIC(NO, M).Top = PY + Int(((H - H2) / 2))
                                    PIC(NO, M).Width = W
                                    PIC(NO, M).Height = H2
                                Else
                                    Dim H2 = H
                                    Dim W2 = Int(PICIN.Width / (PICIN.Height / H2))
                                    PIC(NO, M).Top = PY
                                    PIC(NO, M).Left = PX + Int(((W - W2) / 2))
                                    PIC(NO, M).Width = W2
                                    PIC(NO, M).Height = H
                                End If
                                ' The new bitmap is always PICSize square with the whole source
                                ' stretched into it; the box's StretchImage mode then squeezes it
                                ' into the W2 or H2 shape, which restores the aspect ratio. The
                                ' old bitmap is disposed only after it has been replaced, so the
                                ' box never holds a disposed image.
                                Dim OLDPIC As Image = PIC(NO, M).Image
                                PIC(NO, M).Image = New Bitmap(W, H)
                                If OLDPIC IsNot Nothing Then OLDPIC.Dispose()
                                Dim [g] As Graphics = Graphics.FromImage(PIC(NO, M).Image)
                                Dim rectDest As New Rectangle(0, 0, W, H)
                                Dim rectSrc As New Rectangle(0, 0, PICIN.Image.Width, PICIN.Image.Height)
                                g.DrawImage(PICIN.Image, rectDest, rectSrc, GraphicsUnit.Pixel)

                                g.Dispose()

                                PIC(NO, M).Visible = True
                                PIC(NO, M).BringToFront()
                            End If
                        Case 2
                    End Select
                Next
            Next
        Next
        ' Keeps the scroll bars above the thumbnails raised in the loop.
        VSB1.BringToFront()
        VSB2.BringToFront()
        ' Stops the normal path from falling into the error handlers below.
        Exit Sub

' Fallback image from the program folder; Resume Next goes back to the statement after the one
' that failed, and the handler stays active.
D1:
        PICZW = PRGDIR & "\NON.JPG"
        Dim PICPOPEN2 = New FileStream(PICZW, FileMode.Open, FileAccess.Read)
        PICIN.Image = PICIN複製(Image.FromStream(PICPOPEN2))
        PICPOPEN2.Close()
        Resume Next
D2:
        MsgBox("[画像表示1]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next

    End Sub
    ''' <summary>
    ''' Side 2 version of 画面表示1, reading DGV2 and 窓2.ListBox4; unlike side 1, its D1 handler shows a
    ''' message before loading the fallback image.
    ''' </summary>
    Public Sub 画面表示2()
        Dim PICNO1, PICNO2 As Integer
        Dim NO As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim XC As Integer
        Dim YC As Integer
        Dim XDMX As Integer
        Dim YDMY As Integer
        Dim D1TOP As Integer
        Dim PICZW As String
        Dim DT1 As String
        Dim DT2 As String
        Dim DT3 As String
        Dim DT4 As String
        Dim DT5 As String
        Dim STR As String

        ICNT(1) = DGV1.Rows.Count
        ICNT(2) = DGV2.Rows.Count
        For M = 2 To 2
            For YDMY = 0 To PNLYC(M)
                For XDMX = 0 To PNLXC(M)
                    Y = YDMY
                    X = XDMX
                    NO = Y * PNLXC(M) + X

                    If M = 1 Then PICNO1 = NO + DSEL(1) * PNLXC(1)
                    If M = 2 Then PICNO2 = NO + DSEL(2) * PNLXC(2)

                    XC = X * PNLSize + OFFSET
                    YC = Y * PNLSize + OFFSET

                    Select Case M
                        Case 1
                        Case 2
                            If PICNO2 < DGV2.Rows.Count And NO < PNLCNT(M) Then
                                On Error GoTo D1
                                ' Remainder of column 4 divided by 4 picks the frame colour, as in
                                ' 画面表示1.
                                D1TOP = CInt(DGV2.Item(4, PICNO2).Value - (Int(DGV2.Item(4, PICNO2).Value / 4) * 4))
                                Select Case D1TOP
                                    Case 1
                                        PICA(NO, M).BackColor = Color.Pink
                                    Case 2
                                        PICA(NO, M).BackColor = Color.Blue
                                    Case 3
                                        PICA(NO, M).BackColor = Color.LightGreen
                                    Case Else
                                        PICA(NO, M).BackColor = Color.Black
                                End Select

                                Select Case DGV2.Item(3, PICNO2).Value
                                    Case 0
                                        PICB(NO, M).BackColor = Color.White
                                    Case 1
                                        PICB(NO, M).BackColor = Color.Pink
                                End Select

                                PICA(NO, M).Visible = True
                                PICA(NO, M).BringToFront()
                                PICB(NO, M).Visible = True
                                PICB(NO, M).BringToFront()

                                DT1 = CStr(DGV2.Item(0, PICNO2).Value)
                                DT2 = CStr(DGV2.Item(1, PICNO2).Value)
                                DT3 = CStr(DGV2.Item(2, PICNO2).Value)
                                DT4 = CStr(DGV2.Item(3, PICNO2).Value)
                                DT5 = CStr(DGV2.Item(4, PICNO2).Value)
                                If Strings.Left(DGV2.Item(2, PICNO2).Value, 1) = "\" Then
                                    STR = CStr(窓2.ListBox4.Items(DGV2.Item(4, PICNO2).Value))
                                    PICZW = STR & DGV2.Item(2, PICNO2).Value
                                Else
                                    PICZW = CStr(DGV2.Item(2, PICNO2).Value)
                                End If
                                Dim PICPOPEN1 = New FileStream(PICZW, FileMode.Open, FileAccess.Read)
                                PICIN.Image = PICIN複製(Image.FromStream(PICPOPEN1))
                                PICIN.Size = PICIN.Image.Size ' the fit below reads it (Mono sizes AutoSize late)
                                PICPOPEN1.Close()
                                PICPOPEN1.Dispose()

                                On Error GoTo D2

                                PIC(NO, M).SizeMode = PictureBoxSizeMode.StretchImage
                                Dim PX, PY, W, H As Integer
                                PX = XC : PY = YC : W = PICSize : H = PICSize
                                ' Same aspect fit as side 1: wider images fill the width with a
                                ' centred height, others fill the height with a centred width.
                                If (PICIN.Width > PICIN.Height) Then
                                    Dim W2 = W
                                    Dim H2 = Int(PICIN.Height / (PICIN.Width / W2))
                                    PIC(NO, M).Left = PX
                                    PIC(NO, M).Top = PY + Int(((H - H2) / 2))
                                    PIC(NO, M).Width = W
                                    PIC(NO, M).Height = H2
                                Else
                                    Dim H2 = H
                                    Dim W2 = Int(PICIN.Width / (PICIN.Height / H2))
                                    PIC(NO, M).Top = PY
                                    PIC(NO, M).Left = PX + Int(((W - W2) / 2))
                                    PIC(NO, M).Width = W2
                                    PIC(NO, M).Height = H
                                End If
                                ' The picture is replaced before its old bitmap is disposed, so
                                ' the control never shows a disposed image.
                                Dim OLDPIC As Image = PIC(NO, M).Image
                                PIC(NO, M).Image = New Bitmap(W, H)
                                If OLDPIC IsNot Nothing Then OLDPIC.Dispose()
                                Dim [g] As Graphics = Graphics.FromImage(PIC(NO, M).Image)
                                Dim rectDest As New Rectangle(0, 0, W, H)
                                Dim rectSrc As New Rectangle(0, 0, PICIN.Image.Width, PICIN.Image.Height)
                                g.DrawImage(PICIN.Image, rectDest, rectSrc, GraphicsUnit.Pixel)

                                g.Dispose()

                                PIC(NO, M).Visible = True
                                PIC(NO, M).BringToFront()
                            End If
                    End Select
                Next
            Next
        Next
        VSB1.BringToFront()
        VSB2.BringToFront()
        Exit Sub

' Shows the load message, then puts NON.JPG from PRGDIR into PICIN and carries on after the
' failing statement.
D1:
        MsgBox("[画像表示2]ERR NON.JPG LOAD")

        PICZW = PRGDIR & "\NON.JPG"
        Dim PICPOPEN2 = New FileStream(PICZW, FileMode.Open, FileAccess.Read)
        PICIN.Image = PICIN複製(Image.FromStream(PICPOPEN2))
        PICPOPEN2.Close()
        Resume Next
D2:
        MsgBox("[画像表示2]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next

    End Sub

    ''' <summary>
    ''' Copies an image loaded from a stream into a standalone bitmap, so the stream can be closed,
    ''' and releases the source and the previous PICIN image.
    ''' </summary>
    Private Function PICIN複製(ByVal SRC As Image) As Image
        ' The current PICIN image is captured and disposed here, so the caller must put the
        ' returned bitmap into PICIN.Image straight away, as both display routines do.
        Dim OLDIMG As Image = PICIN.Image
        Dim BMP As New Bitmap(SRC)
        SRC.Dispose()
        If OLDIMG IsNot Nothing Then OLDIMG.Dispose()
        Return BMP
    End Function

    ''' <summary>
    ''' Counts the rows of 窓1.BUFF whose column 8 is nonzero and stores the total in 窓1.INSEL.
    ''' </summary>
    Public Sub 窓1INSELCHK()
        Dim i As Integer
        Dim M As Integer
        M = 0
        For i = 0 To 窓1.BUFF.Rows.Count - 1
            If 窓1.BUFF.Item(8, i).Value <> 0 Then
                M = M + 1
            End If
        Next
        窓1.INSEL = M
    End Sub


    ''' <summary>
    ''' Same count for 窓2.BUFF column 8, stored in 窓2.INSEL.
    ''' </summary>
    Public Sub 窓2INSELCHK()
        Dim i As Integer
        Dim M As Integer
        M = 0
        For i = 0 To 窓2.BUFF.Rows.Count - 1
            If 窓2.BUFF.Item(8, i).Value <> 0 Then
                M = M + 1
            End If
        Next
        窓2.INSEL = M
    End Sub
    ''' <summary>
    ''' Finds the first 窓1.BUFF row whose column 3 matches DGV1 column 0 and whose column 17 matches
    ''' DGV1 column 4 for row NO, and calls BUFF_INPFSET on it. If no row matches, nothing happens.
    ''' </summary>
    Public Sub 窓1BUFFINP設定(ByVal NO As Integer, ByVal DT As Integer)
        Dim i As Integer
        Dim F As Integer
        F = -1
        For i = 0 To 窓1.BUFF.Rows.Count - 1
            ' AndAlso skips the column 17 test whenever column 3 already differs.
            If 窓1.BUFF.Item(3, i).Value = DGV1.Item(0, NO).Value AndAlso 窓1.BUFF.Item(17, i).Value = DGV1.Item(4, NO).Value Then
                F = i
                Exit For
            End If
        Next
        If F > -1 Then 窓1.BUFF_INPFSET(F)
    End Sub
    ''' <summary>
    ''' Same lookup against 窓2.BUFF using row NO of DGV2.
    ''' </summary>
    Public Sub 窓2BUFFINP設定(ByVal NO As Integer, ByVal DT As Integer)
        Dim i As Integer
        Dim F As Integer
        F = -1
        For i = 0 To 窓2.BUFF.Rows.Count - 1
            If 窓2.BUFF.Item(3, i).Value = DGV2.Item(0, NO).Value AndAlso 窓2.BUFF.Item(17, i).Value = DGV2.Item(4, NO).Value Then
                F = i
                Exit For
            End If
        Next
        If F > -1 Then 窓2.BUFF_INPFSET(F)
    End Sub

    ''' <summary>
    ''' Picks the 64 px size. A full redraw must follow because the grid counts depend on PNLSize.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        FOMTNO = 0
        PICSize設定()
        画面再描写()
    End Sub


    ''' <summary>
    ''' Picks the 96 px size (110 px frame) and re-lays out both sides.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        FOMTNO = 1
        PICSize設定()
        画面再描写()
    End Sub


    ''' <summary>
    ''' Picks the 128 px size (142 px frame) and re-lays out both sides.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        FOMTNO = 2
        PICSize設定()
        画面再描写()
    End Sub
End Class
