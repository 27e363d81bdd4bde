' Lets the user drag picture boxes PIC2 to PIC6 and text boxes TX1 to TX3 across the form with the
' left button, and drives the right-click menu that creates and removes items. Rows of DGV are
' used throughout: row 0 is BASE, rows 1 to 6 are PIC1 to PIC6, and rows 7 to 9 are TX1 to TX3.
' Each MouseDown fills the shared MSXOLD/MSYOLD, POSX/POSY, MSBTN and ITEMF, each MouseMove drags
' only while MSBTN is 1 and writes the new Left and Top into columns 4 and 5 of that item's row,
' and MouseUp clears MSBTN. ITEMF holds the row of the last pressed item, and the hover handlers
' show the move cursor only over that item. Column 1 of each row is a present (1) or absent (0)
' flag: MENU2_Opening enables menu items from these flags, create handlers fill a row with
' starting values, and delete handlers zero it.
Partial Public Class IPEMAIN
    Inherits System.Windows.Forms.Form

#Region "マウス制御1(座標取得)"
#Region "PIC2（BOX）マウスイベント"
    ''' <summary>
    ''' Starts a possible drag of PIC2 by saving where the cursor and PIC2 are now, for
    ''' PIC2_MouseMove to measure against.
    ''' </summary>
    Private Sub PIC2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC2.MouseDown
        ' Cursor.Position is in screen coordinates, so it does not shift when PIC2 moves under the
        ' cursor; e.X and e.Y are relative to PIC2 and would change as the control moves. The same
        ' -4 and -24 are subtracted in MouseMove, so they cancel out of the delta.
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24
        ' MSBTN is reset first, so a middle or other button leaves it 0; only 1 (left) lets
        ' MouseMove drag, while 2 (right) just records the press.
        MSBTN = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        ' The start position is taken once per press; MouseMove always adds the total offset since
        ' the press to it, so it does not depend on how many move events arrive.
        POSX = PIC2.Left
        POSY = PIC2.Top
        ' ITEMF 2 equals PIC2's DGV row and marks PIC2 as the item its hover handler treats as
        ' selected; a right press sets it too.
        ITEMF = 2

    End Sub

    ''' <summary>
    ''' Moves PIC2 by the cursor's total travel since the press, and does nothing unless a left
    ''' press set MSBTN to 1.
    ''' </summary>
    Private Sub PIC2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC2.MouseMove
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24
            ' Example: a press with the cursor at screen X 300 and the form at X 100 gives MSXOLD
            ' 196; a move to X 310 gives MSX 206, so M1 is 10 and a PIC2 that started at Left 50
            ' goes to 60.
            Dim M1 As Integer = MSX - MSXOLD
            Dim M2 As Integer = MSY - MSYOLD

            PIC2.Left = POSX + M1
            ' Each coordinate is copied into DGV row 2 right after it is set (Left to column 4,
            ' Top to column 5), so the grid follows PIC2 during the drag.
            DGV.Item(4, 2).Value = PIC2.Left
            PIC2.Top = POSY + M2
            DGV.Item(5, 2).Value = PIC2.Top
        End If
    End Sub

    ''' <summary>
    ''' Clearing MSBTN stops further MouseMove events from dragging; ITEMF stays 2, so PIC2 remains
    ''' the item its hover handler selects.
    ''' </summary>
    Private Sub PIC2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC2.MouseUp

        MSBTN = 0
        ITEMF = 2
    End Sub

#End Region

