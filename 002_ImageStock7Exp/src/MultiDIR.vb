''' <summary>
''' Lets the user pick several folders from a drive tree for main window 窓1 or 窓2 (chosen by 窓NO)
''' and hands the picks back to that window. On load the tree is built from the logical drives and
''' walked down to the owning window's current folder. That folder is painted pink and becomes the
''' top folder SPATH. Each pick is also pink and owns one row, at the same index, in ListBox1
''' (name), ListBox2 (full path) and ListBox3 (count pair). Node texts carry a ".[n]" file-count
''' suffix that FullPathEXG strips before any path is used. Button1 copies the rows and totals to
''' the owning window; Button2 just closes.
''' </summary>
Public Class MultiDIR
    ' Define the DIRType enumeration.
    ' List items are laid out as follows:
    '  ItemImage.ClosedFolder = Index of closed folder image 
    '  ItemImage.OpenedFolder = Index of opened folder image 
    '  ItemImage.File = Index of file image 
    Enum ItemImage
        ClosedFolder = 0
        OpenedFolder = 1
        File = 2
    End Enum
    '------------------------------------------------------------------------------'
    Public WSYSF As Integer
    '------------------------------------------------------------------------------'
    Public 窓NO As Integer
    ''' <summary>
    ''' Node reached by TREEDIR指定展開呼出 during load; it is painted pink and becomes the first pick.
    ''' </summary>
    Public SNODE As TreeNode
    ''' <summary>
    ''' File count of the folder last read by AddSubNodes, reset on each call; TREEDIR_DRVSET
    ''' appends it to a drive's text.
    ''' </summary>
    Public FILECNT As Integer
    Public DIRCNT As Integer
    ''' <summary>
    ''' Name and full path of the top folder, taken from the first list rows at the end of load;
    ''' SDIR下位CHK treats either one empty as "no position yet" and returns 0.
    ''' </summary>
    Public SDIR As String
    Public SPATH As String
    ''' <summary>
    ''' Filled only by DirFlgSet, from the W-prefixed results of DIRCHECK.
    ''' </summary>
    Public DIRTYPE As Integer
    Public DIRICOUNT As Integer
    Public DIRFCOUNT As Integer
    Public DIRLCOUNT As Integer
    Public DIRISBF As Integer
    Public DIRISDF As Integer
    '------------------------------------------------------------------------------'
    Public WDIRTYPE As Integer
    ''' <summary>
    ''' NodeADD, NodeDEL and AllNodeSerch keep WDIRICOUNT and WDIRLCOUNT as running totals over all
    ''' picks, and Button1 passes them to the owning window.
    ''' </summary>
    Public WDIRICOUNT As Integer
    Public WDIRFCOUNT As Integer
    Public WDIRLCOUNT As Integer
    Public WDIRISBF As Integer
    Public WDIRISDF As Integer
    '------------------------------------------------------------------------------'
    Private Sub MultiDIR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SplitContainer1.Dock = DockStyle.Fill
        ' Setup runs only for window 1 or 2; any other 窓NO leaves the form with an empty tree.
        If 窓NO = 1 Or 窓NO = 2 Then
            ' While WSYSF is 0, FILELIST表示 does not write 窓TreeDIR; it is set to 1 only after the
            ' start folder has been found and recorded.
            WSYSF = 0
            ListBox1.Items.Clear()
            ListBox2.Items.Clear()
            ListBox3.Items.Clear()
            TREEDIR_INIT()
            'TREEDIR_DRVSET展開
            If 窓NO = 1 Then
                窓TreeDIR(窓NO) = 窓1.FileListBox1.Path
            End If
            If 窓NO = 2 Then
                窓TreeDIR(窓NO) = 窓2.FileListBox1.Path
            End If
            ' Each step of the walk sets SelectedNode, which runs AfterSelect and loads the
            ' children the next step searches.
            TREEDIR指定展開呼出()
            SNODE.BackColor = Color.Pink
            Me.Text = "MultiDIR [ " & SNODE.Text & "]"  '2017/02/27
            '2017/08/10
            AllNodeSerch()
            SDIR = ListBox1.Items(0)
            SPATH = ListBox2.Items(0)
            WSYSF = 1
        End If
    End Sub
    Sub TREEDIR_INIT()
        '------------------
        TreeDIR.Nodes.Clear()
        'TREEDIR展開
        TREEDIR_DRVSET()
    End Sub
    ''' <summary>
    ''' Walks the path in 窓TreeDIR(窓NO) one segment at a time. Each match is made SelectedNode,
    ''' which raises AfterSelect and loads that node's children, so the next segment can be found
    ''' among them. SNODE is the node of the last segment, or of the drive for a bare drive root.
    ''' Names are matched in any case, as the file system does.
    ''' </summary>
    Sub TREEDIR指定展開呼出()
        Dim WSTR, WDIR As String
        Dim I As Integer
        Dim POS1 As Integer = 0
        Dim POS2 As Integer = 1
        Dim CNT As Integer = 0
        Dim WNODE As TreeNode
        '--------------------------------------------------
        ' A platform path "/a/b" is walked as "\a\b": the root node "/" stands for "" (FullPathEXG).
        WDIR = Replace(窓TreeDIR(窓NO), "/", "\")   '指定ディレクトリ
        ' The trailing "\" is dropped, so "D:\Stock\A\" is walked as "D:", "Stock", then the last
        ' segment "A". A bare drive root like "D:\" leaves no "\": "D:" is then matched as a drive.
        If Microsoft.VisualBasic.Right(WDIR, 1) = "\" Then WDIR = Microsoft.VisualBasic.Left(WDIR, Len(WDIR) - 1)
        ' Each "\" closes one segment: the first is matched against the drive nodes, later ones
        ' among the children of the node selected by the step before.
        For I = 1 To Len(WDIR)
            If Mid(WDIR, I, 1) = "\" Then
                POS1 = I
                WSTR = Mid(WDIR, POS2, POS1 - POS2)
                WNODE = TreeDIR.SelectedNode()
                If CNT = 0 Then
                    Dim WPATH As String
                    Dim WSTRU As String
                    ' A drive node's text is compared both as given and uppercased, so a path
                    ' starting "d:" still finds node "D:".
                    WSTRU = WSTR.ToUpper
                    For Each WNODE In TreeDIR.Nodes
                        WPATH = FullPathEXG(WNODE.Text)
                        If WPATH = WSTR Or WPATH = WSTRU Then
                            TreeDIR.SelectedNode = WNODE
                            TreeDIR.Focus()
                            CNT = CNT + 1
                            Exit For
                        End If
                    Next
                Else
                    For Each WNODE In TreeDIR.SelectedNode.Nodes
                        Dim WPATH As String
                        WPATH = FullPathEXG(WNODE.Text)
                        If WPATH.ToUpper = WSTR.ToUpper Then
                            TreeDIR.SelectedNode = WNODE
                            TreeDIR.Focus()
                            CNT = CNT + 1
                            Exit For
                        End If
                    Next
                    TreeDIR.SelectedNode = WNODE
                End If
                ' POS2 moves to the first character after this "\", where the next segment begins.
                POS2 = POS1 + 1
            End If
        Next
        ' CNT > 0 means at least the drive segment was matched, so the part after the last "\" is
        ' looked up among the selected node's children.
        If CNT > 0 Then
            ' For "D:\Stock\A" (length 10, last "\" at 9) POS2 is 10 and Right(WDIR, 1) gives "A".
            WSTR = Microsoft.VisualBasic.Right(WDIR, Len(WDIR) - POS2 + 1)
            For Each WNODE In TreeDIR.SelectedNode.Nodes
                Dim WPATH As String
                WPATH = FullPathEXG(WNODE.Text)
                If WPATH.ToUpper = WSTR.ToUpper Then
                    TreeDIR.SelectedNode = WNODE
                    TreeDIR.Focus()
                    SNODE = WNODE
                    Exit For
                End If
            Next
            TreeDIR.SelectedNode = SNODE
            TreeDIR.Focus()
        Else
            ' No segment was matched, so the whole path, such as "D:", is compared with each drive
            ' node; if none matches, SNODE keeps its earlier value.
            For Each WNODE In TreeDIR.Nodes
                If FullPathEXG(WNODE.Text).ToUpper = WDIR.ToUpper Then SNODE = WNODE
            Next
            TreeDIR.SelectedNode = SNODE
            TreeDIR.Focus()
        End If
    End Sub
    ''' <summary>
    ''' 指定されたTreeNodeにサブノードを追加する
    ''' </summary>
    ''' <param name="WNode">サブノードを追加するTreeNode</param>
    ''' <returns>追加したノードの数</returns>
    Private Function AddSubNodes(ByVal WNode As TreeNode) As Integer
        ' Adds one node per direct subfolder of WNode's folder and counts its files into FILECNT;
        ' the new nodes get no ".[n]" suffix here.
        Dim WWStr As String
        Dim CNT As Integer = 0
        ' Reset per call, so FILECNT never accumulates across folders.
        FILECNT = 0
        Try
            WWStr = FullPathEXG(WNode.FullPath)
            ' The "\" makes "D:" name the drive root "D:\" rather than the drive's current folder.
            Dim di As New System.IO.DirectoryInfo(WWStr & "\")
            Dim item As System.IO.DirectoryInfo
            For Each item In di.GetDirectories()
                '新しいノードをTreeViewに追加した後でないと、
                'ノード上のディレクトリやファイルを取得できない
                Dim newWNode As New TreeNode(item.Name, ItemImage.ClosedFolder, ItemImage.OpenedFolder)
                WNode.Nodes.Add(newWNode)
                CNT = CNT + 1
            Next item
            Dim WI As System.IO.FileInfo
            ' Files are only counted; no file nodes are added to the tree.
            For Each WI In di.GetFiles()
                FILECNT = FILECNT + 1
            Next

        Catch ex As Exception
        End Try
        ' Any exception, such as a drive not ready or a folder that cannot be read, is swallowed,
        ' and the subfolders added before it are what is counted and returned.
        DIRCNT = CNT    '作成したフォルダ数
        Return CNT
    End Function
    '------------------------------------------------------------------------------'
    Private Function FullPathEXG(ByVal A1 As String) As String
        ' Turns a node text or FullPath into a plain path by cutting each segment at its ".["
        ' suffix: "D:.[3]\Stock.[5]\A" gives "D:", "Stock", then "A", joined as "D:\Stock\A".
        Dim STRF As String = ""
        Dim POS2 As Integer
        Dim POS1 As Integer = 0
        Dim POS3 As Integer = 0
        Dim WSTR1 As String = ""
        Dim WSTR2 As String = ""
        Dim CNT As Integer = 0
        ' The scan stops one short of the end, so a final character is never taken as a separator.
        For POS2 = 1 To Len(A1) - 1
            ' POS3 keeps the position of the latest ".[" seen, which marks where the current
            ' segment's name ends.
            If Mid(A1, POS2, 2) = ".[" Then POS3 = POS2
            If Mid(A1, POS2, 1) = "\" Then
                If POS3 > 0 Then
                    WSTR1 = Mid(A1, POS1 + 1, POS3 - POS1 - 1)
                Else
                    WSTR1 = Mid(A1, POS1 + 1, POS2 - 1)
                End If
                If CNT > 0 Then
                    WSTR2 = WSTR2 & "\" & WSTR1
                Else
                    WSTR2 = WSTR2 & WSTR1
                End If
                POS1 = POS2
                CNT = CNT + 1
            End If
        Next
        ' With at least one separator, the final segment is appended; it is cut at ".[" only when
        ' the text ends in "]".
        If Len(WSTR2) > 0 Then
            If Microsoft.VisualBasic.Right(A1, 1) = "]" Then
                WSTR1 = Mid(A1, POS1 + 1, POS3 - POS1 - 1)
            Else
                WSTR1 = Microsoft.VisualBasic.Right(A1, Len(A1) - POS1)
            End If
            WSTR2 = WSTR2 & "\" & WSTR1
        Else
            ' A single name without "\", such as "Stock.[5]", gives "Stock"; "D:" is returned
            ' unchanged.
            If POS3 > 0 Then
                WSTR2 = Microsoft.VisualBasic.Left(A1, POS3 - 1)
            Else
                WSTR2 = A1
            End If
        End If
        '----------------------
        ' The platform root "/" gives "", so its folders are "\a\b" ("//a" would be taken as a share).
        If Microsoft.VisualBasic.Left(WSTR2, 1) = "/" Then WSTR2 = Mid(WSTR2, 2)
        STRF = WSTR2
        Return STRF
    End Function
    ''' <summary>
    ''' TreeView1にドライブを追加する
    ''' </summary>
    Sub TREEDIR_DRVSET()
        ' Adds one root node per logical drive, fills in its subfolders and appends its root file
        ' count, e.g. "D:\" with 3 files becomes "D:.[3]".
        Dim WWStr, WWDIR As String
        Dim CNT As Integer = 0
        For Each WWDIR In System.IO.Directory.GetLogicalDrives()
            Dim WNode As New TreeNode(WWDIR.Replace("\", ""), _
                                            ItemImage.ClosedFolder, ItemImage.OpenedFolder)
            TreeDIR.Nodes.Add(WNode)
            ' A node just added has no children, so every drive is loaded here.
            If WNode.GetNodeCount(False) = 0 Then
                '新規ノードを取得して付加する
                CNT = AddSubNodes(WNode)
                WWStr = WNode.Text
                WNode.Text = WNode.Text & ".[" & CStr(FILECNT) & "]"
            End If
            ' Drive C is selected, which runs AfterSelect for it, then collapsed so the tree opens
            ' closed.
            If WWDIR.Substring(0, 1) = "C" Then
                TreeDIR.SelectedNode = WNode
                WNode.Collapse()
            End If
            CNT = CNT + 1
        Next
    End Sub
    Private Sub TreeDIR_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeDIR.AfterSelect
        Dim CNT As Integer
        Dim WWDIR As String
        Dim WWDIR2 As String
        Dim WN As Integer
        Dim WC As Integer
        Dim WNode As New TreeNode
        '処理中表示
        処理中表示()
        ' 現在ノード位置のフルパスを取得する。
        WWDIR = e.Node.FullPath
        ' Children are loaded only on a node's first visit; a node that already has children is
        ' not read again.
        If e.Node.GetNodeCount(False) = 0 Then
            CNT = AddSubNodes(e.Node)
            If CNT > 0 Then
                WN = e.Node.Nodes.Count
                If WN > 0 Then
                    ' Each new child also gets its own subfolders, so the tree can show an expand
                    ' sign on children that have subfolders.
                    For WC = 0 To WN - 1
                        WNode = e.Node.Nodes.Item(WC)
                        CNT = AddSubNodes(WNode)
                    Next
                End If
            End If
        End If
        WWDIR2 = FullPathEXG(WWDIR)
        ' A drive node gets its "\" back, so "D:" is stored and listed as the root "D:\".
        If e.Node.Level = 0 Then WWDIR2 = WWDIR2 & "\"
        窓TreeDIR(窓NO) = WWDIR2
        FILELIST表示(WWDIR2)
        '処理中消去
        処理中消去()
    End Sub
    Private Sub TreeDIR_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeDIR.BeforeExpand
        Dim WWDIR, WWDIR2 As String
        Dim CNT As Integer
        Dim WC, WN As Integer
        Dim WNode As New TreeNode
        '-------------------------------
        処理中表示()
        WWDIR = e.Node.FullPath
        ' With On Error Resume Next, a failing statement, such as reading a folder that cannot be
        ' opened, is skipped and the loop goes on to the next child.
        On Error Resume Next
        '-------------------------------
        WN = e.Node.Nodes.Count
        If WN > 0 Then
            ' For each child, counts its files and loads its own subfolders, so the next level can
            ' show expand signs before it is opened.
            For WC = 0 To WN - 1
                WNode = e.Node.Nodes.Item(WC)
                'ノード配下の子項目数を取得する
                Dim FI As System.IO.FileInfo
                Dim WFCNT As Integer = 0
                Dim FDA As System.IO.DirectoryInfo
                WWDIR2 = FullPathEXG(WNode.FullPath)
                FDA = New System.IO.DirectoryInfo(WWDIR2 & "\")
                ' The child's text is then rebuilt from FullPathEXG of its old text, so a
                ' re-expanded "A.[3]" becomes "A.[4]" rather than gaining a second suffix.
                For Each FI In FDA.GetFiles()
                    WFCNT = WFCNT + 1
                Next
                '2015/05/17ここから
                If WNode.GetNodeCount(False) = 0 Then
                    CNT = AddSubNodes(WNode)
                End If
                '2015/05/17ここまで
                WNode.Text = FullPathEXG(WNode.Text) & ".[" & CStr(WFCNT) & "]"
            Next
        End If

        ' Selecting the expanded node runs AfterSelect for it when it was not already selected.
        TreeDIR.SelectedNode = e.Node
        ' This stores only the node's own text; once WSYSF is 1, FILELIST表示 below writes 窓TreeDIR
        ' again with the full path.
        WWDIR2 = FullPathEXG(e.Node.Text)
        ' 現在ノード位置のフルパスを取得する。
        If e.Node.Level = 0 Then WWDIR2 = WWDIR2 & "\"
        窓TreeDIR(窓NO) = WWDIR2
        ' As in AfterSelect, a drive gets its "\": "C:" alone names the drive's current folder.
        WWDIR = FullPathEXG(WWDIR)
        If e.Node.Level = 0 Then WWDIR = WWDIR & "\"
        FILELIST表示(WWDIR)
        '処理中消去
        処理中消去()
    End Sub
    Public Sub FILELIST表示(ByVal WDIR As String)
        ' After setup, 窓TreeDIR follows whatever folder is being listed.
        If WSYSF = 1 Then 窓TreeDIR(窓NO) = WDIR '2013/10/28
        FileListBox1.Path = WDIR
        FileListBox1.Refresh()
    End Sub
    Public Sub DIRCHECK()
        Dim WSDIR As String
        Dim I As Integer
        Dim WCHK As Integer
        ' Counts are reset, so each call describes only the folder currently shown in
        ' FileListBox1.
        WDIRTYPE = 0
        WDIRICOUNT = 0
        WDIRFCOUNT = 0
        WDIRLCOUNT = 0
        WDIRISBF = 0
        WDIRISDF = 0
        WSDIR = FileListBox1.Path
        For I = 0 To FileListBox1.Items.Count - 1
            WCHK = FileCHK(FileListBox1.Items(I))
            ' FileCHK codes 1–2 count into WDIRICOUNT, 3 into WDIRISBF, 4 into WDIRISDF and 5–9
            ' into WDIRLCOUNT; any other code is counted nowhere.
            Select Case WCHK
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
        ' The LISTDIR test runs after the IMGDIR test, so a folder under both gets type 3; type 1
        ' is given only when neither prefix matches and at least one code-3 file was found.
        If Microsoft.VisualBasic.Left(WSDIR, Len(IMGDIR)) = IMGDIR Then WDIRTYPE = 2
        If Microsoft.VisualBasic.Left(WSDIR, Len(LISTDIR)) = LISTDIR Then WDIRTYPE = 3
        If WDIRTYPE = 0 And WDIRISBF > 0 Then WDIRTYPE = 1
    End Sub
    Public Sub DirFlgSet()
        'DIR DATA SET
        DIRTYPE = WDIRTYPE
        DIRICOUNT = WDIRICOUNT
        DIRICOUNT = WDIRICOUNT
        DIRLCOUNT = WDIRLCOUNT
        DIRISBF = WDIRISBF
        DIRISDF = WDIRISDF
    End Sub
    Public Sub 処理中表示()
        Me.Cursor = Cursors.WaitCursor
        処理中.Visible = True
        処理中.Top = (Me.Height - 処理中.Height) / 2
        処理中.Left = (Me.Width - 処理中.Width) / 2
        ' Waits for Timer2's first tick so the busy label is drawn before the caller's blocking
        ' folder reads; DoEvents lets other events, clicks included, run while waiting.
        Timer2.Enabled = True
        Do While Timer2.Enabled = True
            Application.DoEvents()
        Loop
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Disabling the timer ends the wait loop in 処理中表示.
        Timer2.Enabled = False
    End Sub
    Public Sub 処理中消去()
        Me.Cursor = Cursors.Default
        処理中.Visible = False
    End Sub

    Private Sub フォルダ選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ選択ToolStripMenuItem.Click
        Dim NF As Integer = 0
        Dim WNODE As TreeNode
        WNODE = TreeDIR.SelectedNode
        ' NF starts from the position check, and each later test overrides it, so the priority is:
        ' no _ISconfig.isb in the folder (4), then in the other window's list (3), then PRGMODE >
        ' 0 (1). A direct child of the top folder that lacks _ISconfig.isb gets 4.
        NF = SDIR下位CHK(WNODE)
        '2017/07/24避難操作
        If PRGMODE > 0 Then NF = 1
        '2017/07/01
        If 対窓SDIR下位CHK(WNODE) = 1 Then NF = 3
        '2016/10/09
        If Dir(FullPathEXG(WNODE.FullPath) & "\_ISconfig.isb") <> "_ISconfig.isb" Then NF = 4
        '-----------------------
        Select Case NF
            Case 0
                MsgBox("TOPフォルダの直下のフォルダしか選択出来ません。直下のフォルダを選択して下さい。")
            Case 1
                ' Pink is what AllNodeSerch looks for, so the colour and the list rows must change
                ' together.
                WNODE.BackColor = Color.Pink
                NodeADD(WNODE)
            Case 2
                MsgBox("TOPフォルダは変更出来ません。")
            Case 3
                ' 3 - 窓NO names the other window: 2 when this is window 1, 1 when it is window 2.
                MsgBox("窓" & 3 - 窓NO & "で指定しているフォルダは選択出来ません。")
            Case 4
                MsgBox("ISB保存フォルダ以外は選択出来ません。")
        End Select
    End Sub

    Private Sub フォルダ選択解除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ選択解除ToolStripMenuItem.Click
        Dim NF As Integer = 0
        Dim WNODE As TreeNode
        WNODE = TreeDIR.SelectedNode
        ' Only the top folder (2) is refused, and not when PRGMODE > 0; NodeDEL finds no row for a
        ' folder that was never picked, so such a node is only turned white.
        NF = SDIR下位CHK(WNODE)
        '2017/07/24避難操作
        If PRGMODE > 0 Then NF = 1
        '-----------------------
        Select Case NF
            Case 2
                MsgBox("TOPフォルダは変更出来ません。")
            Case Else
                WNODE.BackColor = Color.White
                NodeDEL(WNODE)
        End Select
    End Sub
    Public Function SDIR下位CHK(ByVal CNODE As TreeNode) As Integer
        ' Returns 1 when the node is exactly one level below SPATH, 2 when it is SPATH, otherwise
        ' 0. With SPATH "D:\Stock": "D:\Stock\A" leaves "\A" with one "\" and gives 1,
        ' "D:\Stock\A\B" gives 0, and "D:\Stock" gives 2.
        Dim NF As Integer = 0
        Dim WSTR As String
        Dim WWSTR As String
        Dim POS1 As Integer
        Dim POS2 As Integer
        Dim CN As Integer = 0
        'EXE起動時：RC= 0 OK
        '          RC= 1 NG
        '          RC= 2 TOPフォルダ変更
        '位置指定する前はそのまま
        If Len(SDIR) = 0 Then Return NF
        If Len(SPATH) = 0 Then Return NF
        '-----------------
        WWSTR = FullPathEXG(CNODE.FullPath)
        ' A path shorter than SPATH cannot lie inside it.
        If Len(WWSTR) < Len(SPATH) Then Return NF
        WSTR = Microsoft.VisualBasic.Right(WWSTR, Len(WWSTR) - Len(SPATH))
        POS2 = 0
        For POS1 = 1 To Len(WSTR)
            If Mid(WSTR, POS1, 1) = "\" Then POS2 = POS2 + 1
        Next
        If SPATH = Microsoft.VisualBasic.Left(FullPathEXG(CNODE.FullPath), Len(SPATH)) And POS2 = 1 Then
            NF = 1
        End If
        If SPATH = FullPathEXG(CNODE.FullPath) Then
            NF = 2
        End If
        Return NF
    End Function
    Public Function 対窓SDIR下位CHK(ByVal CNODE As TreeNode) As Integer
        Dim NF As Integer = 0
        ' When the other window is not open, nothing is blocked.
        If WOPENF(3 - 窓NO) = 0 Then Return NF '2016/12/28追加
        ' Returns 1 when the node's plain path equals any entry in the other window's ListBox4.
        If 窓NO = 1 Then
            Dim CN As Integer
            For CN = 0 To 窓2.ListBox4.Items.Count - 1
                If FullPathEXG(CNODE.FullPath) = 窓2.ListBox4.Items(CN) Then NF = 1
            Next
        End If
        If 窓NO = 2 Then
            Dim CN As Integer
            For CN = 0 To 窓1.ListBox4.Items.Count - 1
                If FullPathEXG(CNODE.FullPath) = 窓1.ListBox4.Items(CN) Then NF = 1
            Next
        End If
        Return NF
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If 窓NO = 1 Then
            窓1.MDIRF = 0
        Else
            窓2.MDIRF = 0
        End If
        Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim I As Integer
        '2016/09/09
        Select Case 窓NO
            Case 1
                ' MDIRF is 1 only when more than one folder is picked.
                If ListBox1.Items.Count > 1 Then
                    窓1.MDIRF = 1
                Else
                    窓1.MDIRF = 0
                End If
                窓1.ListBox1.Items.Clear()
                窓1.ListBox2.Items.Clear()
                窓1.ListBox5.Items.Clear()
                ' Rows are copied index by index, so name, path and count pair stay aligned;
                ' ListBox3 goes into the window's ListBox5.
                For I = 0 To ListBox1.Items.Count - 1
                    窓1.ListBox1.Items.Add(ListBox1.Items(I))
                    窓1.ListBox2.Items.Add(ListBox2.Items(I))
                    窓1.ListBox5.Items.Add(ListBox3.Items(I))
                Next
                窓1.WDIRICOUNT = WDIRICOUNT
                窓1.WDIRLCOUNT = WDIRLCOUNT
            Case 2
                If ListBox1.Items.Count > 1 Then
                    窓2.MDIRF = 1
                Else
                    窓2.MDIRF = 0
                End If
                窓2.ListBox1.Items.Clear()
                窓2.ListBox2.Items.Clear()
                窓2.ListBox5.Items.Clear()
                For I = 0 To ListBox1.Items.Count - 1
                    窓2.ListBox1.Items.Add(ListBox1.Items(I))
                    窓2.ListBox2.Items.Add(ListBox2.Items(I))
                    窓2.ListBox5.Items.Add(ListBox3.Items(I))
                Next
                窓2.WDIRICOUNT = WDIRICOUNT
                窓2.WDIRLCOUNT = WDIRLCOUNT
        End Select
        Close()
    End Sub
    Public Sub NodeADD(ByVal WNODE As TreeNode)
        Dim WSDIR As String
        ' Locals shadow the total fields: they are read at the start and written back only after a
        ' new row is added.
        Dim WDIRICOUNT, WDIRLCOUNT As Integer
        WDIRICOUNT = Me.WDIRICOUNT
        WDIRLCOUNT = Me.WDIRLCOUNT
        WSDIR = FullPathEXG(WNODE.FullPath)
        Dim WC, WCHK As Integer
        Dim WNEWLCOUNT As Integer
        WCHK = 0
        ' Duplicates are detected by full path, so picking the same folder twice adds nothing and
        ' leaves the totals as they were.
        For WC = 0 To ListBox2.Items.Count - 1
            If WSDIR = ListBox2.Items(WC) Then WCHK = 1 '2016/09/03
        Next
        If WCHK = 0 Then
            ListBox1.Items.Add(FullPathEXG(LastDIR(WNODE.FullPath)))
            ListBox2.Items.Add(FullPathEXG(WNODE.FullPath))
            Select Case 窓NO
                Case 1
                    窓1.FileListBox2.Path = FullPathEXG(WNODE.FullPath)
                    窓1.DIRCHECK()
                    ' The owning window lists the folder in its FileListBox2 and runs its
                    ' DIRCHECK; its WDIRLCOUNT then counts only this folder.
                    WNEWLCOUNT = 窓1.WDIRLCOUNT
                Case 2
                    窓2.FileListBox2.Path = FullPathEXG(WNODE.FullPath)
                    窓2.DIRCHECK()
                    WNEWLCOUNT = 窓2.WDIRLCOUNT
            End Select
            WC = DirModeCHK(窓NO, 1, FullPathEXG(WNODE.FullPath))
            WDIRICOUNT = WDIRICOUNT + WC
            WDIRLCOUNT = WDIRLCOUNT + WNEWLCOUNT
            ' Each count is zero-padded to four digits: 12 and 3 give "0012_0003"; a count above
            ' 9999 keeps only its last four digits.
            ListBox3.Items.Add(Microsoft.VisualBasic.Right("0000" & WC, 4) & "_" & Microsoft.VisualBasic.Right("0000" & WNEWLCOUNT, 4))
            Me.WDIRICOUNT = WDIRICOUNT
            Me.WDIRLCOUNT = WDIRLCOUNT
            Label1.Text = "Now Select DIR = " & ListBox1.Items.Count
        End If
    End Sub
    Public Sub NodeDEL(ByVal WNODE As TreeNode)
        Dim WSDIR, WDIRSTR1 As String
        Dim WC As Integer
        Dim WDIRICOUNT, WDIRLCOUNT As Integer
        WDIRICOUNT = Me.WDIRICOUNT
        WDIRLCOUNT = Me.WDIRLCOUNT
        WSDIR = FullPathEXG(WNODE.FullPath)
        ' Exit For after removal matters because RemoveAt shrinks the lists while the loop bound
        ' stays fixed.
        For WC = 0 To ListBox2.Items.Count - 1
            If WSDIR = ListBox2.Items(WC) Then
                WDIRSTR1 = ListBox3.Items(WC)
                ListBox1.Items.RemoveAt(WC)
                ListBox2.Items.RemoveAt(WC)
                ListBox3.Items.RemoveAt(WC)
                WDIRICOUNT = WDIRICOUNT - Val(Microsoft.VisualBasic.Left(WDIRSTR1, 4))
                WDIRLCOUNT = WDIRLCOUNT - Val(Microsoft.VisualBasic.Right(WDIRSTR1, 4))
                Exit For
            End If
        Next
        Me.WDIRICOUNT = WDIRICOUNT
        Me.WDIRLCOUNT = WDIRLCOUNT
        Label1.Text = "Now Select DIR = " & ListBox1.Items.Count
    End Sub
    Public Sub AllNodeSerch()
        ' Locals start at 0, so the totals are recomputed from scratch rather than added to the
        ' old ones.
        Dim WDIRICOUNT, WDIRLCOUNT, WDIRICOUNT1, WDIRLCOUNT1 As Integer
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        ' Nodes come in tree order, parent before children, so the lists follow the tree from top
        ' to bottom.
        For Each WNode As TreeNode In GetAllNodes(TreeDIR.Nodes)
            If WNode.BackColor = Color.Pink Then
                ListBox1.Items.Add(FullPathEXG(LastDIR(WNode.FullPath)))
                ListBox2.Items.Add(FullPathEXG(WNode.FullPath))
                '2017/02/27
                Select Case 窓NO
                    Case 1
                        窓1.FileListBox2.Path = FullPathEXG(WNode.FullPath)
                        窓1.DIRCHECK()
                        WDIRLCOUNT1 = 窓1.WDIRLCOUNT
                    Case 2
                        窓2.FileListBox2.Path = FullPathEXG(WNode.FullPath)
                        窓2.DIRCHECK()
                        WDIRLCOUNT1 = 窓2.WDIRLCOUNT
                End Select
                WDIRICOUNT1 = DirModeCHK(窓NO, 1, FullPathEXG(WNode.FullPath))
                WDIRICOUNT = WDIRICOUNT + WDIRICOUNT1
                WDIRLCOUNT = WDIRLCOUNT + WDIRLCOUNT1
                ListBox3.Items.Add(Microsoft.VisualBasic.Right("0000" & WDIRICOUNT1, 4) & "_" & Microsoft.VisualBasic.Right("0000" & WDIRLCOUNT1, 4))
            End If
        Next
        Me.WDIRICOUNT = WDIRICOUNT
        Me.WDIRLCOUNT = WDIRLCOUNT
        Label1.Text = "Now Select DIR = " & ListBox1.Items.Count
    End Sub
    ''' <summary>TreeNode コレクション Nodes 「および」すべての子ノードを返す。</summary>
    ''' <param name="Nodes">コレクションを取得する TreeNode コレクション</param>
    Private Function GetAllNodes( _
        ByVal Nodes As TreeNodeCollection) As ArrayList

        ' Builds a depth-first list with each node before its children: drive D with children A
        ' and B, where A has A1, gives D, A, A1, B.
        Dim arlNodes As New ArrayList

        For Each ctlItem As TreeNode In Nodes
            arlNodes.Add(ctlItem)
            ' Only nodes already loaded into the tree are visited; folders never read by
            ' AddSubNodes are not included.
            If ctlItem.GetNodeCount(False) > 0 Then
                arlNodes.AddRange(GetAllNodes(ctlItem.Nodes))
            End If
        Next ctlItem

        Return arlNodes

    End Function

End Class
