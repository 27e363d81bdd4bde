''' <summary>
''' Shows a picker dialog of 201 screen layouts: row 0 is the layout now in use and rows 1 to 200
''' are the stored layouts named by DBPNAME. It draws a scaled preview of the selected layout by
''' moving and showing a panel, six picture boxes and three text boxes. Load calls 初期設定, which fills
''' the grid and calls SELECTNO. SELECTNO, also run on each cell click, copies the layout's elements
''' into WPAT and calls DSP to draw them. The confirm button stores the chosen row in the shared
''' FMODE, and the Format入替OPENF flag stays 1 while the form is open.
''' </summary>
Public Class Format入替
    ''' <summary>
    ''' Selected row index, which matches the row header: 0 is the current layout and 1 to 200 are
    ''' stored layouts.
    ''' </summary>
    Dim FSEL As Integer
    ''' <summary>
    ''' The fixed window size, computed once at load and forced back by every resize handler.
    ''' </summary>
    Dim FX, FY As Integer
    ''' <summary>
    ''' Ten element slots (rows 0 to 9) holding the columns index, TYPE, OBJ, X, Y, W and H (0 to
    ''' 6); the extra row and column are never used. A slot with TYPE 0 is empty and DSP skips it.
    ''' </summary>
    Dim WPAT(10, 7) As Integer

    Private Sub Format入替_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Format入替OPENF = 1
        ' The designer's size, scaled as AutoScaleMode.Font has scaled the controls from the
        ' designer's font (AutoScaleDimensions 6 by 12) to this one.
        FX = 502 * CurrentAutoScaleDimensions.Width / 6
        ' For example, if the font gives dimensions of 7 by 14, FX is 502*7/6 = 585.67, which is
        ' stored as 586, and FY is 355*14/12 = 414.17, which is stored as 414.
        FY = 355 * CurrentAutoScaleDimensions.Height / 12
        Me.Width = FX
        Me.Height = FY
        Call 初期設定()
    End Sub

    Private Sub Format入替_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Format入替OPENF = 0
    End Sub

    Public Sub 初期設定()
        Dim i As Integer
        ' The grid is rebuilt only when it doesn't already hold row 0 plus the 200 stored layouts;
        ' otherwise the existing rows are reused and only their values are rewritten.
        If DGV.RowCount <> 201 Then
            Dim dr As DataGridViewRow
            'DGVのすべての行を選択する
            DGV.SelectAll()
            '選択されている行をDGVから削除する
            For Each dr In DGV.Rows.Cast(Of DataGridViewRow).ToArray()
                If dr.IsNewRow = False Then
                    DGV.Rows.Remove(dr)
                End If
            Next
            For i = 1 To 201
                DGV.Rows.Add()
                DGV.Rows(i - 1).HeaderCell.Value = (i - 1).ToString
            Next
        End If
        DGV(0, 0).Value = 0
        DGV(1, 0).Value = "現行ISB"
        For i = 1 To 200
            DGV(0, i).Value = i
            DGV(1, i).Value = DBPNAME(i)
        Next
        PNL.Visible = False
        PIC1.Visible = False
        PIC2.Visible = False
        PIC3.Visible = False
        PIC4.Visible = False
        PIC5.Visible = False
        PIC6.Visible = False
        TX1.Visible = False
        TX2.Visible = False
        TX3.Visible = False
        ' Clears the selection left by SelectAll, so only the row that SELECTNO marks is
        ' highlighted.
        For i = 0 To DGV.Rows.Count - 1
            DGV.Rows(i).Selected = False
        Next
        FSEL = 0
        ' The dialog opens on the last confirmed layout, or on row 0 when none has been confirmed.
        If FMODE > 0 Then FSEL = FMODE
        Call SELECTNO()
        DGV.Select()
    End Sub
    Private Sub DGV_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellClick
        ' Clicks on the column header row report RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        FSEL = e.RowIndex
        Call SELECTNO()
    End Sub
    Public Sub SELECTNO()
        Dim i As Integer
        Dim j As Integer
        DGV.Rows(FSEL).Selected = True    '選択状態にする
        ' Scrolls so the selected row is the first one shown.
        DGV.FirstDisplayedScrollingRowIndex = FSEL
        ' Every slot is cleared first, so any slot not refilled below stays empty in the preview.
        For i = 0 To 9
            For j = 0 To 6
                WPAT(i, j) = 0
            Next
        Next
        If FSEL = 0 Then
            ' Row 0 copies the live layout from WDBPDT for the current PNO; for any PNO other than
            ' 1 or 2 nothing is copied, and the preview stays empty.
            Select Case PNO
                Case 1
                    For i = 0 To 9
                        For j = 0 To 6
                            WPAT(i, j) = WDBPDT(PNO, i, j)
                        Next
                    Next
                Case 2
                    For i = 0 To 9
                        For j = 0 To 6
                            WPAT(i, j) = WDBPDT(PNO, i, j)
                        Next
                    Next
            End Select
        Else
            ' Layout FSEL uses DBPDT rows (FSEL-1)*10+1 through FSEL*10, so FSEL 3 reads rows 21
            ' to 30. Entries with TYPE > 0 are packed to the front of WPAT, and WINDEX numbers
            ' them in order.
            Dim WINDEX As Integer
            WINDEX = 0
            For i = 0 To 9
                If DBPDT((FSEL - 1) * 10 + i + 1, 1) > 0 Then
                    WPAT(WINDEX, 0) = WINDEX
                    WPAT(WINDEX, 1) = DBPDT((FSEL - 1) * 10 + i + 1, 1)   'TYPE
                    WPAT(WINDEX, 2) = DBPDT((FSEL - 1) * 10 + i + 1, 2)   'OBJ
                    WPAT(WINDEX, 3) = DBPDT((FSEL - 1) * 10 + i + 1, 3)   'X
                    WPAT(WINDEX, 4) = DBPDT((FSEL - 1) * 10 + i + 1, 4)   'Y
                    WPAT(WINDEX, 5) = DBPDT((FSEL - 1) * 10 + i + 1, 5)   'W
                    WPAT(WINDEX, 6) = DBPDT((FSEL - 1) * 10 + i + 1, 6)   'H
                    WINDEX = WINDEX + 1
                End If
            Next
        End If
        Call DSP()
    End Sub
    Public Sub DSP()
        Dim I As Integer
        Dim R As Double
        PNL.Visible = False
        PIC1.Visible = False
        PIC2.Visible = False
        PIC3.Visible = False
        PIC4.Visible = False
        PIC5.Visible = False
        PIC6.Visible = False
        TX1.Visible = False
        TX2.Visible = False
        TX3.Visible = False
        Dim WIDX As Integer
        WIDX = 0
        R = 1
        ' The scale is taken from slot 0's size alone. For example, W 512 and H 384 give R1 = 2
        ' and R2 = 1.5, so R is 2 and slot 0 is drawn at 256 by 192. With both sides at 256 or
        ' less, R stays 1 and sizes are drawn unscaled.
        If WPAT(0, 5) > 256 Or WPAT(0, 6) > 256 Then
            Dim R1, R2 As Double
            R1 = WPAT(0, 5) / 256
            R2 = WPAT(0, 6) / 256
            If R1 > R2 Then
                R = R1
            Else
                R = R2
            End If
        End If
        For I = 0 To 9
            If WPAT(I, 1) > 0 Then
                ' OBJ 0 is drawn with the panel, OBJ 1 with a picture box, and OBJ 2 to 4 with the
                ' text boxes. If two slots share the same panel or text box, the later slot
                ' overwrites the earlier one.
                Select Case WPAT(I, 2) 'OBJ
                    Case 0
                        PNL.Left = CInt(WPAT(I, 3) / R)
                        PNL.Top = CInt(WPAT(I, 4) / R)
                        PNL.Width = CInt(WPAT(I, 5) / R)
                        PNL.Height = CInt(WPAT(I, 6) / R)
                        PNL.Visible = True
                    Case 1  'PIC
                        ' Picture slots take PIC1 to PIC6 in the order they appear; a seventh or
                        ' later picture still advances WIDX but has no control to show it.
                        Select Case WIDX
                            Case 0
                                PIC1.Left = CInt(WPAT(I, 3) / R)
                                PIC1.Top = CInt(WPAT(I, 4) / R)
                                PIC1.Width = CInt(WPAT(I, 5) / R)
                                PIC1.Height = CInt(WPAT(I, 6) / R)
                                PIC1.Visible = True
                            Case 1
                                PIC2.Left = CInt(WPAT(I, 3) / R)
                                PIC2.Top = CInt(WPAT(I, 4) / R)
                                PIC2.Width = CInt(WPAT(I, 5) / R)
                                PIC2.Height = CInt(WPAT(I, 6) / R)
                                PIC2.Visible = True
                            Case 2
                                PIC3.Left = CInt(WPAT(I, 3) / R)
                                PIC3.Top = CInt(WPAT(I, 4) / R)
                                PIC3.Width = CInt(WPAT(I, 5) / R)
                                PIC3.Height = CInt(WPAT(I, 6) / R)
                                PIC3.Visible = True
                            Case 3
                                PIC4.Left = CInt(WPAT(I, 3) / R)
                                PIC4.Top = CInt(WPAT(I, 4) / R)
                                PIC4.Width = CInt(WPAT(I, 5) / R)
                                PIC4.Height = CInt(WPAT(I, 6) / R)
                                PIC4.Visible = True
                            Case 4
                                PIC5.Left = CInt(WPAT(I, 3) / R)
                                PIC5.Top = CInt(WPAT(I, 4) / R)
                                PIC5.Width = CInt(WPAT(I, 5) / R)
                                PIC5.Height = CInt(WPAT(I, 6) / R)
                                PIC5.Visible = True
                            Case 5
                                PIC6.Left = CInt(WPAT(I, 3) / R)
                                PIC6.Top = CInt(WPAT(I, 4) / R)
                                PIC6.Width = CInt(WPAT(I, 5) / R)
                                PIC6.Height = CInt(WPAT(I, 6) / R)
                                PIC6.Visible = True
                        End Select
                        WIDX = WIDX + 1
                    Case 2  'TX1
                        TX1.Left = CInt(WPAT(I, 3) / R)
                        TX1.Top = CInt(WPAT(I, 4) / R)
                        TX1.Width = CInt(WPAT(I, 5) / R)
                        TX1.Height = CInt(WPAT(I, 6) / R)
                        TX1.Visible = True
                    Case 3  'TX2
                        TX2.Left = CInt(WPAT(I, 3) / R)
                        TX2.Top = CInt(WPAT(I, 4) / R)
                        TX2.Width = CInt(WPAT(I, 5) / R)
                        TX2.Height = CInt(WPAT(I, 6) / R)
                        TX2.Visible = True
                    Case 4  'TX3
                        TX3.Left = CInt(WPAT(I, 3) / R)
                        TX3.Top = CInt(WPAT(I, 4) / R)
                        TX3.Width = CInt(WPAT(I, 5) / R)
                        TX3.Height = CInt(WPAT(I, 6) / R)
                        TX3.Visible = True
                End Select
            End If
        Next

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancel only clears the open flag; FMODE keeps its previous value.
        Format入替OPENF = 0
        Me.Close()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only the confirm button writes FMODE. Cancel and closing the window leave it unchanged, and
        ' so does row 0 (現行ISB): the layout in use (WDBPDT, its preview) stays.
        If FSEL > 0 Then FMODE = FSEL
        Format入替OPENF = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' All four size events put the size back to FX by FY, so the user can't resize the window.
    ''' Reassigning the same size inside SizeChanged causes no further change, so the handlers don't
    ''' recurse without end.
    ''' </summary>
    Private Sub Format入替_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Width = FX
        Me.Height = FY
    End Sub

    Private Sub Format入替_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        Me.Width = FX
        Me.Height = FY
    End Sub

    Private Sub Format入替_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.Width = FX
        Me.Height = FY
    End Sub

    Private Sub Format入替_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Me.Width = FX
        Me.Height = FY
    End Sub
End Class