#Region "PIC3マウスイベント"
    ''' <summary>
    ''' Same press handling as PIC2_MouseDown, saving PIC3's position and setting ITEMF to 3, which
    ''' is PIC3's DGV row.
    ''' </summary>
    Private Sub PIC3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC3.MouseDown
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24
        MSBTN = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        POSX = PIC3.Left
        POSY = PIC3.Top
        ITEMF = 3
    End Sub

    ''' <summary>
    ''' Drags PIC3 as PIC2_MouseMove does, writing its Left and Top into columns 4 and 5 of DGV row
    ''' 3.
    ''' </summary>
    Private Sub PIC3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC3.MouseMove
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24
            Dim M1 As Integer = MSX - MSXOLD
            Dim M2 As Integer = MSY - MSYOLD

            PIC3.Left = POSX + M1
            DGV.Item(4, 3).Value = PIC3.Left
            PIC3.Top = POSY + M2
            DGV.Item(5, 3).Value = PIC3.Top
        End If
    End Sub

    ''' <summary>
    ''' Ends the PIC3 drag; ITEMF 3 keeps PIC3 as the hover-selected item.
    ''' </summary>
    Private Sub PIC3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC3.MouseUp
        MSBTN = 0
        ITEMF = 3
    End Sub

#End Region

#Region "PIC4マウスイベント"
    ''' <summary>
    ''' Press handling for PIC4; ITEMF 4 matches its DGV row.
    ''' </summary>
    Private Sub PIC4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC4.MouseDown
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24
        MSBTN = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        POSX = PIC4.Left
        POSY = PIC4.Top
        ITEMF = 4
    End Sub

    ''' <summary>
    ''' Left-button drag of PIC4, mirrored into DGV row 4.
    ''' </summary>
    Private Sub PIC4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC4.MouseMove
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24
            Dim M1 As Integer = MSX - MSXOLD
            Dim M2 As Integer = MSY - MSYOLD

            PIC4.Left = POSX + M1
            DGV.Item(4, 4).Value = PIC4.Left
            PIC4.Top = POSY + M2
            DGV.Item(5, 4).Value = PIC4.Top
        End If
    End Sub

    ''' <summary>
    ''' Ends the PIC4 drag and leaves it selected.
    ''' </summary>
    Private Sub PIC4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC4.MouseUp
        MSBTN = 0
        ITEMF = 4
    End Sub

#End Region

#Region "PIC5マウスイベント"
    ''' <summary>
    ''' Press handling for PIC5; ITEMF 5 matches its DGV row.
    ''' </summary>
    Private Sub PIC5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC5.MouseDown
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24
        MSBTN = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        POSX = PIC5.Left
        POSY = PIC5.Top
        ITEMF = 5
    End Sub

    ''' <summary>
    ''' Left-button drag of PIC5, mirrored into DGV row 5.
    ''' </summary>
    Private Sub PIC5_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC5.MouseMove
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24
            Dim M1 As Integer = MSX - MSXOLD
            Dim M2 As Integer = MSY - MSYOLD

            PIC5.Left = POSX + M1
            DGV.Item(4, 5).Value = PIC5.Left
            PIC5.Top = POSY + M2
            DGV.Item(5, 5).Value = PIC5.Top
        End If
    End Sub

    ''' <summary>
    ''' Ends the PIC5 drag and leaves it selected.
    ''' </summary>
    Private Sub PIC5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC5.MouseUp
        MSBTN = 0
        ITEMF = 5
    End Sub

#End Region

#Region "PIC6マウスイベント"
    ''' <summary>
    ''' Press handling for PIC6; ITEMF 6 matches its DGV row.
    ''' </summary>
    Private Sub PIC6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC6.MouseDown
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24
        MSBTN = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        POSX = PIC6.Left
        POSY = PIC6.Top
        ITEMF = 6
    End Sub

    ''' <summary>
    ''' Left-button drag of PIC6, mirrored into DGV row 6.
    ''' </summary>
    Private Sub PIC6_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC6.MouseMove
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24
            Dim M1 As Integer = MSX - MSXOLD
            Dim M2 As Integer = MSY - MSYOLD

            PIC6.Left = POSX + M1
            DGV.Item(4, 6).Value = PIC6.Left
            PIC6.Top = POSY + M2
            DGV.Item(5, 6).Value = PIC6.Top
        End If

    End Sub

    ''' <summary>
    ''' Ends the PIC6 drag and leaves it selected.
    ''' </summary>
    Private Sub PIC6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PIC6.MouseUp
        MSBTN = 0
        ITEMF = 6
    End Sub

#End Region

