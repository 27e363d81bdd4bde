' Form 窓2 runs a drive, directory and file browser pane and keeps shared module-level flags and
' arrays, indexed by 窓NO (set to 2 on load), in step with it. 窓RESTART runs on load, points the
' lists at SYSDIR and marks this pane open in WOPENF before raising WSYSF to 1. Every list event
' handler checks WSYSF, so path changes made during setup do no work. A folder change flows from
' DriveListBox1 to DirListBox1 to both FileListBoxes, then through DIRCHECK, STATUS表示 and
' PAGE_CHK, and is copied to 窓1 when 連動F is set. Closing hands the main role to 窓1 or back to
' MAIN.
Imports System.IO
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    Private Sub 窓2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A DBGF of 0 keeps the debug message boxes in 窓RESIZE実行 silent.
        DBGF = 0
        窓LOADF(2) = 0
        窓NO = 2
        窓RESTART()
    End Sub
    ''' <summary>
    ''' WSYSF stays 0 and 連動無効F stays 1 for the whole setup, so the drive and path assignments below
    ''' neither run the handlers' work nor copy to 窓1; both are restored only at the end.
    ''' </summary>
    Public Sub 窓RESTART()
        ' LISTBOXSET_SINGLE runs here on the lists' old path and again after the paths are set to
        ' PDIR.
        LISTBOXSET_SINGLE()
        連動SWDSP()
        WSYSF = 0
        連動無効F = 1
        PDIRBK(窓NO) = ""
        PDIR(窓NO) = SYSDIR
        STDSP1.Text = ""
        STDSP2.Text = ""
        STDSP3.Text = ""
        STDSP4.Text = ""
        STDSP5.Text = ""
        並FLG = 0
        SPCNO = 2
        WOPENF(窓NO) = 1
        DATA変更F = 0
        DSPSW = 0
        フォルダ警告.Visible = False

        ' Left(…, 2) keeps the drive letter and colon, e.g. "C:\Data" gives "C:"; PDIR must start
        ' with a drive letter.
        DriveListBox1.Drive = Microsoft.VisualBasic.Left(PDIR(窓NO), 2)
        DirListBox1.Path = PDIR(窓NO)
        FileListBox1.Path = PDIR(窓NO)
        FileListBox2.Path = PDIR(窓NO)

        LISTBOXSET_SINGLE()
        Dim PN As Integer
        Dim NN As Integer = 0
        ' NN ends at the last separator's position, e.g. "C:\Img\Cats" gives NN = 7 and DIRN
        ' "Cats"; for a root such as "C:\" NN equals the length, so DIRN is empty.
        For PN = 1 To Len(DirListBox1.Path)
            If Mid(DirListBox1.Path, PN, 1) = "\" Or Mid(DirListBox1.Path, PN, 1) = "/" Then
                NN = PN
            End If
        Next
        DIRN(窓NO) = Microsoft.VisualBasic.Right(DirListBox1.Path, Len(DirListBox1.Path) - NN)
        ' ISMAINF 0 means no pane holds the main role; this pane claims it by number, hides MAIN
        ' and marks slot 0 closed.
        If ISMAINF = 0 Then
            ISMAINF = 窓NO
            MAIN.Visible = False
            WOPENF(0) = 0
        End If
        SBTNS.Visible = True
        SBTNS.Enabled = True
        SBTNPNL表示()
        初期設定()
        窓LOADF(窓NO) = 1
        連動無効F = 0
        WSYSF = 1
    End Sub

    ''' <summary>
    ''' MDIRF 0 hides all six list boxes and both panels on white; 1 shows ListBox1, 2 and 5 with
    ''' Panel1 on pink; any other value leaves visibility unchanged.
    ''' </summary>
    Public Sub MDIRDSP設定()
        Select Case MDIRF
            Case 0
                ListBox1.Visible = False
                ListBox2.Visible = False
                ListBox3.Visible = False
                ListBox4.Visible = False
                ListBox5.Visible = False
                ListBox6.Visible = False
                Panel1.Visible = False
                Panel2.Visible = False
                DirListBox1.BackColor = Color.White
            Case 1
                ListBox1.Visible = True
                ListBox2.Visible = True
                ListBox3.Visible = False
                ListBox4.Visible = False
                ListBox5.Visible = True
                ListBox6.Visible = False
                Panel1.Visible = True
                Panel2.Visible = False
                DirListBox1.BackColor = Color.LightPink
        End Select
    End Sub

    ''' <summary>
    ''' Green marks an open slot; SBTN5 follows slot 6 of WOPENF, not slot 5.
    ''' </summary>
    Public Sub SBTNPNL表示()
        If WOPENF(1) = 1 Then
            SBTN1.BackColor = Color.LightGreen
        Else
            SBTN1.BackColor = Color.LightSteelBlue
        End If
        If WOPENF(2) = 1 Then
            SBTN2.BackColor = Color.LightGreen
        Else
            SBTN2.BackColor = Color.LightSteelBlue
        End If
        If WOPENF(3) = 1 Then
            SBTN3.BackColor = Color.LightGreen
        Else
            SBTN3.BackColor = Color.LightSteelBlue
        End If
        If WOPENF(4) = 1 Then
            SBTN4.BackColor = Color.LightGreen
        Else
            SBTN4.BackColor = Color.LightSteelBlue
        End If
        If WOPENF(6) = 1 Then
            SBTN5.BackColor = Color.LightGreen
        Else
            SBTN5.BackColor = Color.LightSteelBlue
        End If
    End Sub


#Region "ISIMAGE_MODULE"

    ''' <summary>
    ''' Pending data is saved before the slot is released. If 窓1 is open it takes the main role and
    ''' button panel; otherwise slot 0 reopens and MAIN is shown when PRGMODE is above 1, or
    ''' ALL_CLOSE runs when it is below 2.
    ''' </summary>
    Private Sub 窓2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ISBF = 1 And DATA変更F = 1 Then
            WISB保存()
        End If
        PDIRBK(窓NO) = ""
        WOPENF(窓NO) = 0
        SBTNS.Visible = False
        If WOPENF(1) = 1 Then
            WOPENF(窓NO) = 0
            窓1.SBTNS.Visible = True
            ISMAINF = 1
            窓1.SBTNPNL表示()
        Else
            WOPENF(0) = 1
            ISMAINF = 0
            If PRGMODE > 1 Then
                MAIN.Visible = True
            End If
            If PRGMODE < 2 Then
                MAIN.ALL_CLOSE()
            End If
        End If
    End Sub
    Private Sub 窓2_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 窓2_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If WSYSF = 1 Then
            ' Columns = floor((Width − WPBASEX) / PNLW), e.g. 1000, 200 and 160 give 5; a visible
            ' VSBASE first removes VSB's width. Layout reruns only when the column or row count
            ' changes.
            Dim NPX As Integer = CInt(Int((Me.Width - WPBASEX) / PNLW))
            If VSBASE.Visible = True Then
                NPX = CInt(Int((Me.Width - WPBASEX - VSB.Width) / PNLW))
            End If
            Dim NPY As Double = Int((Me.Height - WPBASEY) / PNLH)
            If PNLXC <> NPX Or PNLYC <> NPY Then
                窓RESIZE実行()
            End If
        End If
    End Sub

    Private Sub 窓2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Maximize and restore raise no ResizeEnd, so this catches them; WINSTF 0, 1, 2 matches
        ' FormWindowState Normal, Minimized, Maximized.
        If WSYSF = 1 And WINSTF <> Me.WindowState And Me.WindowState <> FormWindowState.Minimized Then
            窓RESIZE実行()
        End If
    End Sub
    Public Sub 窓RESIZE実行()
        処理中表示()
        ' RESIZEF stays 1 for the whole layout pass.
        RESIZEF = 1
        If Me.WindowState = FormWindowState.Normal Then
            WINSTF = 0
        End If
        If Me.WindowState = FormWindowState.Minimized Then
            WINSTF = 1
        End If
        If Me.WindowState = FormWindowState.Maximized Then
            WINSTF = 2
        End If
        ' Nothing is laid out while minimized; panel layout runs only on tab 2, and the image
        ' redraw only when DSPSW is 0.
        If WINSTF <> 1 Then
            PROCBAR.Width = Me.Width - 16
            If TABP = 2 Then
                If DBGF > 0 Then
                    MsgBox("窓RESIZE実行-PIC画面配置")
                End If
                PIC画面配置()
                If DSPSW = 0 Then
                    If DBGF > 0 Then
                        MsgBox("窓RESIZE実行-画像表示")
                    End If
                    画像表示(0)
                End If
            End If
        End If
        RESIZEF = 0
        処理中消去()
    End Sub
    ''' <summary>
    ''' Refresh makes the list reread the folder's files even when WDIR equals the current path.
    ''' </summary>
    Public Sub FILELIST表示(ByVal WDIR As String)
        FileListBox1.Path = WDIR
        FileListBox1.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' FileCHK codes 1 and 2 add to WDIRICOUNT, 3 to WDIRISBF, 4 to WDIRISDF and 5 to 9 to
    ''' WDIRLCOUNT; 10 and any other code count nowhere.
    ''' </summary>
    Public Sub DIRCHECK()
        WDIRTYPE = 0
        WDIRICOUNT = 0
        WDIRFCOUNT = 0
        WDIRLCOUNT = 0
        WDIRISBF = 0
        WDIRISDF = 0
        Dim WDIRT As String = FileListBox2.Path
        For P1 As Integer = 0 To FileListBox2.Items.Count - 1
            Select Case FileCHK(FileListBox2.Items(P1))
                Case 10
                    Continue For
                Case 1
                    WDIRICOUNT = WDIRICOUNT + 1
                Case 2
                    WDIRICOUNT = WDIRICOUNT + 1
                Case 3
                    WDIRISBF = WDIRISBF + 1
                Case 4
                    WDIRISDF = WDIRISDF + 1
                Case 5
                    WDIRLCOUNT = WDIRLCOUNT + 1
                Case 6
                    WDIRLCOUNT = WDIRLCOUNT + 1
                Case 7
                    WDIRLCOUNT = WDIRLCOUNT + 1
                Case 8
                    WDIRLCOUNT = WDIRLCOUNT + 1
                Case 9
                    WDIRLCOUNT = WDIRLCOUNT + 1
            End Select
        Next
        ' The LISTDIR test runs after the IMGDIR test, so a path matching both prefixes gets 3.
        ' Type 1 needs no prefix match and at least one code-3 file; a folder under IMGDIR with
        ' such files stays 2.
        If Microsoft.VisualBasic.Left(WDIRT, Len(IMGDIR)) = IMGDIR Then
            WDIRTYPE = 2
        End If
        If Microsoft.VisualBasic.Left(WDIRT, Len(LISTDIR)) = LISTDIR Then
            WDIRTYPE = 3
        End If
        If WDIRTYPE = 0 And WDIRISBF > 0 Then
            WDIRTYPE = 1
        End If
    End Sub
    ''' <summary>
    ''' DIRCHECK fills only the W* counters; the DIR* values change only when this runs.
    ''' </summary>
    Public Sub DirFlgSet()
        DIRTYPE = WDIRTYPE
        DIRICOUNT = WDIRICOUNT
        DIRICOUNT = WDIRICOUNT
        DIRLCOUNT = WDIRLCOUNT
        DIRISBF = WDIRISBF
        DIRISDF = WDIRISDF
    End Sub

    Private Sub DriveListBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DriveListBox1.MouseUp
        If WSYSF = 1 Then
            DriveListBox1.Refresh()
        End If
    End Sub

    Private Sub DriveListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DriveListBox1.SelectedValueChanged
        If WSYSF = 1 Then
            ' The drive string starts with letter and colon, so "d:" plus "\" makes the root path
            ' that DirListBox1 opens.
            DirListBox1.Path = Microsoft.VisualBasic.Left(DriveListBox1.Drive, 2) + "\"
            ' Assigning 窓1's drive runs 窓1's own handler, which carries the change on there.
            If 連動F = 1 And 連動無効F = 0 Then
                窓1.DriveListBox1.Drive = DriveListBox1.Drive
            End If
        End If
    End Sub

    Private Sub DirListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirListBox1.SelectedIndexChanged
        ' Events are pumped until Timer2 is disabled, so the work below waits at least one timer
        ' interval.
        DLBF = 1
        Timer2.Enabled = True
        Do While Timer2.Enabled = True
            Application.DoEvents()
        Loop
        If WSYSF = 1 Then
            処理中表示()
            ' The highlighted entry (DirListIndex) is used rather than Path, so files show for the
            ' selected folder before Change sets the path.
            DLBFSET(DirListBox1.DirList(DirListBox1.DirListIndex))
            FileListBox1.Path = DirListBox1.DirList(DirListBox1.DirListIndex)
            FileListBox2.Path = FileListBox1.Path
            DirModeCHK(2, 0, PDIR(窓NO))
            DIRCHECK()
            STATUS表示()
            LISTBOXSET_SINGLE()
            PAGE_CHK()
            処理中消去()
        End If
    End Sub

    ''' <summary>
    ''' 3 − 窓NO is 1, the other pane. DLBF is 0 only when 窓1 is open, its MDIRF is above 0 and its
    ''' ListBox4 holds WDIR; every other case gives 1. The result is stored in DLBF and returned.
    ''' </summary>
    Public Function DLBFSET(ByVal WDIR As String) As Integer
        Dim WRES As Integer = 0
        DLBF = 0
        If WOPENF(3 - 窓NO) > 0 Then
            If 窓1.MDIRF > 0 Then
                DLBF = 1
                For P1 As Integer = 0 To 窓1.ListBox4.Items.Count - 1
                    If 窓1.ListBox4.Items(P1) = WDIR Then
                        DLBF = 0
                    End If
                Next
            Else
                DLBF = 1
            End If
        Else
            DLBF = 1
        End If
        WRES = DLBF
        Return WRES
    End Function

    Public Sub LISTBOXSET_SINGLE()
        ListBox1.Items.Clear()
        ListBox1.Items.Add(LastDIR(FileListBox1.Path))
        ListBox2.Items.Clear()
        ListBox2.Items.Add(FileListBox1.Path)
        DIRCHECK()
        ListBox5.Items.Clear()
        Dim W1 As Integer = DirModeCHK(窓NO, 1, FileListBox1.Path)
        Dim W2 As Integer = WDIRLCOUNT
        ' Both counts are zero-padded to four digits, e.g. 12 and 3 give "0012_0003"; above 9999
        ' the leading digits are dropped.
        ListBox5.Items.Add(Microsoft.VisualBasic.Right("0000" & W1, 4) & "_" & Microsoft.VisualBasic.Right("0000" & W2, 4))

        ' Building a single-folder list always drops back to MDIRF 0 and its layout.
        MDIRF = 0
        MDIRDSP設定()
    End Sub
    Private Sub DirListBox1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirListBox1.Change
        If WSYSF = 1 Then
            処理中表示()
            DLBFSET(DirListBox1.Path)
            ' Changes are saved before the lists move on, while they still describe the old
            ' folder.
            If ISBF = 1 And DATA変更F = 1 Then
                WISB保存()
            End If
            DirListBox1.Refresh()
            PDIR(窓NO) = DirListBox1.Path()
            FileListBox1.Path = PDIR(窓NO)
            FileListBox2.Path = FileListBox1.Path
            FileListBox1.Refresh()
            LISTBOXSET_SINGLE()
            Dim PN As Integer
            Dim NN As Integer = 0
            For PN = 1 To Len(DirListBox1.Path)
                If Mid(DirListBox1.Path, PN, 1) = "\" Or Mid(DirListBox1.Path, PN, 1) = "/" Then
                    NN = PN
                End If
            Next
            DIRN(窓NO) = Microsoft.VisualBasic.Right(DirListBox1.Path, Len(DirListBox1.Path) - NN)
            DirModeCHK(2, 0, PDIR(窓NO))
            STATUS表示()
            ' The mirror to 窓1 is skipped while 連動無効F is 1, as during 窓RESTART.
            If 連動F = 1 And 連動無効F = 0 Then
                窓1.DirListBox1.Path = DirListBox1.Path
            End If
            PAGE_CHK()
            処理中消去()
        End If
    End Sub

    Private Sub TC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TC.SelectedIndexChanged
        If WSYSF = 1 Then
            ' WSYSF drops to 0 so the path assignments skip the Change handler's save and
            ' mirroring; it returns to 1 before PAGE_CHK.
            WSYSF = 0
            DirListBox1.Path = DirListBox1.DirList(DirListBox1.DirListIndex)
            FileListBox1.Path = DirListBox1.Path
            FileListBox2.Path = FileListBox1.Path
            DirModeCHK(2, 0, FileListBox2.Path)
            DIRCHECK()
            WSYSF = 1
            PAGE_CHK()
        End If
    End Sub

End Class
