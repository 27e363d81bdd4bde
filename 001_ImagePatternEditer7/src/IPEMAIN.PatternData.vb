' Keeps up to 200 layout patterns for the form, each made of ten rows: a base frame, six picture
' boxes PIC1–PIC6 and three text boxes TX1–TX3. The rows live in the flat arrays DBPDT/DBDTA,
' addressed as (pattern−1)*10+row+1, and each pattern also has a name in DBPNAME and a use count
' in DBPUSEF. PATLOAD copies one pattern's ten rows into the grid DGV, PATSAVE copies the grid
' back, 画面表示 places the controls from the grid, and PATCHK validates the layout into CHKF, which
' 登録_Click must find at 2 before it registers a pattern. SYSF is set to 1 while code changes the
' grid or combo, so the guarded handlers and 画面表示 return early instead of saving or reloading in
' the middle of that change. The file menu hands FNAME/FDIR/FMODE to the FINOUT dialog and then
' saves or reloads every pattern through the DB* routines.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Partial Public Class IPEMAIN
    Inherits System.Windows.Forms.Form

    Public Sub 画面表示()
        ' Skipped while SYSF is 1, so grid values written during PATLOAD or DATA読込 don't trigger a
        ' half-finished redraw.
        If SYSF = 1 Then Exit Sub
        Dim I As Integer
        For I = 0 To 9
            Select Case I
                Case 0
                    ' The base row cannot be switched off: a 0 in its enabled column is written
                    ' back as 1 and BASE is always shown.
                    If DGV(1, I).Value = 0 Then DGV(1, I).Value = 1
                    BASE.Visible = True
                    BASE.Left = DGV(4, I).Value
                    BASE.Top = DGV(5, I).Value
                    BASE.Width = DGV(6, I).Value
                    BASE.Height = DGV(7, I).Value
                Case 1
                    If DGV(1, I).Value = 1 Then
                        PIC1.Visible = True
                        PIC1.Left = DGV(4, I).Value
                        PIC1.Top = DGV(5, I).Value
                        PIC1.Width = DGV(6, I).Value
                        PIC1.Height = DGV(7, I).Value
                        PIC1.BringToFront()
                        If ITEMF = 1 Then
                            PIC1.BackColor = Color.LightPink
                        Else
                            PIC1.BackColor = Color.White
                        End If
                    Else
                        PIC1.Visible = False
                    End If
                Case 2
                    If DGV(1, I).Value = 1 Then
                        PIC2.Visible = True
                        PIC2.Left = DGV(4, I).Value
                        PIC2.Top = DGV(5, I).Value
                        PIC2.Width = DGV(6, I).Value
                        PIC2.Height = DGV(7, I).Value
                        PIC2.BringToFront()
                        If ITEMF = 2 Then
                            PIC2.BackColor = Color.LightPink
                        Else
                            PIC2.BackColor = Color.White
                        End If
                    Else
                        PIC2.Visible = False
                    End If
                Case 3
                    If DGV(1, I).Value = 1 Then
                        PIC3.Visible = True
                        PIC3.Left = DGV(4, I).Value
                        PIC3.Top = DGV(5, I).Value
                        PIC3.Width = DGV(6, I).Value
                        PIC3.Height = DGV(7, I).Value
                        PIC3.BringToFront()
                        If ITEMF = 3 Then
                            PIC3.BackColor = Color.LightPink
                        Else
                            PIC3.BackColor = Color.White
                        End If
                    Else
                        PIC3.Visible = False
                    End If
                Case 4
                    If DGV(1, I).Value = 1 Then
                        PIC4.Visible = True
                        PIC4.Left = DGV(4, I).Value
                        PIC4.Top = DGV(5, I).Value
                        PIC4.Width = DGV(6, I).Value
                        PIC4.Height = DGV(7, I).Value
                        PIC4.BringToFront()
                        If ITEMF = 4 Then
                            PIC4.BackColor = Color.LightPink
                        Else
                            PIC4.BackColor = Color.White
                        End If
                    Else
                        PIC4.Visible = False
                    End If
                Case 5
                    If DGV(1, I).Value = 1 Then
                        PIC5.Visible = True
                        PIC5.Left = DGV(4, I).Value
                        PIC5.Top = DGV(5, I).Value
                        PIC5.Width = DGV(6, I).Value
                        PIC5.Height = DGV(7, I).Value
                        PIC5.BringToFront()
                        If ITEMF = 5 Then
                            PIC5.BackColor = Color.LightPink
                        Else
                            PIC5.BackColor = Color.White
                        End If
                    Else
                        PIC5.Visible = False
                    End If
                Case 6
                    If DGV(1, I).Value = 1 Then
                        PIC6.Visible = True
                        PIC6.Left = DGV(4, I).Value
                        PIC6.Top = DGV(5, I).Value
                        PIC6.Width = DGV(6, I).Value
                        PIC6.Height = DGV(7, I).Value
                        PIC6.BringToFront()
                        If ITEMF = 6 Then
                            PIC6.BackColor = Color.LightPink
                        Else
                            PIC6.BackColor = Color.White
                        End If
                    Else
                        PIC6.Visible = False
                    End If
                Case 7
                    If DGV(1, I).Value = 1 Then
                        TX1.Visible = True
                        TX1.Left = DGV(4, I).Value
                        TX1.Top = DGV(5, I).Value
                        TX1.Width = DGV(6, I).Value
                        TX1.Height = DGV(7, I).Value
                        TX1.BringToFront()
                        If ITEMF = 7 Then
                            TX1.BackColor = Color.LightPink
                        Else
                            TX1.BackColor = Color.White
                        End If
                    Else
                        TX1.Visible = False
                    End If
                Case 8
                    If DGV(1, I).Value = 1 Then
                        TX2.Visible = True
                        TX2.Left = DGV(4, I).Value
                        TX2.Top = DGV(5, I).Value
                        TX2.Width = DGV(6, I).Value
                        TX2.Height = DGV(7, I).Value
                        TX2.BringToFront()
                        If ITEMF = 8 Then
                            TX2.BackColor = Color.LightPink
                        Else
                            TX2.BackColor = Color.White
                        End If
                    Else
                        TX2.Visible = False
                    End If
                Case 9
                    If DGV(1, I).Value = 1 Then
                        TX3.Visible = True
                        TX3.Left = DGV(4, I).Value
                        TX3.Top = DGV(5, I).Value
                        TX3.Width = DGV(6, I).Value
                        TX3.Height = DGV(7, I).Value
                        TX3.BringToFront()
                        If ITEMF = 9 Then
                            TX3.BackColor = Color.LightPink
                        Else
                            TX3.BackColor = Color.White
                        End If
                    Else
                        TX3.Visible = False
                    End If
            End Select
        Next
        ' The loop brings each enabled control to the front in row order, so later rows end up on
        ' top. Example: with ITEMF=2, PIC3 through TX3 were raised after PIC2, and this second
        ' raise puts the selected PIC2 above them.
        Select Case ITEMF
            Case 0
            Case 1
                PIC1.BringToFront()
            Case 2
                PIC2.BringToFront()
            Case 3
                PIC3.BringToFront()
            Case 4
                PIC4.BringToFront()
            Case 5
                PIC5.BringToFront()
            Case 6
                PIC6.BringToFront()
            Case 7
                TX1.BringToFront()
            Case 8
                TX2.BringToFront()
            Case 9
                TX3.BringToFront()
        End Select
        ' The combo is locked after every redraw and the CBOXP overlay is shown; the user must
        ' click CBOXP (see CBOXP_Click_1) before picking another pattern.
        SYSF = 1
        CBOX.Enabled = False
        CBOXP.Visible = True
        SYSF = 0
    End Sub

    ''' <summary>
    ''' Resets all 200 pattern slots to defaults: no name, use count 0, and ten rows each. Row 0 is
    ''' an enabled 265×265 base at 0,0, and rows 1–9 are disabled with zero geometry. The type code
    ''' in column 2 is 0 for the base, 1 for pictures and 2, 3 or 4 for the three text boxes. The
    ''' combo list is rebuilt afterwards so it matches the cleared names.
    ''' </summary>
    Public Sub DBBUF初期設定()
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        For I = 1 To 200
            DBPNAME(I) = ""
            DBPUSEF(I) = 0
        Next
        For I = 0 To 199
            For J = 0 To 9
                ' Pattern slot I (0-based) row J maps to K = I*10+J+1. Example: I=3 (pattern 4),
                ' J=2 gives K=32, so the arrays run from 1 to 2000.
                K = I * 10 + J + 1
                DBPDT(K, 0) = J
                DBPDT(K, 1) = 0
                DBPDT(K, 3) = 0
                DBPDT(K, 4) = 0
                DBPDT(K, 5) = 0
                DBPDT(K, 6) = 0
                Select Case J
                    Case 0
                        DBDTA(K) = "Base"
                        DBPDT(K, 1) = 1
                        DBPDT(K, 2) = 0
                        DBPDT(K, 5) = 265
                        DBPDT(K, 6) = 265
                    Case 1
                        DBDTA(K) = "PIC1"
                        DBPDT(K, 2) = 1
                    Case 2
                        DBDTA(K) = "PIC2"
                        DBPDT(K, 2) = 1
                    Case 3
                        DBDTA(K) = "PIC3"
                        DBPDT(K, 2) = 1
                    Case 4
                        DBDTA(K) = "PIC4"
                        DBPDT(K, 2) = 1
                    Case 5
                        DBDTA(K) = "PIC5"
                        DBPDT(K, 2) = 1
                    Case 6
                        DBDTA(K) = "PIC6"
                        DBPDT(K, 2) = 1
                    Case 7
                        DBDTA(K) = "TX1(INO)"
                        DBPDT(K, 2) = 2
                    Case 8
                        DBDTA(K) = "TX2(FName)"
                        DBPDT(K, 2) = 3
                    Case 9
                        DBDTA(K) = "TX3(Size)"
                        DBPDT(K, 2) = 4
                End Select
            Next
        Next
        CBOX_SET()
    End Sub

    ''' <summary>
    ''' SYSF is held at 1 throughout, so setting CBOX.SelectedIndex here does not re-enter
    ''' CBOX_SelectedIndexChanged1, which would save and reload again.
    ''' </summary>
    Public Sub PATLOAD()
        SYSF = 1
        Dim I As Integer
        Dim K As Integer
        For I = 0 To 9
            ' Same layout as DBBUF初期設定 with SELNO being 1-based. Example: SELNO=2, I=0 gives K=11.
            K = (SELNO - 1) * 10 + I + 1
            DGV(0, I).Value = DBPDT(K, 0)
            DGV(1, I).Value = DBPDT(K, 1)
            DGV(2, I).Value = DBDTA(K)
            DGV(3, I).Value = DBPDT(K, 2)
            DGV(4, I).Value = DBPDT(K, 3)
            DGV(5, I).Value = DBPDT(K, 4)
            DGV(6, I).Value = DBPDT(K, 5)
            DGV(7, I).Value = DBPDT(K, 6)
        Next
        CBOX.SelectedIndex = SELNO - 1
        TXPNO.Text = CStr(SELNO)
        TXPNAME.Text = DBPNAME(SELNO)
        ' SELNAME keeps the name as loaded so that PATSAVE can tell whether the user renamed the
        ' pattern.
        SELNAME = DBPNAME(SELNO)
        CHKF = 0
        If DBPUSEF(SELNO) = 0 Then CHKF = 0
        ' A pattern already registered (use count above 0) counts as having passed the check, so
        ' it can be saved without running PATCHK again.
        If DBPUSEF(SELNO) > 0 Then CHKF = 2
        ITEMF = 0
        CHKBTN_COLOR()
        SYSF = 0
    End Sub

    ''' <summary>
    ''' Reverse of PATLOAD with no SYSF guard; callers must make sure SELNO still names the pattern
    ''' currently shown in the grid, or that pattern's slot gets overwritten.
    ''' </summary>
    Public Sub PATSAVE()
        Dim I As Integer
        Dim K As Integer
        For I = 0 To 9
            K = (SELNO - 1) * 10 + I + 1
            DBPDT(K, 0) = DGV(0, I).Value
            DBPDT(K, 1) = DGV(1, I).Value
            DBDTA(K) = DGV(2, I).Value
            DBPDT(K, 2) = DGV(3, I).Value
            DBPDT(K, 3) = DGV(4, I).Value
            DBPDT(K, 4) = DGV(5, I).Value
            DBPDT(K, 5) = DGV(6, I).Value
            DBPDT(K, 6) = DGV(7, I).Value
        Next
        DBPNAME(SELNO) = TXPNAME.Text
        ' The 200-entry combo list is rebuilt only when the name differs from the one loaded.
        If SELNAME <> DBPNAME(SELNO) Then CBOX_SET()
    End Sub

    ''' <summary>
    ''' Toggles registration. For an unregistered pattern it needs a non-empty name and CHKF=2 from
    ''' PATCHK; for a registered pattern a press clears its use count, so it becomes unregistered.
    ''' </summary>
    Private Sub 登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登録.Click
        If SYSF <> 0 Then Exit Sub
        If DBPUSEF(SELNO) = 0 Then
            If Len(TXPNAME.Text) > 0 Then
                Select Case CHKF
                    Case 0
                        MsgBox("構成チェックが未実施です。")
                    Case 1
                        MsgBox("構成チェックが異常です。")
                    Case 2
                        Dim w As Integer
                        Dim datacnt As Integer
                        datacnt = 0
                        For w = 0 To 9
                            ' Counts rows whose type column (3) is 1, not rows that are enabled.
                            ' With the rows from DBBUF初期設定 this gives 6.
                            If DGV(3, w).Value = 1 Then datacnt = datacnt + 1
                        Next
                        DBPUSEF(SELNO) = datacnt
                        '構成チェックOK

                End Select
            Else
                MsgBox("名前が無効です。バターン名を入力して下さい。")
            End If
        Else
            DBPUSEF(SELNO) = 0
        End If
        ' If the name or check test failed above, the use count is still 0 and the button falls
        ' back to the unregistered colour. Only a successful registration writes the grid back and
        ' refreshes the combo.
        Select Case DBPUSEF(SELNO)
            Case 0
                登録F = 0
                登録.BackColor = Color.DarkSeaGreen
            Case Is > 0
                登録F = 1
                登録.BackColor = Color.MediumAquamarine
                PATSAVE()
                CBOX_SET()
                CBOX.Text = TXPNAME.Text
        End Select
    End Sub
    ''' <summary>
    ''' CBOXP covers the combo that 画面表示 disabled; a click on it is what re-enables the combo for
    ''' the next selection.
    ''' </summary>
    Private Sub CBOXP_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOXP.Click
        CBOX.Enabled = True
        CBOXP.Visible = False
    End Sub

    Private Sub CBOX_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOX.SelectedIndexChanged
        Dim bufx As Integer
        ' The new index is read before the SYSF test; with SYSF at 0 the grid is first saved into
        ' the old SELNO, and only then is SELNO switched and the new pattern loaded.
        bufx = CBOX.SelectedIndex + 1
        If SYSF <> 0 Then Exit Sub
        PATSAVE()
        SELNO = bufx
        PATLOAD()
        画面表示()
        MsgBox("PNO=" & SELNO & " を読み込みました。")
        ' The register button mirrors the loaded pattern: unused patterns get it disabled until
        ' PATCHK passes, while used ones have it enabled so a press unregisters them.
        If DBPUSEF(SELNO) = 0 Then
            CHKF = 0
            登録F = 0
            登録.BackColor = Color.WhiteSmoke
            登録.Enabled = False
        End If
        If DBPUSEF(SELNO) > 0 Then
            CHKF = 2
            登録F = 1
            登録.BackColor = Color.MediumAquamarine
            登録.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds exactly 200 entries in pattern order, because CBOX_SelectedIndexChanged1 and PATLOAD
    ''' rely on pattern n sitting at index n−1.
    ''' </summary>
    Public Sub CBOX_SET()
        Dim i As Integer
        Dim PN As String
        Dim PS As String
        CBOX.Items.Clear()
        For i = 1 To 200
            PN = DBPNAME(i)
            If PN = "" And DBPUSEF(i) = 0 Then PN = "新規"
            ' The number is right-aligned to three characters: i=7 with no name and no use gives
            ' "[  7]新規", and i=123 named "A" gives "[123]A".
            PS = "[" & Microsoft.VisualBasic.Right("   " & i, 3) & "]" & PN
            CBOX.Items.Add(PS)
        Next
    End Sub
    Private Sub CHKBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKBTN.Click
        PATCHK()
    End Sub
    ''' <summary>
    ''' CHKF 0 means not checked, 1 means failed and 2 means passed; any other value leaves the
    ''' colour unchanged.
    ''' </summary>
    Public Sub CHKBTN_COLOR()
        Select Case CHKF
            Case 0
                CHKBTN.BackColor = Color.WhiteSmoke
            Case 1
                CHKBTN.BackColor = Color.DeepPink
            Case 2
                CHKBTN.BackColor = Color.MediumAquamarine
        End Select
    End Sub

    ''' <summary>
    ''' Collects every error before reporting, rather than stopping at the first. The most it can
    ''' gather is 15 messages (2 base, 1 count, 1 gap, 9 positions, 1 name, 1 reserved), which fits
    ''' in ERRS.
    ''' </summary>
    Public Sub PATCHK()
        CHKF = 0
        Dim ERR As Integer      'エラー有りフラグ
        Dim ERRS(20) As String   'エラーメッセージ
        Dim I As Integer        '作業用
        Dim J As Integer        '作業用
        Dim ERRCNT As Integer   'エラー件数

        Dim BAL As Integer      'BASE左
        Dim BAT As Integer      'BASE上
        Dim BAR As Integer      'BASE右
        Dim BAB As Integer      'BASE下
        Dim PICMAX As Integer   '最大PIC登録数
        Dim PICCNT As Integer   'PIC登録数
        Dim ERRF As Integer     '作業用

        For I = 0 To 19
            ERRS(I) = ""
        Next
        ERRCNT = 0

        ' The base rectangle is shrunk by 4 px on each side, and right/bottom are taken as the
        ' last pixel. Example: left 0, width 265 gives BAL=4 and BAR=0+265−4−1=260.
        BAL = Val(DGV(4, 0).Value) + 4
        BAT = Val(DGV(5, 0).Value) + 4
        BAR = Val(DGV(6, 0).Value) - 4 + val(DGV(4, 0).Value) - 1
        BAB = Val(DGV(7, 0).Value) - 4 + val(DGV(5, 0).Value) - 1

        ' The base is too small when the shrunk span is under 2. Example: width 10 at left 0 gives
        ' BAL=4, BAR=5, a difference of 1, so the width error is raised.
        If BAR - BAL < 2 Then
            ERRS(ERRCNT) = "BASE SIZE WIDTH ERR"
            ERRCNT = ERRCNT + 1
        End If

        If BAB - BAT < 2 Then
            ERRS(ERRCNT) = "BASE SIZE HEIGHT ERR"
            ERRCNT = ERRCNT + 1
        End If

        PICCNT = 0
        PICMAX = 0
        ' PICMAX ends as the highest enabled picture row and PICCNT counts all enabled pictures
        ' among PIC1–PIC6.
        For I = 1 To 6
            If Val(DGV(1, I).Value) > 0 Then
                PICCNT = PICCNT + 1
                PICMAX = I
            End If
        Next

        If PICCNT = 0 Then
            ERRS(ERRCNT) = "PIC COUNT=0 ERR"
            ERRCNT = ERRCNT + 1
        End If

        ERRF = 0
        ' Every picture row up to PICMAX must be enabled. Example: PIC1 and PIC3 on with PIC2 off
        ' gives PICMAX=3, and the off PIC2 raises the gap error.
        For I = 1 To PICMAX
            If Val(DGV(1, I).Value) = 0 Then ERRF = 1
        Next

        If ERRF > 0 Then
            ERRS(ERRCNT) = "PIC 連続 ERR 使用したPICに歯抜けがあります"
            ERRCNT = ERRCNT + 1
        End If

        For I = 1 To 9
            If Val(DGV(1, I).Value) > 0 Then
                ' Each enabled picture or text box must lie strictly inside the shrunk base.
                ' Example with BAL=4 and BAR=260: left 5, width 255 has its last pixel at 259 and
                ' passes, while left 4 fails.
                If BAL >= Val(DGV(4, I).Value) Or BAR <= Val(DGV(4, I).Value) + Val(DGV(6, I).Value) - 1 Or _
                    BAT >= Val(DGV(5, I).Value) Or BAB <= Val(DGV(5, I).Value) + Val(DGV(7, I).Value) - 1 Then
                    If I < 7 Then
                        ERRS(ERRCNT) = "PIC" & I & " POINT BASE OVER ERR"
                    Else
                        ' Rows 7–9 are reported as TX1–TX3.
                        ERRS(ERRCNT) = "TX" & I - 6 & " POINT BASE OVER ERR"
                    End If
                    ERRCNT = ERRCNT + 1
                End If
            End If
        Next

        If Len(TXPNAME.Text) = 0 Then
            ERRS(ERRCNT) = "パターンNAME ERR 名前を入力して下さい"
            ERRCNT = ERRCNT + 1
        End If

        ' When PROTECT is set by DATA読込, patterns 1–3 are reserved and never pass the check.
        If SELNO < 4 And PROTECT > 0 Then
            ERRS(ERRCNT) = "No1-3はSYSTEM予約です。変更できません。"
            ERRCNT = ERRCNT + 1
        End If

        'チェック実施　ERROR出力
        If ERRCNT = 0 Then
            ' Passing only enables the register button; the pattern stays unregistered (登録F=0)
            ' until 登録 is pressed.
            CHKF = 2
            CHKBTN_COLOR()
            MsgBox("構成チェック正常")
            登録.Enabled = True
            登録F = 0
            登録.BackColor = Color.DarkSeaGreen
        Else
            CHKF = 1
            CHKBTN_COLOR()
            Dim OUTMSG As String
            OUTMSG = "構成チェック異常" & vbCr
            For J = 0 To ERRCNT - 1
                OUTMSG = OUTMSG & ERRS(J) & vbCr
            Next
            ' A failed check also clears the use count, so a pattern that was registered becomes
            ' unregistered.
            DBPUSEF(SELNO) = 0
            登録.Enabled = False
            登録F = 0
            登録.BackColor = Color.WhiteSmoke
            MsgBox(OUTMSG)
        End If

    End Sub


    ''' <summary>
    ''' FNAME, FDIR and FMODE are shared with the FINOUT dialog. After it closes, FMODE above 1 is
    ''' taken as proceed, and 3 first copies SPat.ipe from the program folder to the chosen path.
    ''' Any lower value is reported as cancelled.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        FNAME = "ipe"
        FDIR = PRGDIR
        FMODE = 2
        FINOUT.ShowDialog()
        If FMODE > 1 Then
            If FMODE = 3 Then
                FileCopy(PRGDIR & "\SPat.ipe", FDIR & "\" & FNAME)
            End If
            DATA保存()
            MsgBox("DATA保存完了しました。")
        Else
            MsgBox("FILE SAVE キャンセルされました。")
        End If


    End Sub
    ''' <summary>
    ''' The load only runs when FMODE is still 1 after the dialog closes.
    ''' </summary>
    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click
        FNAME = "ipe"
        FDIR = PRGDIR
        FMODE = 1

        FINOUT.ShowDialog()
        If FMODE = 1 Then
            DATA読込()
            MsgBox("DATA読込完了しました。")
        Else
            MsgBox("FILE LOAD キャンセルされました。")
        End If

    End Sub

    ''' <summary>
    ''' Both stored tables are cleared before all rows are added again, so each save replaces the
    ''' stored data in full.
    ''' </summary>
    Public Sub DATA保存()
        DBCLR_PATNAME()
        DBCLR_PATDATA()
        DBADDNEW_PATNAME()
        DBADDNEW_PATDATA()
    End Sub
    Public Sub DATA読込()
        DBREAD_PATNAME()
        DBREAD_PATDATA()
        PROTECT = 0
        ' PROTECT is set only when the first stored row has column 0 below 4 and column 1 above 0;
        ' it then blocks changes to patterns 1–3 in PATCHK.
        If DBPDT(1, 0) < 4 And DBPDT(1, 1) > 0 Then PROTECT = 1
        IDGVF = 0
        ITEMF = 0
        ' SYSF is raised before loading pattern 1; PATLOAD lowers it again at its end.
        SYSF = 1
        SELNO = 1
        PATLOAD()
        If DBPUSEF(SELNO) = 0 Then
            CHKF = 0
            登録F = 0
            登録.BackColor = Color.WhiteSmoke
            登録.Enabled = False
        End If
        If DBPUSEF(SELNO) > 0 Then
            CHKF = 2
            登録F = 1
            登録.BackColor = Color.MediumAquamarine
            登録.Enabled = True
        End If
        ' The combo is rebuilt from the loaded names, and selecting item 0 is done under SYSF=1 so
        ' the change handler does not save the grid over the freshly read data.
        CBOX_SET()
        SYSF = 1
        CBOX.Text = CBOX.Items(0)
        SYSF = 0
        SYSF = 0
        画面表示()
    End Sub

    ''' <summary>
    ''' Both Base-frame menu items run the same 枠Fit routine.
    ''' </summary>
    Private Sub Base枠FitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Base枠FitToolStripMenuItem.Click
        枠Fit()
    End Sub

    Private Sub Base枠FitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Base枠FitToolStripMenuItem1.Click
        枠Fit()
    End Sub


End Class