#Region "TX1マウスイベント"
    ''' <summary>
    ''' Text box TX1 uses the same press logic as the picture boxes; its ITEMF and DGV row are 7,
    ''' the first row after the six picture rows.
    ''' </summary>
    Private Sub TX1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX1.MouseDown
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24
        MSBTN = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        POSX = TX1.Left
        POSY = TX1.Top
        ITEMF = 7
    End Sub

    ''' <summary>
    ''' Left-button drag of TX1, mirrored into DGV row 7.
    ''' </summary>
    Private Sub TX1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX1.MouseMove
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24
            Dim M1 As Integer = MSX - MSXOLD
            Dim M2 As Integer = MSY - MSYOLD

            TX1.Left = POSX + M1
            DGV.Item(4, 7).Value = TX1.Left
            TX1.Top = POSY + M2
            DGV.Item(5, 7).Value = TX1.Top
        End If
    End Sub

    ''' <summary>
    ''' Ends the TX1 drag and leaves it selected.
    ''' </summary>
    Private Sub TX1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX1.MouseUp
        MSBTN = 0
        ITEMF = 7
    End Sub

#End Region


#Region "TX2マウスイベント"
    ''' <summary>
    ''' Press handling for TX2; ITEMF 8 matches its DGV row.
    ''' </summary>
    Private Sub TX2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX2.MouseDown
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24
        MSBTN = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        POSX = TX2.Left
        POSY = TX2.Top
        ITEMF = 8
    End Sub

    ''' <summary>
    ''' Left-button drag of TX2, mirrored into DGV row 8.
    ''' </summary>
    Private Sub TX2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX2.MouseMove
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24
            Dim M1 As Integer = MSX - MSXOLD
            Dim M2 As Integer = MSY - MSYOLD

            TX2.Left = POSX + M1
            DGV.Item(4, 8).Value = TX2.Left
            TX2.Top = POSY + M2
            DGV.Item(5, 8).Value = TX2.Top
        End If
    End Sub

    ''' <summary>
    ''' Ends the TX2 drag and leaves it selected.
    ''' </summary>
    Private Sub TX2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX2.MouseUp
        MSBTN = 0
        ITEMF = 8
    End Sub

#End Region


#Region "TX3マウスイベント"
    ''' <summary>
    ''' Press handling for TX3; ITEMF 9 matches its DGV row, the last of the ten rows.
    ''' </summary>
    Private Sub TX3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX3.MouseDown
        MSXOLD = Cursor.Position.X - Me.Location.X - 4
        MSYOLD = Cursor.Position.Y - Me.Location.Y - 24
        MSBTN = 0
        If e.Button = MouseButtons.Left Then
            MSBTN = 1
        End If
        If e.Button = MouseButtons.Right Then
            MSBTN = 2
        End If
        POSX = TX3.Left
        POSY = TX3.Top
        ITEMF = 9
    End Sub

    ''' <summary>
    ''' Left-button drag of TX3, mirrored into DGV row 9.
    ''' </summary>
    Private Sub TX3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX3.MouseMove
        If MSBTN = 1 Then
            MSX = Cursor.Position.X - Me.Location.X - 4
            MSY = Cursor.Position.Y - Me.Location.Y - 24
            Dim M1 As Integer = MSX - MSXOLD
            Dim M2 As Integer = MSY - MSYOLD

            TX3.Left = POSX + M1
            DGV.Item(4, 9).Value = TX3.Left
            TX3.Top = POSY + M2
            DGV.Item(5, 9).Value = TX3.Top
        End If
    End Sub

    ''' <summary>
    ''' Ends the TX3 drag and leaves it selected.
    ''' </summary>
    Private Sub TX3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TX3.MouseUp
        MSBTN = 0
        ITEMF = 9
    End Sub

#End Region

#End Region

