' Window 1 of the image browser: a drive, folder and file list set whose selected folder is
' recorded in shared arrays indexed by 窓NO, and whose files are counted by type. Load sets 窓NO to
' 1 and calls 窓RESTART, which fills the lists from SYSDIR and sets WSYSF to 1 only at its end.
' Every list and tab handler checks WSYSF = 1, so setting paths from code while WSYSF is 0 does
' not start their folder processing. When 連動F is 1, drive and folder changes are copied to 窓2. On
' close, the main role passes to 窓2 if it is open, otherwise back to MAIN.
Imports VB = Microsoft.VisualBasic
Imports System.IO


Partial Public Class 窓1
    Inherits System.Windows.Forms.Form


    Private Sub 窓1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' DBGF = 0 keeps the debug message boxes in 窓RESIZE実行 switched off.
        DBGF = 0
        窓LOADF(1) = 0
        窓NO = 1
        窓RESTART()

    End Sub


    ''' <summary>
    ''' WSYSF = 0 and 連動無効F = 1 are held while the list paths are set here, so the change handlers
    ''' skip their work and nothing is mirrored to 窓2; both are released at the end.
    ''' </summary>
    Public Sub 窓RESTART()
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

        ' The drive is the first two characters of the path, e.g. "C:\Images" gives "C:".
        DriveListBox1.Drive = Microsoft.VisualBasic.Left(PDIR(窓NO), 2)
        DirListBox1.Path = PDIR(窓NO)
        FileListBox1.Path = PDIR(窓NO)
        FileListBox2.Path = PDIR(窓NO)

        ' Called again because the first call ran before FileListBox1 pointed at the new folder.
        LISTBOXSET_SINGLE()

        Dim WI As Integer
        Dim WPPOS As Integer = 0
        ' WPPOS ends at the last "\" or "/"; for "C:\A\Photos" (length 11) it is 5, so Right keeps
        ' 6 characters, "Photos". A path ending in "\", such as "C:\", gives an empty DIRN.
        For WI = 1 To Len(DirListBox1.Path)
            If VB.Mid$(DirListBox1.Path, WI, 1) = "\" Or VB.Mid$(DirListBox1.Path, WI, 1) = "/" Then
                WPPOS = WI
            End If
        Next
        DIRN(窓NO) = Microsoft.VisualBasic.Right(DirListBox1.Path, Len(DirListBox1.Path) - WPPOS)


        ' The first window opened becomes the main one: its number goes to ISMAINF, MAIN is hidden
        ' and WOPENF(0) is cleared.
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
    ''' MDIRF 0 hides the multi-folder lists and panels; 1 shows ListBox1, 2 and 5 with Panel1 and
    ''' tints the folder box pink; any other value leaves visibility unchanged.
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
    ''' Buttons of open windows are green, others steel blue; SBTN5 follows WOPENF(6).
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

    ''' <summary>
    ''' Pending ISB changes are saved before the window gives up its slot; then either 窓2 becomes
    ''' main and redraws its buttons, or MAIN is shown (PRGMODE &gt; 1) or everything is closed
    ''' (PRGMODE &lt; 2).
    ''' </summary>
    Private Sub 窓1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ISBF = 1 And DATA変更F = 1 Then
            WISB保存()
        End If

        PDIRBK(窓NO) = ""
        WOPENF(窓NO) = 0
        SBTNS.Visible = False

        If WOPENF(2) = 1 Then
            WOPENF(窓NO) = 0
            窓2.SBTNS.Visible = True
            ISMAINF = 2

            窓2.SBTNPNL表示()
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

    Private Sub 窓1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 窓1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If WSYSF = 1 Then
            ' Number of panel columns that fit: width 1000, WPBASEX 40, PNLW 160 gives Int(960 /
            ' 160) = 6; the scrollbar width is subtracted when it shows.
            Dim WX As Integer = Microsoft.VisualBasic.Int((Me.Width - WPBASEX) / PNLW)
            If VSBASE.Visible = True Then
                WX = Microsoft.VisualBasic.Int((Me.Width - WPBASEX - VSB.Width) / PNLW)
            End If

            ' Layout is redone only when the column or row count changes, so drags that keep the
            ' same grid cost nothing.
            If PNLXC <> WX Or PNLYC <> (Microsoft.VisualBasic.Int((Me.Height - WPBASEY) / PNLH)) Then
                窓RESIZE実行()
            End If
        End If

    End Sub

    Private Sub 窓1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Catches maximize and restore, which raise no ResizeEnd; WINSTF holds the previous state,
        ' so only a real state change other than minimizing relays out.
        If WSYSF = 1 And WINSTF <> Me.WindowState And Me.WindowState <> FormWindowState.Minimized Then
            窓RESIZE実行()
        End If

    End Sub

    Public Sub 窓RESIZE実行()
        処理中表示()
        ' RESIZEF stays 1 for the whole relayout.
        RESIZEF = 1

        ' WINSTF codes: 0 normal, 1 minimized, 2 maximized.
        If Me.WindowState = FormWindowState.Normal Then
            WINSTF = 0
        End If
        If Me.WindowState = FormWindowState.Minimized Then
            WINSTF = 1
        End If
        If Me.WindowState = FormWindowState.Maximized Then
            WINSTF = 2
        End If

        ' Nothing is laid out while minimized; the picture grid is rebuilt only on tab 2, and
        ' images are redrawn only when DSPSW is 0.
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

    Public Sub FILELIST表示(ByVal WDIR As String)
        FileListBox1.Path = WDIR

        FileListBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Counts FileListBox2's items by FileCHK code; codes 5 to 9 all count as lists.
    ''' </summary>
    Public Sub DIRCHECK()
        WDIRTYPE = 0        'DIR TYPE 0-NON 1-ISBF 2-IMAGE 3-LISTDIR 
        WDIRICOUNT = 0      'DIR IMAGEのファイル数
        WDIRFCOUNT = 0      'DIR フォルダ数　戦闘階層のみ
        WDIRLCOUNT = 0      '1LISTDIRのリスト数
        WDIRISBF = 0        'DIR　ISBFのファイル数
        WDIRISDF = 0        'DIR　ISBF LISTDIRのサムネイル用ファイル数　現在未使用－20120421

        Dim WPTH As String = FileListBox2.Path
        Dim WI As Integer
        For WI = 0 To FileListBox2.Items.Count - 1

            Select Case FileCHK(FileListBox2.Items(WI))
                Case 10 'NONE
                Case 1 '.jpg
                    WDIRICOUNT = WDIRICOUNT + 1
                Case 2 '.png
                    WDIRICOUNT = WDIRICOUNT + 1
                Case 3 '.isbf
                    WDIRISBF = WDIRISBF + 1
                Case 4 'リスト用Sampleファイル
                    WDIRISDF = WDIRISDF + 1
                Case 5 '100リスト
                    WDIRLCOUNT = WDIRLCOUNT + 1
                Case 6 '200リスト
                    WDIRLCOUNT = WDIRLCOUNT + 1
                Case 7 '300リスト
                    WDIRLCOUNT = WDIRLCOUNT + 1
                Case 8 '400リスト
                    WDIRLCOUNT = WDIRLCOUNT + 1
                Case 9 '500リスト
                    WDIRLCOUNT = WDIRLCOUNT + 1
            End Select
        Next

        ' The LISTDIR test runs after the IMGDIR test, so a path matching both prefixes is type 3;
        ' type 1 is used only when neither matches and an .isbf file exists.
        If Microsoft.VisualBasic.Left(WPTH, Len(IMGDIR)) = IMGDIR Then
            WDIRTYPE = 2
        End If
        If Microsoft.VisualBasic.Left(WPTH, Len(LISTDIR)) = LISTDIR Then
            WDIRTYPE = 3
        End If
        If WDIRTYPE = 0 And WDIRISBF > 0 Then
            WDIRTYPE = 1
        End If

    End Sub
    ''' <summary>
    ''' Copies DIRCHECK's working counts into the DIR values, so it must run after DIRCHECK.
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
            ' A new drive sends the folder list to that drive's root.
            DirListBox1.Path = Microsoft.VisualBasic.Left(DriveListBox1.Drive, 2) & "\"
            If 連動F = 1 And 連動無効F = 0 Then
                窓2.DriveListBox1.Drive = DriveListBox1.Drive
            End If
        End If
    End Sub

    Private Sub DirListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirListBox1.SelectedIndexChanged
        ' Pumps events until Timer2.Enabled becomes False, so pending events run before the folder
        ' is read.
        DLBF = 1
        Timer2.Enabled = True
        Do While Timer2.Enabled = True
            Application.DoEvents()
        Loop

        If WSYSF = 1 Then
            処理中表示()
            ' Uses the highlighted entry, not Path, so the file lists follow the selection; only
            ' DLBFSET's side effect on DLBF is used.
            DLBFSET(DirListBox1.DirList(DirListBox1.DirListIndex))

            FileListBox1.Path = DirListBox1.DirList(DirListBox1.DirListIndex)
            FileListBox2.Path = FileListBox1.Path

            DirModeCHK(1, 0, PDIR(窓NO))

            DIRCHECK()
            STATUS表示()
            LISTBOXSET_SINGLE()

            PAGE_CHK()

            処理中消去()
        End If
    End Sub


    ''' <summary>
    ''' DLBF is 1 unless the other window (3 - 窓NO, i.e. 2) is open in multi-folder mode and its
    ''' ListBox4 already holds WDIR; e.g. ListBox4 holding "C:\A" and WDIR "C:\A" gives 0.
    ''' </summary>
    Public Function DLBFSET(ByVal WDIR As String) As Integer
        DLBFSET = 0
        DLBF = 0

        If WOPENF(3 - 窓NO) > 0 Then 'もう一方の窓が開かれているとき
            If 窓2.MDIRF > 0 Then 'もう一方の窓がマルチディレクトリモードの時
                DLBF = 1
                Dim WI As Integer
                For WI = 0 To 窓2.ListBox4.Items.Count - 1
                    If 窓2.ListBox4.Items(WI) = WDIR Then
                        DLBF = 0
                    End If

                Next
            Else 'もう一方の窓がシングルディレクトリモードの時
                DLBF = 1
            End If
        Else
            DLBF = 1
        End If

        DLBFSET = DLBF
    End Function

    ''' <summary>
    ''' ListBox1 gets the folder name, ListBox2 the full path, ListBox5 two four-digit counts, then
    ''' single-folder mode is forced.
    ''' </summary>
    Public Sub LISTBOXSET_SINGLE()
        ListBox1.Items.Clear()
        ListBox1.Items.Add(LastDIR(FileListBox1.Path))
        ListBox2.Items.Clear()
        ListBox2.Items.Add(FileListBox1.Path)

        ' DIRCHECK reads FileListBox2, so that box must already point at the folder before
        ' WDIRLCOUNT is read.
        DIRCHECK()

        ListBox5.Items.Clear()
        Dim WCNO1 As Integer = DirModeCHK(窓NO, 1, FileListBox1.Path)
        Dim WCNO2 As Integer = WDIRLCOUNT
        ' DirModeCHK result 3 and list count 12 give "0003_0012"; counts above 9999 keep only
        ' their last four digits.
        ListBox5.Items.Add(Microsoft.VisualBasic.Right("0000" & WCNO1, 4) & "_" & Microsoft.VisualBasic.Right("0000" & WCNO2, 4))

        MDIRF = 0
        MDIRDSP設定()
    End Sub

    ''' <summary>
    ''' Runs when the folder itself changes: pending ISB edits are saved first, then PDIR, the
    ''' lists, DIRN and the status are updated.
    ''' </summary>
    Private Sub DirListBox1_Change1(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirListBox1.Change
        If WSYSF = 1 Then
            処理中表示()

            DLBFSET(DirListBox1.Path)
            If ISBF = 1 And DATA変更F = 1 Then
                WISB保存()
            End If

            DirListBox1.Refresh()
            PDIR(窓NO) = DirListBox1.Path


            FileListBox1.Path = PDIR(窓NO)
            FileListBox2.Path = FileListBox1.Path

            FileListBox1.Refresh()

            LISTBOXSET_SINGLE()

            Dim WI As Integer
            Dim WPPOS As Integer = 0
            For WI = 1 To Len(DirListBox1.Path)
                If VB.Mid$(DirListBox1.Path, WI, 1) = "\" Or VB.Mid$(DirListBox1.Path, WI, 1) = "/" Then
                    WPPOS = WI
                End If
            Next

            DIRN(窓NO) = Microsoft.VisualBasic.Right(DirListBox1.Path, Len(DirListBox1.Path) - WPPOS)

            DirModeCHK(1, 0, PDIR(窓NO))


            STATUS表示()

            ' 連動無効F is 1 during 窓RESTART, which stops a restart from pushing its folder to 窓2.
            If 連動F = 1 And 連動無効F = 0 Then
                窓2.DirListBox1.Path = DirListBox1.Path
            End If

            PAGE_CHK()

            処理中消去()
            WSYSF = 1
        End If
    End Sub

    ''' <summary>
    ''' WSYSF is 0 while the paths are set, so the folder Change handler skips its full work; it is
    ''' set back before PAGE_CHK.
    ''' </summary>
    Private Sub TC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TC.SelectedIndexChanged
        If WSYSF = 1 Then
            WSYSF = 0

            DirListBox1.Path = DirListBox1.DirList(DirListBox1.DirListIndex)
            FileListBox1.Path = DirListBox1.Path
            FileListBox2.Path = FileListBox1.Path


            DirModeCHK(1, 0, FileListBox2.Path)

            DIRCHECK()

            WSYSF = 1

            PAGE_CHK()

        End If
    End Sub

End Class
