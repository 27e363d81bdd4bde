''' <summary>
''' Main start-up form and small launcher panel. On load it stays at zero opacity, sets the mode
''' flags, shows the title screen and resets shared module state. It then runs the directory, limit
''' and (in modes 2 and up) database checks. It either initialises and starts Timer1, which opens
''' 窓1, or reports the error and closes. Its buttons open the other windows, dragging Label1 moves
''' it, and ALL_CLOSE uses the WOPENF flags to close every open window before itself.
''' </summary>
Public Class MAIN

    Public POSX As Integer
    Public POSY As Integer
    Public SYSF As Integer

    Private Sub MAIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim WX, WY As Integer

        Me.Opacity = 0

        WX = 0
        WY = 0
        Me.Width = 44

        SYSF = 0
        DBCHKF = 0
        PRGMODE = 0
        ' With PRGMODE just set to 0, WY is 0, so this test and the WX test below both pass (WX
        ' becomes 0+1+0 = 1, which equals WY+1) and Close is not reached.
        If WY <> PRGMODE Then Me.Close()
        WX = WX + 1 + PRGMODE
        If WY + 1 <> WX Then Me.Close()

        ' Modes 0 and 1 show the title screen while this form stays at opacity 0; only other modes
        ' make this form itself visible.
        Select Case PRGMODE
            Case 0, 1
                TITLE.Show()
                If PRGMODE = 1 Then TITLE.PIC2.Visible = False
                Me.Visible = True
            Case Else
                Me.Opacity = 1
                Me.Visible = True
        End Select
        Application.DoEvents()

        P1N = ""
        P2N = ""
        P3N = ""
        P4N = ""
        P5N = ""
        PDIR(1) = ""
        PDIR(2) = ""
        WOPENF(0) = 1

        '画面サイズ
        画面Xsize = Screen.GetBounds(Me).Width
        画面Ysize = Screen.GetBounds(Me).Height

        Call DIR環境SET()
        If PRGMODE > 1 Then Call DB構成CHECK()

        Call LIMIT2計算()
        ' Below mode 2 any database check result is discarded, so only the limit check can stop
        ' start-up.
        If PRGMODE < 2 Then DBCHKF = 0
        Call LIMIT比較()
        If DBCHKF > 0 And DBERRF(1) = 1 Then
            If MsgBox("データベースが異常です。他のデータベースを選択できます。設定変更しますか?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                設定.ShowDialog()
                設定.Dispose()
                Call DB構成CHECK()
            End If
        End If
        ' Start-up continues only when both the database flag and the limit flag are clear;
        ' otherwise one of the two messages is shown, chosen by DBERRF(1), and the form closes.
        If DBCHKF = 0 And LIMITF = 0 Then
            Call 初期設定()
            Timer1.Interval = 100
            ' Modes 0 and 1 wait 200 ms instead of 100 ms before 窓1 opens and the title screen
            ' closes.
            If PRGMODE < 2 Then Timer1.Interval = 200
            Timer1.Enabled = True
            Me.Visible = True
            Me.Refresh()
        Else
            If DBERRF(1) = 0 Then MsgBox("Programが異常です。再インストールして下さい。") Else MsgBox("データベースが異常です。Programを終了します。")
            Me.Close()
        End If
        Application.DoEvents()
    End Sub

    Private Sub MAIN_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

    End Sub

    Private Sub SW_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SW_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        ' Screen coordinates are used rather than e.X and e.Y, because those are relative to the
        ' label and would shift as the form moves.
        MSXOLD = System.Windows.Forms.Cursor.Position.X
        MSYOLD = System.Windows.Forms.Cursor.Position.Y
        MSBTN = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then MSBTN = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then MSBTN = 2
        POSX = Me.Left
        POSY = Me.Top
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        MSX = System.Windows.Forms.Cursor.Position.X
        MSY = System.Windows.Forms.Cursor.Position.Y
        MSBTN = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then MSBTN = 1
        If e.Button = Windows.Forms.MouseButtons.Right Then MSBTN = 2
        If MSBTN = 1 Then
            ' The form moves by the cursor's offset from the press point. Pressing at (500,300)
            ' with the form at (100,50), then moving to (520,310), puts the form at (120,60).
            Me.Left = POSX + (MSX - MSXOLD)
            Me.Top = POSY + (MSY - MSYOLD)
        End If
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        MSBTN = 0
    End Sub

    Public Sub 初期設定()
        Dim WX As Integer

        ISMAINF = 0

        連動F = 0
        ' Only slots 1 to 9 are cleared, so WOPENF(0), set to 1 in MAIN_Load, is kept.
        For WX = 1 To 9
            WOPENF(WX) = 0
        Next WX

        PATDT読込()

        If PRGMODE < 2 Then
            PDIR(1) = SYSDIR
            PDIR(2) = SYSDIR
        Else
            PDIR(1) = DBDIR
            PDIR(2) = DBDIR
        End If
        DIRCOPYF = 0
        DIRCOPYA = ""
        FILECOPYF = 0
        FILECOPYA = ""

        MSBTN = 0
        MSMF = 0
        MDRAG = 0
        DRGNO = 0
        RP1 = 1
        RP2 = 1
        RP3 = 1
        RP4 = 1
        RP5 = 1
        ' With all five RP values set to 1, RP0 starts at 5.
        RP0 = RP1 + RP2 + RP3 + RP4 + RP5

        If PRGMODE < 2 Then
            Button5.Enabled = False
            Button1.Enabled = False
        Else
            Button5.Enabled = True
            Button1.Enabled = True
            ' The open routines run only when the matching RSF entry is 0.
            If RSF(4) = 0 Then DBOPEN_IMAGE()
            If RSF(5) = 0 Then DBOPEN_NEXT()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes the tick run once.
        Timer1.Enabled = False
        '窓1を開く
        窓1.Show()
        If PRGMODE < 2 Then
            TITLE.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        窓1.Show()
        窓1.窓RESTART()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        窓2.Show()
        窓2.窓RESTART()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        情報表示.Show()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        MsgBox("この機能は使用出来ません。")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        設定.ShowDialog()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If WOPENF(6) = 0 Then 仮置きトレイ.Show()
    End Sub

    Public Sub ALL_CLOSE()
        ' Each WOPENF index stands for one window here: 1 for 窓1, 2 for 窓2, 3 for 情報表示, 5 for 設定,
        ' 6 for 仮置きトレイ and 7 for IMAGEEDIT.
        If WOPENF(1) > 0 Then 窓1.Close()
        If WOPENF(2) > 0 Then 窓2.Close()
        If WOPENF(3) > 0 Then 情報表示.Close()
        If WOPENF(5) > 0 Then 設定.Close()
        If WOPENF(6) > 0 Then 仮置きトレイ.Close()
        If WOPENF(7) > 0 Then IMAGEEDIT.Close()
        Me.Close()
    End Sub

    Public Sub EDITBUFF全行削除()
        Dim r As DataGridViewRow

        EDITBUFF.SelectAll()
        ' Iterating over a copied array lets rows be removed without changing the collection being
        ' walked. The uncommitted new row is skipped because a DataGridView cannot remove it.
        For Each r In EDITBUFF.Rows.Cast(Of DataGridViewRow).ToArray()
            If r.IsNewRow = False Then
                EDITBUFF.Rows.Remove(r)
            End If
        Next
    End Sub

End Class