#Region "マウス制御2（マウスアイコン）"

    ''' <summary>
    ''' Both branches set the default cursor, so hovering BASE always resets the cursor whatever
    ''' ITEMF holds.
    ''' </summary>
    Private Sub BASE_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles BASE.MouseHover
        If ITEMF = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' PIC1 shows the four-way move cursor and takes focus only when ITEMF is 1; otherwise the form
    ''' cursor goes back to default.
    ''' </summary>
    Private Sub PIC1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC1.MouseHover
        If ITEMF = 1 Then
            Me.Cursor = Cursors.SizeAll
            PIC1.Select()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' The move cursor appears over PIC2 only if PIC2 was the last item pressed (ITEMF 2). Because
    ''' every hover handler writes Me.Cursor, the cursor reflects the most recently hovered item.
    ''' </summary>
    Private Sub PIC2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC2.MouseHover
        If ITEMF = 2 Then
            Me.Cursor = Cursors.SizeAll
            PIC2.Select()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Same rule for PIC3 with ITEMF 3.
    ''' </summary>
    Private Sub PIC3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC3.MouseHover
        If ITEMF = 3 Then
            Me.Cursor = Cursors.SizeAll
            PIC3.Select()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Same rule for PIC4 with ITEMF 4.
    ''' </summary>
    Private Sub PIC4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC4.MouseHover
        If ITEMF = 4 Then
            Me.Cursor = Cursors.SizeAll
            PIC4.Select()
        Else
            Me.Cursor = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Same rule for PIC5 with ITEMF 5.
    ''' </summary>
    Private Sub PIC5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC5.MouseHover
        If ITEMF = 5 Then
            Me.Cursor = Cursors.SizeAll
            PIC5.Select()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Same rule for PIC6 with ITEMF 6.
    ''' </summary>
    Private Sub PIC6_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC6.MouseHover
        If ITEMF = 6 Then
            Me.Cursor = Cursors.SizeAll
            PIC6.Select()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Same rule for TX1 with ITEMF 7; Select moves the keyboard focus into the text box.
    ''' </summary>
    Private Sub TX1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TX1.MouseHover
        If ITEMF = 7 Then
            Me.Cursor = Cursors.SizeAll
            TX1.Select()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Same rule for TX2 with ITEMF 8.
    ''' </summary>
    Private Sub TX2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TX2.MouseHover
        If ITEMF = 8 Then
            Me.Cursor = Cursors.SizeAll
            TX2.Select()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Same rule for TX3 with ITEMF 9.
    ''' </summary>
    Private Sub TX3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TX3.MouseHover
        If ITEMF = 9 Then
            Me.Cursor = Cursors.SizeAll
            TX3.Select()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub
#End Region

#Region "右クリックメニュー"
    ''' <summary>
    ''' Runs each time MENU2 is about to open, so every Enabled setting below is recomputed from the
    ''' column 1 flags as the grid stands at that moment.
    ''' </summary>
    Private Sub MENU2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MENU2.Opening
        'Base
        If DGV.Item(1, 0).Value = 1 Then
            ' Both branches apply the same three settings, so BASE create and delete are always
            ' disabled and the BASE item is always enabled.
            BASE新規作成ToolStripMenuItem.Enabled = False
            BASE削除ToolStripMenuItem.Enabled = False
            BASEToolStripMenuItem.Enabled = True
        Else
            BASE新規作成ToolStripMenuItem.Enabled = False
            BASE削除ToolStripMenuItem.Enabled = False
            BASEToolStripMenuItem.Enabled = True
        End If

        'PIC1
        If DGV.Item(1, 1).Value = 1 Then
            ' PIC1 can be created only while its flag is not 1, and deleted or reset to standard
            ' values only while it is 1.
            PIC1新規作成ToolStripMenuItem.Enabled = False
            PIC1削除ToolStripMenuItem.Enabled = True
            PIC1標準値設定ToolStripMenuItem.Enabled = True
        Else
            PIC1新規作成ToolStripMenuItem.Enabled = True
            PIC1削除ToolStripMenuItem.Enabled = False
            PIC1標準値設定ToolStripMenuItem.Enabled = False
        End If

        'PIC2
        If DGV.Item(1, 2).Value = 1 Or DGV.Item(1, 1).Value = 0 Then
            ' Creating PIC2 also requires PIC1 to be present, so picture items can only be added
            ' in order. Example: row 1 flag 1 with row 2 flag 0 enables PIC2 create, while row 1
            ' flag 0 disables it.
            PIC2新規作成ToolStripMenuItem.Enabled = False
        Else
            PIC2新規作成ToolStripMenuItem.Enabled = True
        End If
        If DGV.Item(1, 2).Value = 1 Then
            ' Delete and standard-value settings depend only on PIC2's own flag, not on its
            ' neighbours.
            PIC2削除ToolStripMenuItem.Enabled = True
            PIC2標準値設定ToolStripMenuItem.Enabled = True
        Else
            PIC2削除ToolStripMenuItem.Enabled = False
            PIC2標準値設定ToolStripMenuItem.Enabled = False
        End If

        'PIC3
        If DGV.Item(1, 3).Value = 1 Or DGV.Item(1, 2).Value = 0 Then
            ' PIC3 create needs PIC3 absent and PIC2 (row 2) present.
            PIC3新規作成ToolStripMenuItem.Enabled = False
        Else
            PIC3新規作成ToolStripMenuItem.Enabled = True
        End If
        If DGV.Item(1, 3).Value = 1 Then
            PIC3削除ToolStripMenuItem.Enabled = True
            PIC3標準値設定ToolStripMenuItem.Enabled = True
        Else
            PIC3削除ToolStripMenuItem.Enabled = False
            PIC3標準値設定ToolStripMenuItem.Enabled = False
        End If

        'PIC4
        If DGV.Item(1, 4).Value = 1 Or DGV.Item(1, 3).Value = 0 Then
            ' PIC4 create needs PIC4 absent and PIC3 (row 3) present.
            PIC4新規作成ToolStripMenuItem.Enabled = False
        Else
            PIC4新規作成ToolStripMenuItem.Enabled = True
        End If
        If DGV.Item(1, 4).Value = 1 Then
            PIC4削除ToolStripMenuItem.Enabled = True
            PIC4標準値設定ToolStripMenuItem.Enabled = True
        Else
            PIC4削除ToolStripMenuItem.Enabled = False
            PIC4標準値設定ToolStripMenuItem.Enabled = False
        End If

        'PIC5
        If DGV.Item(1, 5).Value = 1 Or DGV.Item(1, 4).Value = 0 Then
            ' PIC5 create needs PIC5 absent and PIC4 (row 4) present.
            PIC5新規作成ToolStripMenuItem.Enabled = False
        Else
            PIC5新規作成ToolStripMenuItem.Enabled = True
        End If
        If DGV.Item(1, 5).Value = 1 Then
            PIC5削除ToolStripMenuItem.Enabled = True
            PIC5標準値設定ToolStripMenuItem.Enabled = True
        Else
            PIC5削除ToolStripMenuItem.Enabled = False
            PIC5標準値設定ToolStripMenuItem.Enabled = False
        End If

        'PIC6
        If DGV.Item(1, 6).Value = 1 Or DGV.Item(1, 5).Value = 0 Then
            ' PIC6 create needs PIC6 absent and PIC5 (row 5) present.
            PIC6新規作成ToolStripMenuItem.Enabled = False
        Else
            PIC6新規作成ToolStripMenuItem.Enabled = True
        End If
        If DGV.Item(1, 6).Value = 1 Then
            PIC6削除ToolStripMenuItem.Enabled = True
            PIC6標準値設定ToolStripMenuItem.Enabled = True
        Else
            PIC6削除ToolStripMenuItem.Enabled = False
            PIC6標準値設定ToolStripMenuItem.Enabled = False
        End If

        'TX1
        If DGV.Item(1, 7).Value = 1 Or DGV.Item(1, 1).Value = 0 Then
            ' The text boxes check PIC1's row 1 rather than each other, so once PIC1 exists TX1,
            ' TX2 and TX3 can be created in any order.
            TX1新規作成ToolStripMenuItem.Enabled = False
        Else
            TX1新規作成ToolStripMenuItem.Enabled = True
        End If
        If DGV.Item(1, 7).Value = 1 Then
            TX1削除ToolStripMenuItem.Enabled = True
            TX1標準値設定ToolStripMenuItem.Enabled = True
        Else
            TX1削除ToolStripMenuItem.Enabled = False
            TX1標準値設定ToolStripMenuItem.Enabled = False
        End If

        'TX2
        If DGV.Item(1, 8).Value = 1 Or DGV.Item(1, 1).Value = 0 Then
            ' TX2 create needs TX2 absent and PIC1 present.
            TX2新規作成ToolStripMenuItem.Enabled = False
        Else
            TX2新規作成ToolStripMenuItem.Enabled = True
        End If
        If DGV.Item(1, 8).Value = 1 Then
            TX2削除ToolStripMenuItem.Enabled = True
            TX2標準値設定ToolStripMenuItem.Enabled = True
        Else
            TX2削除ToolStripMenuItem.Enabled = False
            TX2標準値設定ToolStripMenuItem.Enabled = False
        End If

        'TX3
        If DGV.Item(1, 9).Value = 1 Or DGV.Item(1, 1).Value = 0 Then
            ' TX3 create needs TX3 absent and PIC1 present.
            TX3新規作成ToolStripMenuItem.Enabled = False
        Else
            TX3新規作成ToolStripMenuItem.Enabled = True
        End If
        If DGV.Item(1, 9).Value = 1 Then
            TX3削除ToolStripMenuItem.Enabled = True
            TX3標準値設定ToolStripMenuItem.Enabled = True
        Else
            TX3削除ToolStripMenuItem.Enabled = False
            TX3標準値設定ToolStripMenuItem.Enabled = False
        End If

    End Sub

    Private Sub BASE新規作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BASE新規作成ToolStripMenuItem.Click

    End Sub
    ''' <summary>
    ''' Marks row 1 as present and gives PIC1 its starting values before selecting it and redrawing.
    ''' </summary>
    Private Sub PIC1新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC1新規作成ToolStripMenuItem.Click
        DGV.Item(1, 1).Value = 1
        ' Columns 4 and 5 are the Left and Top columns the drag handlers write, so PIC1 starts at
        ' (5, 5); columns 6 and 7 both get 64.
        DGV.Item(4, 1).Value = 5
        DGV.Item(5, 1).Value = 5
        DGV.Item(6, 1).Value = 64
        DGV.Item(7, 1).Value = 64
        ' The row is filled first, so SELECT_PIC1 and the later 画面表示 call run with the new values
        ' already in the grid.
        SELECT_PIC1()
        ' Setting CurrentCell raises the grid's cell-change events synchronously. IDGVF is 1 only
        ' during that assignment, so anything checking it can tell the change came from here, and
        ' it is back to 0 before 画面表示.
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 1)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' Fills row 2 with the same starting values as PIC1, selects PIC2 and moves the grid's current
    ''' cell to row 2.
    ''' </summary>
    Private Sub PIC2新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC2新規作成ToolStripMenuItem.Click
        DGV.Item(1, 2).Value = 1
        DGV.Item(4, 2).Value = 5
        DGV.Item(5, 2).Value = 5
        DGV.Item(6, 2).Value = 64
        DGV.Item(7, 2).Value = 64
        SELECT_PIC2()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 2)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' Same creation steps for PIC3 in row 3.
    ''' </summary>
    Private Sub PIC3新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC3新規作成ToolStripMenuItem.Click
        DGV.Item(1, 3).Value = 1
        DGV.Item(4, 3).Value = 5
        DGV.Item(5, 3).Value = 5
        DGV.Item(6, 3).Value = 64
        DGV.Item(7, 3).Value = 64
        SELECT_PIC3()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 3)
        IDGVF = 0
        画面表示()
    End Sub


    ''' <summary>
    ''' Same creation steps for PIC4 in row 4.
    ''' </summary>
    Private Sub PIC4新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC4新規作成ToolStripMenuItem.Click
        DGV.Item(1, 4).Value = 1
        DGV.Item(4, 4).Value = 5
        DGV.Item(5, 4).Value = 5
        DGV.Item(6, 4).Value = 64
        DGV.Item(7, 4).Value = 64
        SELECT_PIC4()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 4)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' Same creation steps for PIC5 in row 5.
    ''' </summary>
    Private Sub PIC5新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC5新規作成ToolStripMenuItem.Click
        DGV.Item(1, 5).Value = 1
        DGV.Item(4, 5).Value = 5
        DGV.Item(5, 5).Value = 5
        DGV.Item(6, 5).Value = 64
        DGV.Item(7, 5).Value = 64
        SELECT_PIC5()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 5)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' Same creation steps for PIC6 in row 6.
    ''' </summary>
    Private Sub PIC6新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC6新規作成ToolStripMenuItem.Click
        DGV.Item(1, 6).Value = 1
        DGV.Item(4, 6).Value = 5
        DGV.Item(5, 6).Value = 5
        DGV.Item(6, 6).Value = 64
        DGV.Item(7, 6).Value = 64
        SELECT_PIC6()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 6)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' TX1 gets row 7 at Left 6, Top 280, with 54 and 20 in columns 6 and 7.
    ''' </summary>
    Private Sub TX1新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TX1新規作成ToolStripMenuItem.Click
        DGV.Item(1, 7).Value = 1
        DGV.Item(4, 7).Value = 6
        DGV.Item(5, 7).Value = 280
        DGV.Item(6, 7).Value = 54
        DGV.Item(7, 7).Value = 20
        SELECT_TX1()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 7)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' TX2 gets row 8 at Left 70, Top 280; all three text boxes share Top 280 and start at Left 6,
    ''' 70 and 160.
    ''' </summary>
    Private Sub TX2新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TX2新規作成ToolStripMenuItem.Click
        DGV.Item(1, 8).Value = 1
        DGV.Item(4, 8).Value = 70
        DGV.Item(5, 8).Value = 280
        DGV.Item(6, 8).Value = 88
        DGV.Item(7, 8).Value = 20
        SELECT_TX2()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 8)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' TX3 gets row 9 at Left 160, Top 280, with 88 and 20 in columns 6 and 7 like TX2.
    ''' </summary>
    Private Sub TX3新規作成ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TX3新規作成ToolStripMenuItem.Click
        DGV.Item(1, 9).Value = 1
        DGV.Item(4, 9).Value = 160
        DGV.Item(5, 9).Value = 280
        DGV.Item(6, 9).Value = 88
        DGV.Item(7, 9).Value = 20
        SELECT_TX3()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 9)
        IDGVF = 0
        画面表示()
    End Sub

    Private Sub BASE削除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BASE削除ToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Clears row 1 so PIC1 counts as absent: flag 0 and columns 4 to 7 zeroed. Once its flag is 0,
    ''' the next MENU2 opening disables creating PIC2 and the text boxes.
    ''' </summary>
    Private Sub PIC1削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC1削除ToolStripMenuItem.Click
        DGV.Item(1, 1).Value = 0
        DGV.Item(4, 1).Value = 0
        DGV.Item(5, 1).Value = 0
        DGV.Item(6, 1).Value = 0
        DGV.Item(7, 1).Value = 0
        ' PIC前詰 is called only after the row is cleared and is given the deleted row number, 1.
        PIC前詰(1)
        ' Selection returns to BASE and the grid's current cell to row 0, with IDGVF set to 1 only
        ' for that change, as in the create handlers.
        SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' Same deletion steps for PIC2: row 2 cleared, PIC前詰(2) called, then selection returns to BASE
    ''' at row 0.
    ''' </summary>
    Private Sub PIC2削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC2削除ToolStripMenuItem.Click
        DGV.Item(1, 2).Value = 0
        DGV.Item(4, 2).Value = 0
        DGV.Item(5, 2).Value = 0
        DGV.Item(6, 2).Value = 0
        DGV.Item(7, 2).Value = 0
        PIC前詰(2)
        SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' Same deletion steps for PIC3: row 3 cleared, PIC前詰(3) called, then selection returns to BASE
    ''' at row 0.
    ''' </summary>
    Private Sub PIC3削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC3削除ToolStripMenuItem.Click
        DGV.Item(1, 3).Value = 0
        DGV.Item(4, 3).Value = 0
        DGV.Item(5, 3).Value = 0
        DGV.Item(6, 3).Value = 0
        DGV.Item(7, 3).Value = 0
        PIC前詰(3)
        SELECT_BASE()
        IDGVF = 1
        DGV.CurrentCell = DGV.Item(0, 0)
        IDGVF = 0
        画面表示()
    End Sub


#End Region

End Class
