''' <summary>
''' Shared state and helper routines for a program that manages image files, folders and catalog
''' files for two objects, 窓1 and 窓2, chosen by 窓NO. Public fields hold the folder layout, limits,
''' clipboard and drag marks, and arrays indexed 1 and 2 by 窓NO; the routines read and write the
''' folder tree, the clipboard and several Jet OLEDB database files. DIR環境SET or SYSTEM初期設定 must run
''' first, because every path, the DB構成CHECK layout test and the Pat.ipe reads are built from
''' PRGDIR, SYSDIR and DBDIR. The file and folder routines read the list controls and grids of 窓1 or
''' 窓2, ask for confirmation, act on disk, then reassign the list's Path and call Refresh. FNAMECHK
''' and NEWFNAME settle name clashes by adding a numbered suffix. The ISB routines move rows between
''' the file named by FDIR and FNAME and the WDBPDT arrays and BKBUFF grids, while the Image.isd
''' routines keep one DATA record in DBF(4, 1 to 15) and a number counter in NEXTSELNO.
''' </summary>
Module IS標準Module1

    Public SYSF As Integer
    ''' <summary>
    ''' Program folder, set by DIR環境SET or SYSTEM初期設定; Pat.ipe, the work folders, _ISconfig.isb,
    ''' IMGDSP3.exe and several DB構成CHECK tests are all found under it.
    ''' </summary>
    Public PRGDIR As String
    ''' <summary>
    ''' Root folder above PRGDIR; each shown setter builds DBDIR as SYSDIR &amp; "\Data", and
    ''' DIR環境SET2 rebuilds every data path from it.
    ''' </summary>
    Public SYSDIR As String
    ''' <summary>
    ''' Holds Image.isd, which every Image.isd routine opens, and the Image, List and Stock
    ''' subfolders.
    ''' </summary>
    Public DBDIR As String
    Public IMGDIR As String
    Public LISTDIR As String
    Public STKDIR As String

    ''' <summary>
    ''' Takes the values 0, 1 or 2 in the shown code: LIMIT比較 sets the limits from it, LIMIT1計算 and
    ''' LIMIT2計算 change their result only for 1, and DirModeCHK forces DIRF to 0 when it is 0.
    ''' </summary>
    Public PRGMODE As Integer
    Public SELNO As Integer
    Public SELNAME As String
    Public 画面Xsize As Integer
    Public 画面Ysize As Integer

    ''' <summary>
    ''' Result of DB構成CHECK: 0 when all ten layout checks pass, otherwise the lowest failing check
    ''' number, 1 to 10.
    ''' </summary>
    Public DBCHKF As Integer
    Public EXTBUF As String


    Public LIMIT1 As Integer
    Public LIMIT2 As Integer
    ''' <summary>
    ''' When it is 1, DB構成CHECK clears flags 1 to 4, so that check cannot pass; every shown limit
    ''' routine sets it to 0.
    ''' </summary>
    Public LIMITF As Integer
    Public LIM11 As Integer
    Public LIM12 As Integer
    Public LIM13 As Integer
    Public LIM21 As Integer
    Public LIM22 As Integer
    Public LIM23 As Integer

    Public P1N As String
    Public P2N As String
    Public P3N As String
    Public P4N As String
    Public P5N As String

    ''' <summary>
    ''' FDIR and FNAME name the file that DBCLR_ISB, DBADDNEW_ISB and DBREAD_ISB open. FNAME also
    ''' carries the name typed in 名前入力 back to the folder and file routines, and 他SELtoBKBUF
    ''' overwrites both, so set them just before an ISB call.
    ''' </summary>
    Public FDIR As String
    Public FNAME As String
    ''' <summary>
    ''' Loop control for the 名前入力 prompts: each routine resets it to 0, loops while it stays 0, acts
    ''' when it is 2 and stops on any other value.
    ''' </summary>
    Public FMODE As Integer
    Public EDITDIR As String
    Public EDIT窓NO As Integer
    Public LKFNAME As String
    Public IFNAME As String

    Public LINKDIR As String
    Public LKDIR As String
    Public LKTYPE As Integer
    Public 連動F As Integer

    Public RP1 As Integer
    Public RP2 As Integer
    Public RP3 As Integer
    Public RP4 As Integer
    Public RP5 As Integer
    Public RP0 As Integer

    Public PNO As Integer
    Public SPCNO As Integer
    Public ISENO As Integer
    Public ISENAME As String
    Public ISMAINF As Integer

    Public Format入替OPENF As Integer

    Public DIRCOPYF As Integer
    Public DIRCOPYA As String
    ''' <summary>
    ''' Number of paths ファイルコピー placed on the clipboard, or 0 when nothing was selected.
    ''' </summary>
    Public FILECOPYF As Integer
    ''' <summary>
    ''' Set to "CLIPBOARD" by ファイルコピー after it fills the clipboard; ファイル貼付FILE does nothing unless
    ''' it holds that value.
    ''' </summary>
    Public FILECOPYA As String

    Public MSBTN As Integer
    Public MSX As Integer
    Public MSY As Integer
    Public MSXOLD As Integer
    Public MSYOLD As Integer
    Public MSMVF As Integer
    Public DRGNO As Integer
    Public MDRAG As Integer
    Public DRGKEY As Integer
    ''' <summary>
    ''' Set to 1 by DRAGCOPYSET when a drop is turned into a copy.
    ''' </summary>
    Public MDCOPY As Integer
    Public MDROP As Integer
    Public MSMF As Integer

    Public CATBUSY As Integer

    ''' <summary>
    ''' Work folders for 窓NO 1 and 2. Folders without an ISVCatalog subfolder have their .ctg files
    ''' read from and written to these.
    ''' </summary>
    Public WORKDIR(2) As String
    Public 窓LOADF(2) As Integer
    Public 窓TreeDIR(2) As String
    ''' <summary>
    ''' Filled by DBREAD_PATNAME and indexed by the PATNAME row's first column, so that column must
    ''' stay within 0 to 200.
    ''' </summary>
    Public DBPNAME(200) As String
    Public DBPUSEF(200) As Integer
    ''' <summary>
    ''' Filled by DBREAD_PATDATA. The PATDATA row's first column picks the index, 0 to 2000; seven
    ''' numeric fields go to slots 0 to 6 and the text field goes to DBDTA at the same index.
    ''' </summary>
    Public DBPDT(2000, 7) As Integer
    Public DBDTA(2000) As String
    Public WDBPNAME(2) As String
    Public WDBPUSEF(2) As Integer
    ''' <summary>
    ''' Per-NO copy of ISB rows 1 to 10, addressed as WDBPDT(NO, id - 1, field) with fields 0 to 6;
    ''' DBREAD_ISB writes it and DBADDNEW_ISB saves it back.
    ''' </summary>
    Public WDBPDT(2, 10, 7) As Integer
    Public WISENO(2) As Integer
    ''' <summary>
    ''' Counts made by DBREAD_ISB: WDBPC counts rows 1 to 10 whose field 1 is nonzero, and WDBIC
    ''' counts those whose field 2 equals 1.
    ''' </summary>
    Public WDBPC(2) As Integer
    Public WDBIC(2) As Integer
    ''' <summary>
    ''' Presence flags from DB構成CHECK: index 1 to 10 is 1 when that folder or file exists, and index
    ''' 0 is 1 only when all ten are present.
    ''' </summary>
    Public DBERRF(20) As Integer
    Public WOPENF(10) As Integer
    Public filesL() As String
    Public PDIR(2) As String
    ''' <summary>
    ''' Per-窓NO folder kind from DirModeCHK: 2 below IMGDIR, 3 below LISTDIR, 1 for another folder
    ''' holding recognised files, otherwise 0. Folder creation, renaming, block numbering and
    ''' catalog handling all branch on it.
    ''' </summary>
    Public DIRF(2) As Integer
    Public DIRN(2) As String
    Public PDIRBK(2) As String
    ''' <summary>
    ''' Record buffer. Row 4 holds one Image.isd DATA record in slots 1 to 15, with slot 1 as the
    ''' INO key.
    ''' </summary>
    Public DBF(9, 20) As String
    ''' <summary>
    ''' RSF(n) is 1 while routine n's database objects are live and 0 after they are disposed. The
    ''' slots are 1 PATNAME, 2 PATDATA, 3 ISB BUFF, 4 Image DATA and 5 NEXTSELNO.
    ''' </summary>
    Public RSF(9) As Integer
    ''' <summary>
    ''' Row counts for the same slots. Most readers reset theirs to 0, but NEWINO and NEWINOCHK
    ''' leave LRS(5) set, and NEWINONEXT and NEWINOADD rely on that value.
    ''' </summary>
    Public LRS(9) As Integer

    Public SELN(2) As Integer
    Public SELNBAK(2) As Integer
    Public SELNA(2) As Integer
    Public SELNABK(2) As Integer
    Public SELNB(2) As Integer
    Public SELNBBK(2) As Integer
    ''' <summary>
    ''' Read by 他SELtoBKBUF. A negative value means the target folder is taken from the last BUFF
    ''' row; otherwise the value is added to BADR1 to pick a row in BBTBL.
    ''' </summary>
    Public SELNC(2) As Integer


    ''' <summary>
    ''' Sets LIMIT1 to (80 + 120) * 5000 = 1,000,000. With PRGMODE 1 that value is not 10000, so
    ''' LIMIT1 ends at 0. LIM11 to LIM13 keep the factors.
    ''' </summary>
    Public Sub LIMIT1計算()
        LIM11 = 80
        LIMITF = 0
        LIM12 = 120
        LIM13 = 5000
        LIMIT1 = (LIM11 + LIM12) * LIM13
        If PRGMODE = 1 Then
            If LIMIT1 <> 10000 Then
                LIMIT1 = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets LIMIT2 to 1150 * 930 - 69500 = 1,069,500 - 69,500 = 1,000,000. With PRGMODE 1 the value
    ''' is replaced by 999.
    ''' </summary>
    Public Sub LIMIT2計算()
        LIM21 = 1150
        LIM22 = 930
        LIM23 = 69500
        LIMIT2 = (LIM21 * LIM22) - LIM23
        If PRGMODE = 1 Then
            If LIMIT2 <> 10000 Then
                LIMIT2 = 999
            End If
        End If
    End Sub

    ''' <summary>
    ''' Overwrites both limits from PRGMODE alone: 0 gives 0, 1 gives 10000 and 2 gives 1,000,000.
    ''' Any other mode leaves them unchanged. LIMITF is cleared in each of the three cases.
    ''' </summary>
    Public Sub LIMIT比較()
        If PRGMODE = 0 Then
            LIMIT1 = 0
            LIMIT2 = 0
            LIMITF = 0
            PRGMODE = 0
        End If
        If PRGMODE = 1 Then
            LIMIT1 = 10000
            LIMIT2 = 10000
            LIMITF = 0
            PRGMODE = 1
        End If
        If PRGMODE = 2 Then
            LIMIT1 = 1000000
            LIMIT2 = 1000000
            LIMITF = 0
            PRGMODE = 2
        End If
    End Sub

    ''' <summary>
    ''' Builds the folder layout from the running program's folder: SYSDIR is the parent of the
    ''' program folder and DBDIR is SYSDIR\Data. When the program runs from a bin\Debug build
    ''' folder, the parent of the project folder becomes SYSDIR and PRGDIR is redirected to
    ''' SYSDIR\System.
    ''' </summary>
    Public Sub DIR環境SET()
        Dim LDIR1 As String
        Dim LDIR2 As String

        PRGDIR = My.Application.Info.DirectoryPath.ToString()

        ' Example: "C:\Root\Proj\bin\Debug" loses its last 10 characters and becomes
        ' "C:\Root\Proj". LastDIR gives "Proj", so SYSDIR is "C:\Root" and PRGDIR is
        ' "C:\Root\System".
        If Right(PRGDIR, 10) = "\bin\Debug" Then ' deb mode
            LDIR1 = Left(PRGDIR, Len(PRGDIR) - 10)
            LDIR2 = LastDIR(LDIR1)
            SYSDIR = Left(LDIR1, Len(LDIR1) - Len(LDIR2) - 1)
            PRGDIR = SYSDIR & "\System"
        Else
            ' Example: "C:\Root\System" gives LastDIR "System"; removing that name and its
            ' backslash leaves SYSDIR as "C:\Root".
            LDIR2 = LastDIR(PRGDIR)
            SYSDIR = Left(PRGDIR, Len(PRGDIR) - Len(LDIR2) - 1)
        End If
        DBDIR = SYSDIR & "\Data"

        IMGDIR = DBDIR & "\Image"
        LISTDIR = DBDIR & "\List"
        STKDIR = DBDIR & "\Stock"

        ' The work folders are named under PRGDIR but not created here; 窓Work初期化 removes the files
        ' inside them.
        WORKDIR(1) = PRGDIR & "\窓1WORK"
        WORKDIR(2) = PRGDIR & "\窓2WORK"

        ' Only LIMIT1 is computed here; LIMIT2 is set by its own routine or by LIMIT比較.
        LIMIT1計算()
    End Sub

    ''' <summary>
    ''' Rebuilds PRGDIR, DBDIR and the Image, List and Stock folders from the current SYSDIR. It
    ''' leaves WORKDIR and the limits unchanged, so SYSDIR must be set before the call.
    ''' </summary>
    Public Sub DIR環境SET2()
        Dim LDIR1 As String
        Dim LDIR2 As String

        PRGDIR = SYSDIR & "\System"
        DBDIR = SYSDIR & "\Data"

        IMGDIR = DBDIR & "\Image"
        LISTDIR = DBDIR & "\List"
        STKDIR = DBDIR & "\Stock"
    End Sub

    ''' <summary>
    ''' Tests ten folders and files of the layout and records each result in DBERRF. When any is
    ''' missing, it shows a message for the lowest-numbered missing item and stores that number in
    ''' DBCHKF. The paths must already be set.
    ''' </summary>
    Public Sub DB構成CHECK()
        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer
        Dim ERRNO As Integer = 0

        ' Slots 0 to 19 are cleared first, so DBERRF(0) stays 0 unless every check passes.
        For W2 = 0 To 19
            DBERRF(W2) = 0
        Next

        ' Dir with a folder path and the Directory attribute returns the folder's own name when
        ' the folder exists, so comparing the result with the last path part tests whether it
        ' exists.
        If Dir(PRGDIR, FileAttribute.Directory) = "System" Then
            DBERRF(1) = 1
        End If
        If Dir(DBDIR, FileAttribute.Directory) = "Data" Then
            DBERRF(2) = 1
        End If
        If Dir(IMGDIR, FileAttribute.Directory) = "Image" Then
            DBERRF(3) = 1
        End If
        If Dir(LISTDIR, FileAttribute.Directory) = "List" Then
            DBERRF(4) = 1
        End If

        If Dir(DBDIR & "\Stock", FileAttribute.Directory) = "Stock" Then
            DBERRF(5) = 1
        End If
        ' With the Hidden attribute, Dir also finds plain files, so these five tests pass for the
        ' .isd files whether or not they are hidden.
        If Dir(PRGDIR & "\Image.isd", FileAttribute.Hidden) = "Image.isd" Then
            DBERRF(6) = 1
        End If
        If Dir(PRGDIR & "\List.isd", FileAttribute.Hidden) = "List.isd" Then
            DBERRF(7) = 1
        End If
        If Dir(STKDIR & "\Image.isd", FileAttribute.Hidden) = "Image.isd" Then
            DBERRF(8) = 1
        End If
        If Dir(IMGDIR & "\List.isd", FileAttribute.Hidden) = "List.isd" Then
            DBERRF(9) = 1
        End If
        If Dir(LISTDIR & "\List.isd", FileAttribute.Hidden) = "List.isd" Then
            DBERRF(10) = 1
        End If

        ' Clearing flags 1 to 4 makes the sum below at most 6. With LIMITF 1 the check therefore
        ' always fails and reports the System folder.
        If LIMITF = 1 Then
            DBERRF(1) = 0
            DBERRF(2) = 0
            DBERRF(3) = 0
            DBERRF(4) = 0
        End If

        W3 = 0
        W1 = 0
        ' Scans from index 10 down to 1, so the last missing index stored in W3 is the lowest one.
        ' Example: with flags 3 and 7 missing, W3 = 3 and W1 = 8.
        For W2 = 1 To 10
            W1 = W1 + DBERRF(11 - W2)

            If DBERRF(11 - W2) = 0 Then
                W3 = 11 - W2
            End If
        Next
        If W1 = 10 Then
            DBCHKF = 0
            DBERRF(0) = 1
            Exit Sub
        End If

        Select Case W3
            Case 1
                MsgBox("DB構成CHECK ERR System DIR存在エラー", MsgBoxStyle.OkOnly)
            Case 2
                MsgBox("DB構成CHECK ERR Data DIR存在エラー", MsgBoxStyle.OkOnly)
            Case 3
                MsgBox("DB構成CHECK ERR IMAGE DIR存在エラー", MsgBoxStyle.OkOnly)
            Case 4
                MsgBox("DB構成CHECK ERR LIST DIR存在エラー", MsgBoxStyle.OkOnly)
            Case 5
                MsgBox("DB構成CHECK ERR Stock DIR存在エラー", MsgBoxStyle.OkOnly)
            Case 6
                MsgBox("DB構成CHECK ERR PRG\Image.isd 存在エラー", MsgBoxStyle.OkOnly)
            Case 7
                MsgBox("DB構成CHECK ERR PRG\List.isd 存在エラー", MsgBoxStyle.OkOnly)
            Case 8
                MsgBox("DB構成CHECK ERR STOCK\IMAGE.isd 存在エラー", MsgBoxStyle.OkOnly)
            Case 9
                MsgBox("DB構成CHECK ERR IMAGE\LIST.isd 存在エラー", MsgBoxStyle.OkOnly)
            Case 10
                MsgBox("DB構成CHECK ERR LIST\LIST.isd 存在エラー", MsgBoxStyle.OkOnly)
        End Select

        ' DBCHKF receives the same number that chose the message above.
        DBCHKF = W3
    End Sub

    ''' <summary>
    ''' Converts the current date and time to text in the culture's format, then builds a compact
    ''' string by dropping every "/", ":" and space. Other separators and the digit widths stay as
    ''' that format produces them.
    ''' </summary>
    Public Function NEWTIME() As String
        Dim W1 As String
        Dim w3 As Integer
        Dim w4 As String

        NEWTIME = ""
        W1 = Now
        w4 = ""
        For w3 = 1 To Len(W1)
            If Mid(W1, w3, 1) <> "/" And Mid(W1, w3, 1) <> ":" And Mid(W1, w3, 1) <> " " Then
                w4 = w4 & Mid(W1, w3, 1)
            End If
        Next
        NEWTIME = w4
    End Function


    ''' <summary>
    ''' Sets PRGDIR, SYSDIR, DBDIR, IMGDIR and LISTDIR for a layout in which the program folder is
    ''' called ISSystem, then loads the Pat.ipe tables, which need PRGDIR to be set first. STKDIR
    ''' and WORKDIR are not set here.
    ''' </summary>
    Public Sub SYSTEM初期設定()
        Dim APPDIR As String

        PRGDIR = My.Application.Info.DirectoryPath.ToString()
        ' A build folder ending in \Debug loses its last 21 characters, and "ISSystem" is appended
        ' in their place.
        If Right(PRGDIR, 6) = "\Debug" Then
            PRGDIR = Left(PRGDIR, Len(PRGDIR) - 21) & "ISSystem"
        End If
        ' Dropping the last 9 characters removes a trailing "\ISSystem", so its parent folder
        ' becomes SYSDIR.
        APPDIR = Left(PRGDIR, Len(PRGDIR) - 9)
        SYSDIR = APPDIR
        DBDIR = SYSDIR & "\Data"
        IMGDIR = DBDIR & "\Image"
        LISTDIR = DBDIR & "\List"

        Call PATDT読込()
    End Sub
    ''' <summary>
    ''' Deletes every file in WORKDIR(NO) and returns 1; an empty folder also returns 1. On any
    ''' error it shows a message and returns 0.
    ''' </summary>
    Public Function 窓Work初期化(NO As Integer) As Integer
        窓Work初期化 = 0

        On Error GoTo err_catch

        ' Dir with the Normal attribute returns the first matching file, so Kill runs only when
        ' there is at least one file to delete.
        If Dir(WORKDIR(NO) & "\*.*", FileAttribute.Normal) <> "" Then
            Kill(WORKDIR(NO) & "\*.*")
        End If
        Return 1

err_catch:
        MsgBox("[窓Work初期化]ERROR [窓" & NO & "WORK] ファイル削除に失敗しました。")
        Return 0
    End Function

    ''' <summary>
    ''' Maps the last three characters, lower-cased, to a type code: bmp 1, jpg 2, isb 3, isd 4, lkd
    ''' 5, lkb 6, lkf 7, dir 8, ctg 10, anything else 0. A jpg whose name starts with "[LNKIMAGE]",
    ''' in that exact case, gives 9 instead.
    ''' </summary>
    Public Function FileCHK(FN As String) As Integer
        Dim W1 As String
        FileCHK = 0

        ' Only the last three characters count and the dot is not checked, so "a.jpeg" gives 0.
        W1 = Right$(FN.ToLower, 3)
        If W1 = "bmp" Then
            FileCHK = 1
        End If
        If W1 = "jpg" Then
            If Left(FN, 10) = "[LNKIMAGE]" Then
                FileCHK = 9
            Else
                FileCHK = 2
            End If
        End If
        If W1 = "dir" Then
            FileCHK = 8
        End If
        If W1 = "isb" Then
            FileCHK = 3
        End If
        If W1 = "isd" Then
            FileCHK = 4
        End If
        If W1 = "lkd" Then
            FileCHK = 5
        End If
        If W1 = "lkb" Then
            FileCHK = 6
        End If
        If W1 = "lkf" Then
            FileCHK = 7
        End If

        If W1 = "ctg" Then
            FileCHK = 10
        End If

    End Function

    ''' <summary>
    ''' Records the kind of folder WDIR for 窓NO in DIRF, counts the recognised files in FileListBox2
    ''' of 窓1 or 窓2, and returns that count. With FG 0 it also stores the count in IMGCNT and sets
    ''' ISBF to 1 or 0 depending on whether _ISconfig.isb is in the list's folder.
    ''' </summary>
    Public Function DirModeCHK(窓NO As Integer, FG As Integer, WDIR As String) As Integer
        Dim W1 As String
        Dim W2 As String
        Dim W3 As Integer
        Dim W4 As Integer
        Dim W5 As Integer
        Dim WCNT As Integer
        Dim WRET As Integer
        Dim LFDIR As String

        DirModeCHK = 0
        W1 = ""
        W2 = ""
        DIRF(窓NO) = 0

        WCNT = Len(IMGDIR)
        ' The test compares only the start of the text, so any folder below IMGDIR also gets kind
        ' 2.
        If Len(WDIR) >= WCNT And Left(WDIR, WCNT) = IMGDIR Then
            DIRF(窓NO) = 2
        End If

        WCNT = Len(LISTDIR)
        If Len(WDIR) >= WCNT And Left(WDIR, WCNT) = LISTDIR Then
            DIRF(窓NO) = 3
        End If

        ' With PRGMODE 0 the kind is always 0, so only the first counting branch can run.
        If PRGMODE = 0 Then
            DIRF(窓NO) = 0
        End If

        WCNT = 0

        ' DIRCHECK is called before WDIRLCOUNT is read, so W4 belongs to the current folder; W3 is
        ' the item count taken just before that call.
        Select Case 窓NO
            Case 1
                W3 = 窓1.FileListBox2.Items.Count
                Call 窓1.DIRCHECK()
                W4 = 窓1.WDIRLCOUNT
            Case 2
                W3 = 窓2.FileListBox2.Items.Count
                Call 窓2.DIRCHECK()
                W4 = 窓2.WDIRLCOUNT
        End Select

        ' Counting branch for kind 0. Kind 3 skips both branches and returns 0.
        If DIRF(窓NO) = 0 And W3 > 0 Then
            For W5 = 1 To W3
                WRET = 0
                Select Case 窓NO
                    Case 1
                        W1 = 窓1.FileListBox2.Items(W5 - 1)
                    Case 2
                        W1 = 窓2.FileListBox2.Items(W5 - 1)
                End Select
                WRET = FileCHK(W1)
                ' isb and isd files are not counted, so a folder holding only those files stays
                ' kind 0.
                If WRET = 3 Or WRET = 4 Then
                    WRET = 0
                End If
                If WRET > 0 Then
                    WCNT = WCNT + 1
                End If
            Next

            Select Case 窓NO
                Case 1
                    LFDIR = 窓1.FileListBox2.Path
                Case 2
                    LFDIR = 窓2.FileListBox2.Path
            End Select

            ' With any FG other than 0, ISBF and IMGCNT are left as they were, and only DIRF and
            ' the return value change.
            If FG = 0 Then
                If Dir(LFDIR & "\_ISconfig.isb", FileAttribute.Normal) = "_ISconfig.isb" Then
                    Select Case 窓NO
                        Case 1
                            窓1.ISBF = 1
                            窓1.IMGCNT = WCNT
                        Case 2
                            窓2.ISBF = 1
                            窓2.IMGCNT = WCNT
                    End Select
                Else
                    Select Case 窓NO
                        Case 1
                            窓1.ISBF = 0
                            窓1.IMGCNT = WCNT
                        Case 2
                            窓2.ISBF = 0
                            窓2.IMGCNT = WCNT
                    End Select
                End If
            End If

            ' A folder with at least one recognised file becomes kind 1.
            If WCNT > 0 And DIRF(窓NO) = 0 Then
                DIRF(窓NO) = 1
            End If

        End If

        ' Same count for folders below IMGDIR; their kind stays 2.
        If DIRF(窓NO) = 2 And W3 > 0 Then
            For W5 = 1 To W3
                WRET = 0
                Select Case 窓NO
                    Case 1
                        W1 = 窓1.FileListBox2.Items(W5 - 1)
                    Case 2
                        W1 = 窓2.FileListBox2.Items(W5 - 1)
                End Select
                WRET = FileCHK(W1)
                If WRET = 3 Or WRET = 4 Then
                    WRET = 0
                End If
                If WRET > 0 Then
                    WCNT = WCNT + 1
                End If
            Next
            Select Case 窓NO
                Case 1
                    LFDIR = 窓1.FileListBox2.Path
                Case 2
                    LFDIR = 窓2.FileListBox2.Path
            End Select

            If FG = 0 Then
                If Dir(LFDIR & "\_ISconfig.isb", FileAttribute.Normal) = "_ISconfig.isb" Then
                    Select Case 窓NO
                        Case 1
                            窓1.ISBF = 1
                            窓1.IMGCNT = WCNT
                        Case 2
                            窓2.ISBF = 1
                            窓2.IMGCNT = WCNT
                    End Select
                Else
                    Select Case 窓NO
                        Case 1
                            窓1.ISBF = 0
                            窓1.IMGCNT = WCNT
                        Case 2
                            窓2.ISBF = 0
                            窓2.IMGCNT = WCNT
                    End Select
                End If
            End If

            If WCNT * W4 > 0 And DIRF(窓NO) = 0 Then
                DIRF(窓NO) = 1
            End If

        End If

        ' With an empty list (W3 = 0) neither branch counts, the result is 0, and ISBF and IMGCNT
        ' keep their old values.
        DirModeCHK = WCNT
    End Function

    ''' <summary>
    ''' Finds the first of PIC(1) to PIC(400) on 窓1 or 窓2 whose bounds lie wholly inside the PICA
    ''' control named by PICANAME, and returns its index, or -1 when none does.
    ''' </summary>
    Public Function PIC_SRCH(PICANAME As String, 窓NO As Integer) As Integer
        Dim W1 As String
        Dim W2 As Integer
        Dim W3 As Integer
        Dim CL1 As Integer
        Dim CL2 As Integer
        Dim CT1 As Integer
        Dim CT2 As Integer
        Dim PL1 As Integer
        Dim PL2 As Integer
        Dim PT1 As Integer
        Dim PT2 As Integer

        PIC_SRCH = -1
        W1 = PICANAME
        Select Case 窓NO
            Case 1
                ' The PICA index is the text after the first four characters, read with Val:
                ' "PICA12" gives 12, and text that is not numeric gives 0.
                PL1 = 窓1.PICA(Val(Right(W1, Len(W1) - 4))).Left
                PL2 = 窓1.PICA(Val(Right(W1, Len(W1) - 4))).Width + PL1
                PT1 = 窓1.PICA(Val(Right(W1, Len(W1) - 4))).Top
                PT2 = 窓1.PICA(Val(Right(W1, Len(W1) - 4))).Height + PT1
            Case 2
                PL1 = 窓2.PICA(Val(Right(W1, Len(W1) - 4))).Left
                PL2 = 窓2.PICA(Val(Right(W1, Len(W1) - 4))).Width + PL1
                PT1 = 窓2.PICA(Val(Right(W1, Len(W1) - 4))).Top
                PT2 = 窓2.PICA(Val(Right(W1, Len(W1) - 4))).Height + PT1
        End Select

        W3 = -1
        For W2 = 1 To 400
            Select Case 窓NO
                Case 1
                    CL1 = 窓1.PIC(W2).Left
                    CL2 = 窓1.PIC(W2).Width + CL1
                    CT1 = 窓1.PIC(W2).Top
                    CT2 = 窓1.PIC(W2).Height + CT1
                Case 2
                    CL1 = 窓2.PIC(W2).Left
                    CL2 = 窓2.PIC(W2).Width + CL1
                    CT1 = 窓2.PIC(W2).Top
                    CT2 = 窓2.PIC(W2).Height + CT1
            End Select

            ' The test is containment, not overlap. Edges may touch, but a PIC that extends one
            ' pixel past any side is skipped.
            If CL1 >= PL1 And CL2 <= PL2 And CT1 >= PT1 And CT2 <= PT2 Then
                W3 = W2
                Exit For
            End If
        Next

        PIC_SRCH = W3
    End Function

    ''' <summary>
    ''' Returns 1 when WFDIR already holds a file with WFNAME's base name and the same extension in
    ''' any letter case, and 0 when it does not. The recognised extensions are bmp, jpg, lkd, lkb,
    ''' lkf, dir and ctg; any other extension shows a message and returns 1.
    ''' </summary>
    Public Function FNAMECHK(WFDIR As String, WFNAME As String) As Integer
        Dim LOKF As Integer
        ' CH holds the eight case spellings of each extension in columns 0, 1, 5, 6, 7, 8 and 9;
        ' the other columns stay empty.
        Dim CH(8, 11) As String
        Dim W1 As String
        Dim W2 As String
        Dim LFNAME As String
        Dim LBSTR As String

        Dim W3 As Integer
        Dim W4 As Integer
        Dim WRET As Integer

        LOKF = 1
        CH(0, 0) = "BMP"
        CH(1, 0) = "BMp"
        CH(2, 0) = "BmP"
        CH(3, 0) = "Bmp"
        CH(4, 0) = "bMP"
        CH(5, 0) = "bMp"
        CH(6, 0) = "bmP"
        CH(7, 0) = "bmp"

        CH(0, 1) = "JPG"
        CH(1, 1) = "JPg"
        CH(2, 1) = "JpG"
        CH(3, 1) = "Jpg"
        CH(4, 1) = "jPG"
        CH(5, 1) = "jPg"
        CH(6, 1) = "jpG"
        CH(7, 1) = "jpg"

        CH(0, 5) = "LKD"
        CH(1, 5) = "LKd"
        CH(2, 5) = "LkD"
        CH(3, 5) = "Lkd"
        CH(4, 5) = "lKD"
        CH(5, 5) = "lKd"
        CH(6, 5) = "lkD"
        CH(7, 5) = "lkd"

        CH(0, 6) = "LKB"
        CH(1, 6) = "LKb"
        CH(2, 6) = "LkB"
        CH(3, 6) = "Lkb"
        CH(4, 6) = "lKB"
        CH(5, 6) = "lKb"
        CH(6, 6) = "lkB"
        CH(7, 6) = "lkb"

        CH(0, 7) = "LKF"
        CH(1, 7) = "LKf"
        CH(2, 7) = "LkF"
        CH(3, 7) = "Lkf"
        CH(4, 7) = "lKF"
        CH(5, 7) = "lKf"
        CH(6, 7) = "lkF"
        CH(7, 7) = "lkf"

        CH(0, 8) = "DIR"
        CH(1, 8) = "DIr"
        CH(2, 8) = "DiR"
        CH(3, 8) = "Dir"
        CH(4, 8) = "dIR"
        CH(5, 8) = "dIr"
        CH(6, 8) = "diR"
        CH(7, 8) = "dir"

        CH(0, 9) = "CTG"
        CH(1, 9) = "CTg"
        CH(2, 9) = "CtG"
        CH(3, 9) = "Ctg"
        CH(4, 9) = "cTG"
        CH(5, 9) = "cTg"
        CH(6, 9) = "ctG"
        CH(7, 9) = "ctg"

        W1 = Right(WFNAME, 3)

        W2 = Left(W1, 1)

        ' Assumes a four-character ".ext" ending; the base name is everything before it.
        LFNAME = Left(WFNAME, Len(WFNAME) - 4)

        W3 = 0
        W4 = 0
        ' W4 becomes 1 for bmp and 2 for jpg in any case, but 9, 6, 7, 8 and 10 only for the
        ' all-lower or all-upper spellings of dir, lkd, lkb, lkf and ctg. W4 - 1 then picks the CH
        ' column: 1 gives 0, 2 gives 1, 6 gives 5, 7 gives 6, 8 gives 7, 9 gives 8 and 10 gives 9.
        For W3 = 0 To 7
            If W1 = CH(W3, 0) Then
                W4 = 1
            End If
            If W1 = CH(W3, 1) Then
                W4 = 2
            End If

            If W1 = "dir" Or W1 = "DIR" Then
                W4 = 9
            End If

            If W1 = "lkd" Or W1 = "LKD" Then
                W4 = 6
            End If
            If W1 = "lkb" Or W1 = "LKB" Then
                W4 = 7
            End If
            If W1 = "lkf" Or W1 = "LKF" Then
                W4 = 8
            End If


            If W1 = "ctg" Or W1 = "CTG" Then
                W4 = 10
            End If

        Next

        If W4 = 0 Then
            MsgBox("[FNAMECHK]ERROR FILE TYPE NO SEARCH")
        End If

        WRET = 0

        ' Each of the eight case spellings in the type's CH column (W4 - 1) is probed.
        If W4 > 0 Then
            For W3 = 0 To 7
                LBSTR = LFNAME & "." & CH(W3, W4 - 1)
                ' Dir returns the name as stored on disk, so trying all eight spellings finds a
                ' match whatever casing the stored file uses.
                If Dir(WFDIR & "\" & LBSTR, FileAttribute.Normal) = LBSTR Then
                    WRET = 1
                End If
            Next
            LOKF = WRET
        End If

        FNAMECHK = LOKF
    End Function

    ''' <summary>
    ''' Builds a free name of the form base_N.ext in WFDIR by asking FNAMECHK about N = start + 1,
    ''' start + 2 and so on until one is free. A trailing "_digits" part of 1 to 5 characters sets
    ''' the start; otherwise the start is 0.
    ''' </summary>
    Public Function NEWFNAME(WFDIR As String, WFNAME As String) As String
        Dim W1 As String
        Dim W2 As String
        Dim W11 As Integer
        Dim W12 As Integer
        Dim W13 As Integer
        Dim w14 As Integer
        Dim LFNAME1 As String
        Dim LFNAME2 As String
        Dim LFNAME3 As String
        Dim LFEXT As String
        Dim LNO As Integer


        NEWFNAME = ""
        W11 = 0
        W12 = 1
        W13 = 0
        W14 = 0
        W12 = 0
        ' Records the positions of the last dot and the last underscore. WFNAME must contain a
        ' dot, because W12 - 1 is used as a length.
        For w14 = 1 To Len(WFNAME)
            If Mid(WFNAME, w14, 1) = "." Then
                W12 = w14
            End If
            If Mid(WFNAME, w14, 1) = "_" Then
                W13 = w14
            End If
        Next
        LFNAME1 = Left(WFNAME, W12 - 1)
        If W13 = 0 Then
            LFNAME2 = LFNAME1
            LFNAME3 = ""
        Else
            LFNAME2 = Left(LFNAME1, W13 - 1)
            LFNAME3 = Right(LFNAME1, Len(LFNAME1) - W13)
            ' A suffix that is empty, longer than five characters or not numeric goes back into
            ' the base name. Example: "my_pic.jpg" keeps the base "my_pic" and first tries
            ' "my_pic_1.jpg".
            If Not Char.IsNumber(LFNAME3) Or Len(LFNAME3) > 5 Or Len(LFNAME3) = 0 Then
                LFNAME2 = LFNAME2 & "_" & LFNAME3
                LFNAME3 = ""
            End If
        End If

        ' LFEXT keeps the dot, for example ".jpg".
        LFEXT = Right(WFNAME, Len(WFNAME) - W12 + 1)

        W12 = 0
        W11 = 0
        LNO = 0

        If Len(LFNAME3) > 0 Then
            LNO = Val(LFNAME3)
        End If

        ' Example: for "photo_3.jpg" with photo_4.jpg already present, it tries photo_4.jpg
        ' (taken), then photo_5.jpg (free), and returns "photo_5.jpg".
        Do While W11 = 0
            LNO = LNO + 1
            If FNAMECHK(WFDIR, LFNAME2 & "_" & LNO & LFEXT) = 0 Then
                W11 = 1
            End If
        Loop

        NEWFNAME = LFNAME2 & "_" & LNO & LFEXT

    End Function


    ''' <summary>
    ''' Asks for a folder name through 名前入力 and creates that folder under the entry at DirListIndex
    ''' of 窓1 or 窓2, asking again while the name already exists. In a folder of kind 2, the new
    ''' folder also receives a copy of PRGDIR's _ISconfig.isb and a hidden ISVCatalog subfolder.
    ''' </summary>
    Public Sub フォルダ作成(窓NO As Integer)
        Dim WDIR As String
        Dim WINFO As IO.DirectoryInfo

        On Error GoTo err_catch

        名前入力.Text = "フォルダ名(作成)入力"
        FNAME = ""
        FMODE = 0
        名前入力.INPF = 0
        WDIR = ""

        ' 名前入力 must set FNAME and FMODE. FMODE 2 tries to create the folder, any other nonzero
        ' value ends the loop, and 0 shows the dialog again.
        Do While FMODE = 0
            名前入力.Location = Cursor.Position
            名前入力.ShowDialog()
            Select Case FMODE
                Case 1
                Case 2
                    Select Case 窓NO
                        Case 1
                            WDIR = 窓1.DirListBox1.DirList(窓1.DirListBox1.DirListIndex)
                        Case 2
                            WDIR = 窓2.DirListBox1.DirList(窓2.DirListBox1.DirListIndex)
                    End Select

                    ' An existing name resets FMODE to 0, so the dialog opens again.
                    If Dir(WDIR & "\" & FNAME, FileAttribute.Directory) = FNAME Then
                        MsgBox("フォルダ[" & FNAME & "]が既に存在します。再入力して下さい。")
                        FMODE = 0
                    Else
                        ' Cancel here leaves FMODE at 2, so the loop ends and nothing is created.
                        If MsgBox("フォルダ[" & WDIR & "\" & FNAME & "]を作成します。", MsgBoxStyle.OkCancel) = vbOK Then
                            System.IO.Directory.CreateDirectory(WDIR & "\" & FNAME)
                            Select Case 窓NO
                                Case 1
                                    窓1.DirListBox1.Path = WDIR
                                    窓1.DirListBox1.Refresh()
                                Case 2
                                    窓2.DirListBox1.Path = WDIR
                                    窓2.DirListBox1.Refresh()
                            End Select
                            ' DIRF is read after the folder is created, and it describes the
                            ' folder that 窓NO showed when DirModeCHK last ran.
                            If DIRF(窓NO) = 2 Then
                                FileCopy(PRGDIR & "\_ISconfig.isb", WDIR & "\" & FNAME & "\_ISconfig.isb")
                                System.IO.Directory.CreateDirectory(WDIR & "\" & FNAME & "\ISVCatalog")
                                WINFO = New System.IO.DirectoryInfo(WDIR & "\" & FNAME & "\ISVCatalog")
                                ' The Or keeps the folder's other attributes and adds Hidden.
                                WINFO.Attributes = WINFO.Attributes Or IO.FileAttributes.Hidden
                            End If

                        End If
                    End If
            End Select
        Loop

        Exit Sub


' Any failure, such as a name the file system rejects, ends the routine after two messages; a
' folder created before the failure stays on disk.
err_catch:
        MsgBox("[フォルダ作成]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub


    End Sub

    ''' <summary>
    ''' Deletes the folder at DirListIndex of 窓1 or 窓2, with everything inside it, after one
    ''' OK/Cancel confirmation, then points the list at the parent folder.
    ''' </summary>
    Public Sub フォルダ削除(窓NO As Integer)
        Dim WDIR As String
        Dim WMSG As String

        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer

        Dim FROMDIR As String
        Dim TODIR As String

        On Error GoTo err_catch

        WDIR = ""
        Select Case 窓NO
            Case 1
                WDIR = 窓1.DirListBox1.DirList(窓1.DirListBox1.DirListIndex)
            Case 2
                WDIR = 窓2.DirListBox1.DirList(窓2.DirListBox1.DirListIndex)
        End Select

        W1 = 0
        ' W1 ends at the last backslash or slash, so TODIR is the parent: "C:\Root\A" gives
        ' "C:\Root". A path with no separator makes Left fail and jumps to err_catch.
        For W2 = 1 To Len(WDIR)
            If Mid(WDIR, W2, 1) = "\" Or Mid(WDIR, W2, 1) = "/" Then
                W1 = W2
            End If
        Next
        FROMDIR = WDIR

        TODIR = Left(WDIR, W1 - 1)

        WMSG = "フォルダ[" & WDIR & "]を削除します。フォルダ下のファイルも全て削除されます。削除しますか?"

        If MsgBox(WMSG, MsgBoxStyle.OkCancel) = vbOK Then
            ' The delete is recursive and permanent; nothing goes to a recycle bin.
            IO.Directory.Delete(WDIR, True)
            Select Case 窓NO
                Case 1
                    窓1.DirListBox1.Path = TODIR
                    窓1.DirListBox1.Refresh()
                Case 2
                    窓2.DirListBox1.Path = TODIR
                    窓2.DirListBox1.Refresh()
            End Select
        End If

        Exit Sub


err_catch:
        MsgBox("[フォルダ削除]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub


    End Sub
    ''' <summary>
    ''' Renames the folder at DirListIndex of 窓1 or 窓2 to the name typed in 名前入力, asking again while
    ''' a folder of that name exists beside it. FNAME starts as the list's selected item.
    ''' </summary>
    Public Sub フォルダ名変更(窓NO As Integer)
        Dim WDIR As String
        Dim xDIR As String
        Dim WMSG As String
        Dim WNNAME As String
        Dim WONAME As String

        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer

        Dim FROMDIR As String
        Dim TODIR As String

        On Error GoTo err_catch

        WDIR = ""
        WONAME = ""

        名前入力.Text = "フォルダ名(変更)入力"

        Select Case 窓NO
            Case 1
                FNAME = 窓1.DirListBox1.SelectedItem
                WONAME = 窓1.DirListBox1.SelectedItem
            Case 2
                FNAME = 窓2.DirListBox1.SelectedItem
                WONAME = 窓2.DirListBox1.SelectedItem

        End Select

        FMODE = 0
        名前入力.INPF = 0

        Do While FMODE = 0
            名前入力.Location = Cursor.Position
            名前入力.ShowDialog()
            Select Case FMODE
                Case 1
                Case 2
                    Select Case 窓NO
                        Case 1
                            WDIR = 窓1.DirListBox1.DirList(窓1.DirListBox1.DirListIndex)
                        Case 2
                            WDIR = 窓2.DirListBox1.DirList(窓2.DirListBox1.DirListIndex)
                    End Select
                    W1 = 0
                    For W2 = 1 To Len(WDIR)
                        If Mid(WDIR, W2, 1) = "\" Or Mid(WDIR, W2, 1) = "/" Then
                            W1 = W2
                        End If
                    Next
                    ' xDIR is the parent folder, cut at the last separator in the same way as in
                    ' フォルダ削除.
                    xDIR = Left(WDIR, W1 - 1)

                    ' The new name is tested in the parent folder, where the renamed folder will
                    ' be placed.
                    If Dir(xDIR & "\" & FNAME, FileAttribute.Directory) = FNAME Then
                        MsgBox("フォルダ[" & FNAME & "]が既に存在します。再入力して下さい。")
                        FMODE = 0
                    Else
                        If MsgBox("フォルダ名[" & WONAME & "] --> [" & FNAME & "]変更します。", MsgBoxStyle.OkCancel) = vbOK Then
                            ' A folder of kind 0 or 1 is moved to the new name under the same
                            ' parent, and the list is then pointed at that parent.
                            If DIRF(窓NO) < 2 Then
                                IO.Directory.Move(WDIR, xDIR & "\" & FNAME)
                                Select Case 窓NO
                                    Case 1
                                        窓1.DirListBox1.Path = xDIR
                                        窓1.DirListBox1.Refresh()
                                    Case 2
                                        窓2.DirListBox1.Path = xDIR
                                        窓2.DirListBox1.Refresh()
                                End Select
                            Else
                                If MsgBox("このフォルダはIS7データフォルダです。本当に変更しますか?", MsgBoxStyle.OkCancel) = vbOK Then
                                    Select Case 窓NO
                                        Case 1
                                            窓1.DirListBox1.Path = xDIR
                                            窓1.DirListBox1.Refresh()
                                        Case 2
                                            窓2.DirListBox1.Path = xDIR
                                            窓2.DirListBox1.Refresh()
                                    End Select
                                End If
                            End If
                        End If
                    End If

            End Select
        Loop

        Exit Sub


err_catch:
        MsgBox("[フォルダ名変更]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub


    End Sub
    ''' <summary>
    ''' Puts the full paths of the files selected in FileListBox1 of 窓1 or 窓2 on the clipboard as a
    ''' file drop list and marks FILECOPYA for ファイル貼付FILE. With nothing selected, the clipboard is
    ''' left empty and both marks are cleared.
    ''' </summary>
    Public Sub ファイルコピー(窓NO As Integer)
        Dim WFPATH As String
        Dim W11 As Integer

        Select Case 窓NO
            Case 1
                FILECOPYF = 窓1.FileListBox1.SelectedItems.Count
            Case 2
                FILECOPYF = 窓2.FileListBox1.SelectedItems.Count
        End Select

        ' The clipboard is cleared first, so its earlier content is gone even when nothing is
        ' selected.
        Clipboard.Clear()
        Dim W As System.Collections.Specialized.StringCollection
        W = New System.Collections.Specialized.StringCollection()

        For W11 = 0 To FILECOPYF - 1
            Select Case 窓NO
                Case 1
                    WFPATH = 窓1.FileListBox1.SelectedItems(W11)
                    W.Add(窓1.FileListBox1.Path & "\" & WFPATH)
                Case 2
                    WFPATH = 窓2.FileListBox1.SelectedItems(W11)
                    W.Add(窓2.FileListBox1.Path & "\" & WFPATH)
            End Select
        Next

        If W.Count > 0 Then
            Clipboard.SetFileDropList(W)
            FILECOPYA = "CLIPBOARD"
        Else
            FILECOPYF = 0
            FILECOPYA = ""
        End If

    End Sub

    ''' <summary>
    ''' Deletes the files selected in FileListBox1 of 窓1 or 窓2 after one confirmation, but only when
    ''' that object's ISBF is 0. With ISBF set, it shows a message and deletes nothing.
    ''' </summary>
    Public Sub ファイル削除(窓NO As Integer)
        Dim WFMSG As String
        Dim WFNAME As String
        Dim WFNO As Integer
        Dim WDIR As String
        Dim ISBF As Integer
        Dim WDBICNAME As String
        Dim W11 As Integer


        On Error GoTo err_catch

        WFNAME = ""
        WFMSG = ""
        WDIR = ""
        Select Case 窓NO
            Case 1
                WFNO = 窓1.FileListBox1.SelectedItems.Count
                WDIR = 窓1.FileListBox1.Path
            Case 2
                WFNO = 窓2.FileListBox1.SelectedItems.Count
                WDIR = 窓2.FileListBox1.Path
        End Select
        ISBF = 0

        Select Case 窓NO
            Case 1
                ISBF = 窓1.ISBF
            Case 2
                ISBF = 窓2.ISBF
        End Select

        ' With no files selected and ISBF 0, the routine simply returns.
        If WFNO > 0 And ISBF = 0 Then
            WFMSG = "選択ファイル[" & CStr(WFNO) & " 件]を削除します。(削除したファイルは復帰出来ません)"

            If MsgBox(WFMSG, MsgBoxStyle.OkCancel) = vbOK Then
                For W11 = 0 To WFNO - 1
                    ISBF = 0
                    Select Case 窓NO
                        Case 1
                            WFNAME = 窓1.FileListBox1.SelectedItems(W11)
                            ISBF = 窓1.ISBF
                        Case 2
                            WFNAME = 窓2.FileListBox1.SelectedItems(W11)
                            ISBF = 窓2.ISBF
                    End Select
                    ' Files are deleted one at a time. A failure jumps to err_catch, and the files
                    ' deleted before it are already gone.
                    IO.File.Delete(WDIR & "\" & WFNAME)
                    If ISBF > 0 Then
                        WDBICNAME = Left(WFNAME, Len(WFNAME) - 4)
                        If Dir(WDIR & "\ISVCatalog\" & WDBICNAME & ".ctg", FileAttribute.Normal) = WDBICNAME & ".ctg" Then
                            IO.File.Delete(WDIR & "\ISVCatalog\" & WDBICNAME & ".ctg")
                        End If
                    End If
                Next
                ' Reassigning Path and calling Refresh makes the list show the folder's contents
                ' after the deletion.
                Select Case 窓NO
                    Case 1
                        窓1.FileListBox1.Path = WDIR
                        窓1.FileListBox1.Refresh()
                    Case 2
                        窓2.FileListBox1.Path = WDIR
                        窓2.FileListBox1.Refresh()
                End Select
                Exit Sub
            End If
        Else
            If ISBF > 0 Then
                MsgBox("このフォルダには「isb」が作成されてます。「ImagesTAB」から削除してください。")
            End If
            Exit Sub
        End If

        Exit Sub

err_catch:
        MsgBox("[ファイル削除]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub


    End Sub


    ''' <summary>
    ''' Copies the files on the clipboard into the FileListBox1 folder of 窓1 or 窓2, but only when
    ''' ファイルコピー has set FILECOPYA to "CLIPBOARD" and the clipboard still holds a file list. For each
    ''' name clash the user chooses to overwrite, to save a numbered copy, or to skip the file.
    ''' </summary>
    Public Sub ファイル貼付FILE(窓NO As Integer)
        Dim WFROM As String
        Dim WTODIR As String
        Dim WFCNT As Integer
        Dim WFBASE As String
        Dim WFNAME As String
        Dim WFPATH As String
        Dim RET As Integer

        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer
        Dim W4 As String
        Dim W5 As String
        Dim W6 As String
        Dim W7 As Integer
        Dim W8 As Integer
        Dim W9 As String

        Dim WEXT As String
        Dim WNAME As String
        Dim WRETNAME As String

        On Error GoTo err_catch

        WFROM = ""
        WTODIR = ""
        WFPATH = ""
        W9 = ""

        Dim WFC As System.Collections.Specialized.StringCollection

        If FILECOPYA = "CLIPBOARD" Then
            If Clipboard.ContainsFileDropList = True Then
                Select Case 窓NO
                    Case 1
                        WTODIR = 窓1.FileListBox1.Path
                    Case 2
                        WTODIR = 窓2.FileListBox1.Path
                End Select

                WFC = Clipboard.GetFileDropList()
                Dim file As String
                For Each file In WFC
                    WFPATH = file
                    WFBASE = WFPATH
                    WFCNT = 0
                    ' Only a backslash counts as a separator here, so the file name is the text
                    ' after the last one.
                    For W2 = 1 To Len(WFBASE)
                        If Mid(WFBASE, W2, 1) = "\" Then
                            WFCNT = W2
                        End If
                    Next
                    WFNAME = Right(WFBASE, Len(WFBASE) - WFCNT)

                    If Dir(WTODIR & "\" & WFNAME, FileAttribute.Normal) = WFNAME Then
                        ' Yes deletes the existing target first, then copies the source file in
                        ' its place.
                        If MsgBox("貼付先に同名ファイルが存在します。上書きしますか。", MsgBoxStyle.YesNo) = vbYes Then
                            IO.File.Delete(WTODIR & "\" & WFNAME)
                            FileCopy(WFPATH, WTODIR & "\" & WFNAME)
                        Else
                            If MsgBox("別名保存(後に追番をつけて保存)しますか。", MsgBoxStyle.OkCancel) = vbOK Then
                                WFCNT = 0
                                ' Splits at the last dot: W4 is the stem and W9 is the extension
                                ' with its dot.
                                For W2 = 1 To Len(WFNAME)
                                    If Mid(WFNAME, W2, 1) = "." Then
                                        WFCNT = W2
                                    End If
                                Next

                                W4 = Left(WFNAME, WFCNT - 1)
                                W9 = Right(WFNAME, Len(WFNAME) - WFCNT + 1)

                                WFCNT = 0
                                W3 = 0
                                ' Tries stem_1, stem_2 and so on: "a.jpg" with a_1.jpg present
                                ' gives a_2.jpg. Unlike NEWFNAME, this ignores a numeric suffix
                                ' the name already has and checks only the exact casing.
                                Do While W3 = 0
                                    WFCNT = WFCNT + 1
                                    If Dir(WTODIR & "\" & W4 & "_" & WFCNT & W9, FileAttribute.Normal) <> W4 & "_" & WFCNT & W9 Then
                                        W3 = 1
                                    End If
                                Loop

                                FileCopy(WFPATH, WTODIR & "\" & W4 & "_" & WFCNT & W9)
                            End If
                        End If
                    Else

                        ' With no clash, the file is copied under its own name.
                        FileCopy(WFPATH, WTODIR & "\" & WFNAME)
                    End If

                Next

                Select Case 窓NO
                    Case 1
                        窓1.FileListBox1.Path = WTODIR
                        窓1.FileListBox1.Refresh()
                    Case 2
                        窓2.FileListBox1.Path = WTODIR
                        窓2.FileListBox1.Refresh()
                End Select
            End If
        End If

        Exit Sub

err_catch:
        MsgBox("[ファイル貼付FILE]ERROR")
        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Renames one file, taken either from the FileListBox1 selection (MODE 0) or from the first
    ''' BUFF row marked in column 8 (MODE 1). It refuses when more than one item is selected. In
    ''' MODE 1 it also renames the matching .ctg file and updates the BUFF row.
    ''' </summary>
    Public Sub ファイル名変更(窓NO As Integer, MODE As Integer)
        Dim WFMSG As String

        Dim WFROMDIR As String
        Dim WTODIR As String
        Dim WFBASE As String
        Dim WFROM As String
        Dim WTO As String
        Dim WLPC As Integer
        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer
        Dim W4 As String
        Dim w14 As Integer
        Dim LFNAME2 As String
        Dim LFNAME3 As String
        Dim LFEXT As String

        Dim LFEXT2 As String

        Dim OLDCNT As Integer

        Dim IFNO As Integer
        Dim ITNO As Integer

        On Error GoTo err_catch

        WFMSG = ""
        WTODIR = ""

        OLDCNT = 0

        ' WLPC is the number of selected items: the selected entries of FileListBox1 in MODE 0,
        ' the INSEL counter in MODE 1.
        Select Case MODE
            Case 0
                Select Case 窓NO
                    Case 1
                        WLPC = 窓1.FileListBox1.SelectedItems.Count
                    Case 2
                        WLPC = 窓2.FileListBox1.SelectedItems.Count
                End Select
            Case 1
                Select Case 窓NO
                    Case 1
                        WLPC = 窓1.INSEL
                    Case 2
                        WLPC = 窓2.INSEL
                End Select
        End Select
        WFROM = ""
        WFROMDIR = ""
        WTODIR = ""
        If WLPC > 1 Then
            MsgBox("ファイル名変更は1件ずつ選択実行して下さい。")
            Exit Sub
        End If

        名前入力.Text = "ファイル名(変更)入力"

        Select Case MODE
            Case 0
                Select Case 窓NO
                    Case 1
                        FNAME = 窓1.FileListBox1.SelectedItems(0)
                        WTODIR = 窓1.FileListBox1.Path
                        WFROMDIR = WTODIR
                        WFROM = 窓1.FileListBox1.SelectedItems(0)
                    Case 2
                        FNAME = 窓2.FileListBox1.SelectedItems(0)
                        WTODIR = 窓2.FileListBox1.Path
                        WFROMDIR = WTODIR
                        WFROM = 窓2.FileListBox1.SelectedItems(0)
                End Select
            Case 1
                Select Case 窓NO
                    Case 1
                        ' Finds the first row whose column 8 is above 0. Column 16 gives the
                        ' ListBox4 index of the target folder, and column 17 gives the index of
                        ' the folder the file is in now.
                        For W1 = 0 To 窓1.BUFF.Rows.Count - 1
                            If 窓1.BUFF(8, W1).Value > 0 Then
                                Exit For
                            End If
                        Next
                        OLDCNT = W1
                        FNAME = 窓1.BUFF(3, W1).Value
                        IFNO = 窓1.BUFF(16, W1).Value
                        ITNO = 窓1.BUFF(17, W1).Value
                        WTODIR = 窓1.ListBox4.Items(IFNO)
                        WFROMDIR = 窓1.ListBox4.Items(ITNO)
                        WFROM = 窓1.BUFF(3, W1).Value
                    Case 2
                        For W1 = 0 To 窓2.BUFF.Rows.Count - 1
                            If 窓2.BUFF(8, W1).Value > 0 Then
                                Exit For
                            End If
                        Next
                        OLDCNT = W1
                        FNAME = 窓2.BUFF(3, W1).Value
                        IFNO = 窓2.BUFF(16, W1).Value
                        ITNO = 窓2.BUFF(17, W1).Value
                        WTODIR = 窓2.ListBox4.Items(IFNO)
                        WFROMDIR = 窓2.ListBox4.Items(ITNO)
                        WFROM = 窓2.BUFF(3, W1).Value
                End Select
        End Select

        ' WTO is the old name without its four-character extension; it is used to find the old
        ' .ctg file.
        WTO = Left$(WFROM, Len(WFROM) - 4)

        FMODE = 0
        名前入力.INPF = 0

        Do While FMODE = 0
            Select Case 窓NO
                Case 1
                    名前入力.Location = New Point(窓1.Left + 窓1.Width / 2 - 名前入力.Width / 2, 窓1.Top + 窓1.Height / 2 - 名前入力.Height / 2)
                Case 2
                    名前入力.Location = New Point(窓2.Left + 窓2.Width / 2 - 名前入力.Width / 2, 窓2.Top + 窓2.Height / 2 - 名前入力.Height / 2)
            End Select
            名前入力.ShowDialog()
            Select Case FMODE
                Case 1
                Case 2
                    ' The clash test uses the target folder WTODIR, which in MODE 1 can differ
                    ' from the source folder.
                    If Dir(WTODIR & "\" & FNAME, FileAttribute.Normal) = FNAME Then
                        MsgBox("フォルダ[" & FNAME & "]が既に存在します。再入力して下さい。")
                        FMODE = 0
                    Else
                        If MsgBox("ファイル名[" & WFROM & "] --> [" & FNAME & "]変更します。", MsgBoxStyle.OkCancel) = vbOK Then
                            ' The file is copied with overwrite and then the original deleted,
                            ' instead of moved, so it can go to another folder; if the copy fails,
                            ' the original stays.
                            IO.File.Copy(WFROMDIR & "\" & WFROM, WTODIR & "\" & FNAME, True)
                            IO.File.Delete(WFROMDIR & "\" & WFROM)
                            If MODE > 0 Then
                                WFBASE = Left(FNAME, Len(FNAME) - 4)
                                ' A plain folder (no ISVCatalog) keeps its catalog in the work folder.
                                W4 = "\ISVCatalog"
                                ' When the source folder has an ISVCatalog subfolder, the catalog
                                ' goes to WTODIR\ISVCatalog, which must exist; otherwise the
                                ' catalog is renamed inside WORKDIR(窓NO).
                                If Dir(WFROMDIR & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                                    IO.File.Copy(WFROMDIR & "\ISVCatalog\" & WTO & ".ctg", WTODIR & "\ISVCatalog\" & WFBASE & ".ctg", True)
                                    IO.File.Delete(WFROMDIR & "\ISVCatalog\" & WTO & ".ctg")
                                Else
                                    W4 = WORKDIR(窓NO)
                                    IO.File.Copy(W4 & "\" & WTO & ".ctg", W4 & "\" & WFBASE & ".ctg", True)
                                    IO.File.Delete(W4 & "\" & WTO & ".ctg")
                                End If
                            End If
                            Select Case 窓NO
                                Case 1
                                    窓1.FileListBox1.Path = WTODIR
                                    窓1.FileListBox1.Refresh()
                                    ' Column 12 becomes either "\ISVCatalog\name.ctg", relative to
                                    ' the folder, or a full path in the work folder. Column 8 is
                                    ' cleared, INSEL drops by one, and column 17 is set equal to
                                    ' column 16 because the file now sits in the target folder.
                                    If MODE > 0 Then
                                        窓1.BUFF(3, OLDCNT).Value = FNAME
                                        窓1.BUFF(12, OLDCNT).Value = W4 & "\" & WFBASE & ".ctg"
                                        窓1.BUFF(8, OLDCNT).Value = 0
                                        窓1.INSEL -= 1
                                        窓1.BUFF(17, OLDCNT).Value = 窓1.BUFF(16, OLDCNT).Value
                                        窓1.画像表示(0)
                                    End If
                                Case 2
                                    窓2.FileListBox1.Path = WTODIR
                                    窓2.FileListBox1.Refresh()
                                    If MODE > 0 Then
                                        窓2.BUFF(3, OLDCNT).Value = FNAME
                                        窓2.BUFF(12, OLDCNT).Value = W4 & "\" & WFBASE & ".ctg"
                                        窓2.BUFF(8, OLDCNT).Value = 0
                                        窓2.INSEL -= 1
                                        窓2.BUFF(17, OLDCNT).Value = 窓2.BUFF(16, OLDCNT).Value
                                        窓2.画像表示(0)
                                    End If
                            End Select
                        End If
                    End If
            End Select
        Loop

        Exit Sub

err_catch:
        MsgBox("[ファイル名変更]ERROR")

        MsgBox(Err.Number & " " & Err.Description)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Puts the paths of the files selected in FileListBox1 of 窓1 or 窓2 on the clipboard through
    ''' FILELIST_CLIPBOARD, then starts IMGDSP3.exe from PRGDIR with the argument "CLIPBOARD". With
    ''' no selection, the clipboard is only cleared.
    ''' </summary>
    Public Sub 選択画像表示(窓NO As Integer)

        Dim WFPATH As String

        Clipboard.Clear()
        Dim W As System.Collections.Specialized.StringCollection
        W = New System.Collections.Specialized.StringCollection()
        Dim W1 As Integer
        Dim WCNT As Integer

        WCNT = 0
        Select Case 窓NO
            Case 1
                WCNT = 窓1.FileListBox1.SelectedItems.Count
            Case 2
                WCNT = 窓2.FileListBox1.SelectedItems.Count
        End Select

        For W1 = 0 To WCNT - 1
            Select Case 窓NO
                Case 1
                    WFPATH = 窓1.FileListBox1.SelectedItems(W1)
                    W.Add(窓1.FileListBox1.Path & "\" & WFPATH)
                Case 2
                    WFPATH = 窓2.FileListBox1.SelectedItems(W1)
                    W.Add(窓2.FileListBox1.Path & "\" & WFPATH)
            End Select
        Next

        If W.Count > 0 Then
            FILELIST_CLIPBOARD(W)
            ' The clipboard is filled before the process starts.
            System.Diagnostics.Process.Start(PRGDIR & "\IMGDSP3.exe", "CLIPBOARD")
        End If

    End Sub

    ''' <summary>
    ''' Counts the runs of equal "C02" values down the BUFF grid of 窓1 or 窓2 and stores the count in
    ''' BLKCNT. For folders of kind 0 or 1 it also renumbers the runs 1, 2, 3 in order, so "C02"
    ''' values 5, 5, 9, 2 become 1, 1, 2, 3 with BLKCNT 3.
    ''' </summary>
    Public Sub BUFFBLK初期割当(窓NO As Integer)
        Dim W1 As Integer
        Dim WCNO As Integer
        Dim WBLKC As Integer

        WCNO = 0
        WBLKC = 0

        WBLKC = 0

        Select Case 窓NO
            Case 1
                ' WBLKC starts at 0, so leading rows whose "C02" is 0 open no block: 0, 0, 4
                ' becomes 0, 0, 1 with BLKCNT 1. Equal values that are not next to each other
                ' count as separate blocks.
                For W1 = 0 To 窓1.BUFF.Rows.Count - 1
                    If DIRF(窓NO) < 2 Then
                        If WBLKC <> 窓1.BUFF("C02", W1).Value Then
                            WBLKC = 窓1.BUFF("C02", W1).Value
                            WCNO = WCNO + 1
                            窓1.BUFF("C02", W1).Value = WCNO
                        Else
                            窓1.BUFF("C02", W1).Value = WCNO
                        End If
                    Else
                        ' Kinds 2 and 3 keep their stored numbers; the runs are only counted.
                        If WBLKC <> 窓1.BUFF("C02", W1).Value Then
                            WBLKC = 窓1.BUFF("C02", W1).Value
                            WCNO = WCNO + 1
                        End If
                    End If

                Next
                窓1.BLKCNT = WCNO

            Case 2
                For W1 = 0 To 窓2.BUFF.Rows.Count - 1
                    If DIRF(窓NO) < 2 Then

                        If WBLKC <> 窓2.BUFF("C02", W1).Value Then
                            WBLKC = 窓2.BUFF("C02", W1).Value
                            WCNO = WCNO + 1
                            窓2.BUFF("C02", W1).Value = WCNO
                        Else
                            窓2.BUFF("C02", W1).Value = WCNO
                        End If
                    Else
                        If WBLKC <> 窓2.BUFF("C02", W1).Value Then
                            WBLKC = 窓2.BUFF("C02", W1).Value
                            WCNO = WCNO + 1
                        End If

                    End If

                Next
                窓2.BLKCNT = WCNO
        End Select

    End Sub

    ''' <summary>
    ''' Copies or moves CNT selected entries from the other object's BUFF into the BKBUFF of 窓NO:
    ''' for 窓NO 1 the source is 窓2, and for 2 it is 窓1. Each entry's image file and .ctg file are
    ''' copied into the target folder under a free name. With WMDCOPY 0, the source cells are zeroed
    ''' and the source files deleted.
    ''' </summary>
    Public Sub 他SELtoBKBUF(CNT As Integer, MODE As Integer, 窓NO As Integer)
        Dim LFNAME As String
        Dim LFNAME1 As String
        Dim LFEXT As String
        Dim W1 As Integer
        Dim W2 As Integer
        Dim W3 As Integer
        Dim W4 As String
        Dim W5 As String
        Dim W6 As String

        Dim L01 As Integer
        Dim L02 As Integer
        Dim IFNO As Integer
        Dim ITNO As Integer
        Dim FDIRN As String
        Dim WCTGF As String
        Dim WCTGT As String
        Dim FOLDF As Integer
        Dim WMDCOPY As Integer
        Dim WCNT As Integer

        Select Case 窓NO
            Case 1
                窓1.PROCBAR.Visible = True
                窓1.PROCBAR.Value = 0
                WCNT = CNT
                WMDCOPY = 窓1.WMDCOPY
            Case 2
                窓2.PROCBAR.Visible = True
                窓2.PROCBAR.Value = 0
                WCNT = CNT
                WMDCOPY = 窓2.WMDCOPY
        End Select

        W6 = ""

        For W1 = 0 To CNT - 1

            Select Case 窓NO
                Case 1
                    窓1.PROCBAR.Value = Int(W1 / WCNT * 100)
                Case 2
                    窓2.PROCBAR.Value = Int(W1 / WCNT * 100)
            End Select

            Select Case 窓NO
                Case 1
                    窓1.BKBUFF.Rows.Add()
                    窓1.BKBUFF.Rows(窓1.BKBUFFC).HeaderCell.Value = 窓1.BKBUFFC.ToString()
                    ' The source row is the one whose "C08" equals W1 + 1, so the selected rows
                    ' must be numbered 1 to CNT in that column.
                    For L02 = 0 To 窓2.BUFF.Rows.Count - 1
                        If 窓2.BUFF("C08", L02).Value = W1 + 1 Then
                            Exit For
                        End If
                    Next
                    IFNO = 窓2.BUFF(17, L02).Value
                    W5 = 窓2.BUFF(3, L02).Value
                    FDIRN = 窓2.ListBox4.Items(IFNO)
                    ' Target folder index: 0 for an empty grid, column 16 of the last row when
                    ' SELNC is negative, otherwise column 16 of the row that BBTBL "T02" names at
                    ' BADR1 + SELNC.
                    If 窓1.BUFF.Rows.Count() = 0 Then
                        ITNO = 0
                    Else
                        If SELNC(窓NO) < 0 Then
                            W2 = 窓1.BUFF(16, 窓1.BUFF.Rows.Count - 1).Value
                            ITNO = W2
                        Else
                            W2 = 窓1.BBTBL("T02", 窓1.BADR1 + SELNC(窓NO)).Value
                            ITNO = 窓1.BUFF(16, W2).Value
                        End If
                    End If

                    ' Copies columns 0 to 17. A move zeroes each source cell right after it is
                    ' copied.
                    For W3 = 0 To 17
                        窓1.BKBUFF(W3, 窓1.BKBUFFC).Value = 窓2.BUFF(W3, L02).Value
                        If WMDCOPY = 0 Then
                            窓2.BUFF(W3, L02).Value = 0
                        End If
                    Next

                    ' FDIR and FNAME are the shared globals, so after this routine they point at
                    ' the last copied file.
                    FDIR = 窓1.ListBox4.Items(ITNO)
                    FNAME = 窓1.BKBUFF(3, 窓1.BKBUFFC).Value
                    ' A name that already exists in the target folder is replaced by the next free
                    ' base_N name.
                    If FNAMECHK(FDIR, FNAME) > 0 Then
                        FNAME = NEWFNAME(FDIR, FNAME)
                    End If

                    W4 = Left(FNAME, Len(FNAME) - 4)
                    W6 = Right(FNAME, 4)
                    LFNAME1 = Left(W5, Len(W5) - 4)

                    FileCopy(FDIRN & "\" & W5, FDIR & "\" & FNAME)
                    ' A plain folder (no ISVCatalog) keeps its catalog in its pane's work folder.
                    WCTGF = FDIRN & "\ISVCatalog"
                    ' The .ctg file comes from the source folder's ISVCatalog, otherwise from
                    ' WORKDIR(2). It goes to the target's ISVCatalog, otherwise to WORKDIR(1). The
                    ' 窓NO 2 branch swaps the two work folders.
                    If Dir(WCTGF, FileAttribute.Directory) <> "ISVCatalog" Then WCTGF = WORKDIR(2)
                    WCTGT = "\ISVCatalog"
                    If Dir(FDIR & WCTGT, FileAttribute.Directory) = "ISVCatalog" Then
                        FileCopy(WCTGF & "\" & LFNAME1 & ".ctg", FDIR & WCTGT & "\" & W4 & ".ctg")
                    Else
                        WCTGT = WORKDIR(1)
                        FileCopy(WCTGF & "\" & LFNAME1 & ".ctg", WCTGT & "\" & W4 & ".ctg")
                    End If
                    窓1.BKBUFF(2, 窓1.BKBUFFC).Value = 20000 + 窓1.BKBUFF(2, 窓1.BKBUFFC).Value
                    窓1.BKBUFF(3, 窓1.BKBUFFC).Value = FNAME
                    窓1.BKBUFF(12, 窓1.BKBUFFC).Value = WCTGT & "\" & W4 & ".ctg"
                    窓1.BKBUFF(16, 窓1.BKBUFFC).Value = ITNO
                    窓1.BKBUFF(17, 窓1.BKBUFFC).Value = ITNO

                    ' On a move, the source image and .ctg file are deleted only after both copies
                    ' have succeeded, because a failed FileCopy raises an error before this point.
                    If WMDCOPY = 0 Then
                        Kill(FDIRN & "\" & W5)
                        Kill(WCTGF & "\" & LFNAME1 & ".ctg")
                    End If

                    For W3 = 0 To 17
                        窓2.BUFF(W3, L02).Style.BackColor = Color.White
                    Next
                    窓1.BKBUFFC = 窓1.BKBUFFC + 1

                Case 2
                    窓2.BKBUFF.Rows.Add()
                    窓2.BKBUFF.Rows(窓2.BKBUFFC).HeaderCell.Value = 窓2.BKBUFFC.ToString()
                    For L02 = 0 To 窓1.BUFF.Rows.Count - 1
                        If 窓1.BUFF("C08", L02).Value = W1 + 1 Then
                            Exit For
                        End If
                    Next
                    IFNO = 窓1.BUFF(17, L02).Value
                    W5 = 窓1.BUFF(3, L02).Value
                    FDIRN = 窓1.ListBox4.Items(IFNO)
                    If 窓2.BUFF.Rows.Count() = 0 Then
                        ITNO = 0
                    Else
                        If SELNC(窓NO) < 0 Then
                            W2 = 窓2.BUFF(16, 窓2.BUFF.Rows.Count - 1).Value
                            ITNO = W2
                        Else
                            W2 = 窓2.BBTBL("T02", 窓2.BADR1 + SELNC(窓NO)).Value
                            ITNO = 窓2.BUFF(16, W2).Value
                        End If
                    End If

                    For W3 = 0 To 17
                        窓2.BKBUFF(W3, 窓2.BKBUFFC).Value = 窓1.BUFF(W3, L02).Value
                        If WMDCOPY = 0 Then
                            窓1.BUFF(W3, L02).Value = 0
                        End If
                    Next

                    FDIR = 窓2.ListBox4.Items(ITNO)
                    FNAME = 窓2.BKBUFF(3, 窓2.BKBUFFC).Value
                    If FNAMECHK(FDIR, FNAME) > 0 Then
                        FNAME = NEWFNAME(FDIR, FNAME)
                    End If

                    W4 = Left(FNAME, Len(FNAME) - 4)
                    W6 = Right(FNAME, 4)
                    LFNAME1 = Left(W5, Len(W5) - 4)

                    FileCopy(FDIRN & "\" & W5, FDIR & "\" & FNAME)
                    ' A plain folder (no ISVCatalog) keeps its catalog in its pane's work folder.
                    WCTGF = FDIRN & "\ISVCatalog"
                    If Dir(WCTGF, FileAttribute.Directory) <> "ISVCatalog" Then WCTGF = WORKDIR(1)
                    WCTGT = "\ISVCatalog"
                    If Dir(FDIR & WCTGT, FileAttribute.Directory) = "ISVCatalog" Then
                        FileCopy(WCTGF & "\" & LFNAME1 & ".ctg", FDIR & WCTGT & "\" & W4 & ".ctg")
                    Else
                        WCTGT = WORKDIR(2)
                        FileCopy(WCTGF & "\" & LFNAME1 & ".ctg", WCTGT & "\" & W4 & ".ctg")
                    End If
                    窓2.BKBUFF(2, 窓2.BKBUFFC).Value = 20000 + 窓2.BKBUFF(2, 窓2.BKBUFFC).Value
                    窓2.BKBUFF(3, 窓2.BKBUFFC).Value = FNAME
                    窓2.BKBUFF(12, 窓2.BKBUFFC).Value = WCTGT & "\" & W4 & ".ctg"
                    窓2.BKBUFF(16, 窓2.BKBUFFC).Value = ITNO
                    窓2.BKBUFF(17, 窓2.BKBUFFC).Value = ITNO

                    If WMDCOPY = 0 Then
                        Kill(FDIRN & "\" & W5)
                        Kill(WCTGF & "\" & LFNAME1 & ".ctg")
                    End If

                    For W3 = 0 To 17
                        窓1.BUFF(W3, L02).Style.BackColor = Color.White
                    Next
                    窓2.BKBUFFC = 窓2.BKBUFFC + 1

            End Select

            ' BKBUFFC is reset to the row count, because each new row is addressed through it.
            Select Case 窓NO
                Case 1
                    窓1.BKBUFFC = 窓1.BKBUFF.Rows.Count
                Case 2
                    窓2.BKBUFFC = 窓2.BKBUFF.Rows.Count
            End Select
        Next

        Select Case 窓NO
            Case 1
                窓1.PROCBAR.Visible = False
            Case 2
                窓2.PROCBAR.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Puts a file list on the clipboard, with the same paths as text, one a line: under Mono
    ''' another process receives only the text.
    ''' </summary>
    Public Sub FILELIST_CLIPBOARD(ByVal W As Collections.Specialized.StringCollection)
        Dim DOB As New DataObject

        DOB.SetFileDropList(W)
        DOB.SetText(String.Join(vbLf, W.Cast(Of String).ToArray()))
        ' The True argument keeps the data on the clipboard after this program exits, so another
        ' process can still read it.
        Clipboard.SetDataObject(DOB, True)
    End Sub

    ''' <summary>
    ''' Returns the text after the last backslash or slash: "C:\Root\System" gives "System". With no
    ''' backslash it returns the whole string, and with a trailing backslash it returns "".
    ''' </summary>
    Public Function LastDIR(ByVal DIR As String) As String
        Dim W1 As Integer
        Dim W2 As Integer
        Dim LDIR As String

        LastDIR = ""
        W2 = 0
        LDIR = ""
        For W1 = 1 To Len(DIR)
            If Mid(DIR, W1, 1) = "\" Or Mid(DIR, W1, 1) = "/" Then
                W2 = W1
            End If
        Next
        ' DIR環境SET cuts the length of this result plus one character from a path to get its
        ' parent.
        If W2 > 0 Then
            LDIR = Right(DIR, Len(DIR) - W2)
        Else
            LDIR = DIR
        End If

        LastDIR = LDIR

    End Function

    ''' <summary>
    ''' Loads the PATNAME table and then the PATDATA table from PRGDIR\Pat.ipe; PRGDIR must already
    ''' be set.
    ''' </summary>
    Public Sub PATDT読込()

        Call DBREAD_PATNAME()

        Call DBREAD_PATDATA()

    End Sub


    ''' <summary>
    ''' Reads every PATNAME row into DBPNAME and DBPUSEF, using the row's first column as the index,
    ''' its second as the name and its third as the flag.
    ''' </summary>
    Public Sub DBREAD_PATNAME()
        'データセットの作成
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PRGDIR & "\Pat.ipe")
        Dim ADP As OleDb.OleDbDataAdapter

        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim row As DataRow
        Dim row1 As DataRow
        Dim W1 As Integer
        Dim W2 As Integer

        command.CommandText = "Select * FROM PATNAME"
        ' Fill opens and closes the connection itself, so no explicit Open is needed.
        ADP.Fill(dataTable1)
        LRS(1) = dataTable1.Rows.Count
        RSF(1) = 1

        W2 = 1
        For Each row1 In dataTable1.Rows
            For W1 = 0 To dataTable1.Columns.Count - 1
                ' The indices come from the data: a value outside 0 to 200 raises an error, and
                ' indices missing from the table keep their old values.
                DBPNAME(row1(0)) = row1(1)
                DBPUSEF(row1(0)) = row1(2)
            Next
            W2 = W2 + 1
        Next

        ' RSF(1) was set to 1 above, so the objects are always disposed here and both slots are
        ' reset.
        If RSF(1) > 0 Then
            dataTable1.Dispose()
            ADP.Dispose()
            command.Dispose()
            connection.Dispose()
            RSF(1) = 0
        End If
        LRS(1) = 0

    End Sub

    ''' <summary>
    ''' Reads every PATDATA row into DBPDT and DBDTA at the index given by its first column, which
    ''' must be 0 to 2000. Columns 2 and 3 go to slots 0 and 1, column 4 goes to DBDTA, and columns
    ''' 5 to 9 go to slots 2 to 6.
    ''' </summary>
    Public Sub DBREAD_PATDATA()
        Dim WITEM As Integer
        Dim WX As Integer

        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PRGDIR & "\Pat.ipe")
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim row As DataRow

        command.CommandText = "Select * FROM PATDATA"
        ADP.Fill(dataTable1)
        LRS(2) = dataTable1.Rows.Count
        RSF(2) = 1

        For Each row In dataTable1.Rows
            WX = row(0)
            WITEM = row(1)

            DBPDT(WX, 0) = row(2)
            DBPDT(WX, 1) = row(3)
            DBDTA(WX) = row(4)
            DBPDT(WX, 2) = row(5)
            DBPDT(WX, 3) = row(6)
            DBPDT(WX, 4) = row(7)
            DBPDT(WX, 5) = row(8)
            DBPDT(WX, 6) = row(9)
        Next

        If RSF(2) > 0 Then
            dataTable1.Dispose()
            ADP.Dispose()
            command.Dispose()
            connection.Dispose()
            RSF(2) = 0
        End If
        LRS(2) = 0


    End Sub


    ''' <summary>
    ''' Replaces FDIR\FNAME with a fresh copy of the file of the same name in PRGDIR, deleting any
    ''' existing file first. The caller must set FDIR and FNAME.
    ''' </summary>
    Public Sub DBCLR_ISB()
        If Dir(FDIR & "\" & FNAME, FileAttribute.Normal) = FNAME Then
            Kill(FDIR & "\" & FNAME)
        End If
        FileCopy(PRGDIR & "\" & FNAME, FDIR & "\" & FNAME)
        RSF(3) = 0
    End Sub

    ''' <summary>
    ''' Converts a value to text and doubles its single quotes so it can sit inside a '...' SQL
    ''' literal: it's becomes it''s.
    ''' </summary>
    Private Function SQLSTR(V As Object) As String
        Dim W1 As String = "" & V
        Return W1.Replace("'", "''")
    End Function


    ''' <summary>
    ''' Writes the state for NO into the BUFF table of FDIR\FNAME: ten rows with ids 1 to 10 from
    ''' WDBPDT(NO), then one row for each BKBUFF row with id = column 0 + 10. DBREAD_ISB reads the
    ''' file back using the same split at id 11.
    ''' </summary>
    Public Sub DBADDNEW_ISB(NO As Integer)
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FDIR & "\" & FNAME)
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim W1 As Integer
        Dim W3 As String

        On Error GoTo err_catch

        connection.Open()

        Select Case NO
            Case 1
                ' Each of these rows fills columns 1, 2 and 5 to 8 from fields 1 to 6 and leaves
                ' the other columns as empty text. Field 0 is not stored, because DBREAD_ISB
                ' rebuilds it from the id.
                For W1 = 0 To 9
                    W3 = "INSERT INTO BUFF VALUES ("
                    W3 = W3 & CStr(W1 + 1) & ", "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 1)) & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 2)) & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 3)) & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 4)) & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 5)) & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 6)) & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "' )"

                    command.CommandText = W3
                    command.ExecuteNonQuery()
                Next

                ' Rows are only added here, so BUFF rows already in the file stay; DBCLR_ISB is
                ' the routine that puts PRGDIR's copy of the file in place.
                For W1 = 0 To 窓1.BKBUFF.Rows.Count - 1
                    W3 = "INSERT INTO BUFF VALUES ("
                    ' + is evaluated before &, so a column 0 value of 3 is stored as id 13. Only
                    ' columns 0 to 14 are saved; DBREAD_ISB fills columns 15 to 17 itself.
                    W3 = W3 & 窓1.BKBUFF(0, W1).Value + 10 & ", "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(1, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(2, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(3, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(4, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(5, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(6, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(7, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(8, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(9, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(10, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(11, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(12, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(13, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓1.BKBUFF(14, W1).Value) & "' )"

                    command.CommandText = W3
                    command.ExecuteNonQuery()
                Next
            Case 2
                For W1 = 0 To 9
                    W3 = "INSERT INTO BUFF VALUES ("
                    W3 = W3 & CStr(W1 + 1) & ", "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 1)) & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 2)) & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 3)) & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 4)) & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 5)) & "', "
                    W3 = W3 & "'" & CStr(WDBPDT(NO, W1, 6)) & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "', "
                    W3 = W3 & "'" & "' )"

                    command.CommandText = W3
                    command.ExecuteNonQuery()
                Next

                For W1 = 0 To 窓2.BKBUFF.Rows.Count - 1
                    W3 = "INSERT INTO BUFF VALUES ("
                    W3 = W3 & 窓2.BKBUFF(0, W1).Value + 10 & ", "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(1, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(2, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(3, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(4, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(5, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(6, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(7, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(8, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(9, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(10, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(11, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(12, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(13, W1).Value) & "', "
                    W3 = W3 & "'" & SQLSTR(窓2.BKBUFF(14, W1).Value) & "' )"

                    command.CommandText = W3
                    command.ExecuteNonQuery()
                Next
        End Select

        connection.Close()

        dataTable1.Dispose()
        ADP.Dispose()
        command.Dispose()
        connection.Dispose()
        RSF(3) = 0
        Exit Sub

' Rows inserted before the error stay in the file. The objects are still disposed and RSF(3) is
' cleared.
err_catch:
        MsgBox("ISB保存に失敗しました。ISBをバックアップから復旧して下さい。")

        connection.Close()

        dataTable1.Dispose()
        ADP.Dispose()
        command.Dispose()
        connection.Dispose()
        RSF(3) = 0

        Exit Sub
    End Sub

    ''' <summary>
    ''' Reads the BUFF table of FDIR\FNAME. Rows with ids 1 to 10 go into WDBPDT(NO, id - 1) and are
    ''' counted into WDBPC and WDBIC. Every other row is appended to the BKBUFF of 窓1 or 窓2 with its
    ''' id less 10, and DNO is stored in columns 16 and 17 of each appended row.
    ''' </summary>
    Public Sub DBREAD_ISB(NO As Integer, DNO As Integer)
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FDIR & "\" & FNAME)
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim row As DataRow

        Dim L01 As Integer
        Dim L02 As Integer
        Dim L03 As Integer
        Dim ITEMC As Integer

        command.CommandText = "Select * FROM BUFF"
        ADP.Fill(dataTable1)
        LRS(3) = dataTable1.Rows.Count
        RSF(3) = 1
        ' ITEMC separates files with fewer columns: up to 10 columns fill only BKBUFF columns 0 to
        ' 8, 14 columns leave column 14 empty, and 15 columns read it.
        ITEMC = dataTable1.Columns.Count

        Select Case NO
            Case 1
                WDBPC(NO) = 0
                WDBIC(NO) = 0
                窓1.BLKEND = 1
                ' New rows are addressed by BKBUFFC, which must equal BKBUFF.Rows.Count on entry;
                ' it is not reset here, so rows are added to what the grid already holds. BLKEND
                ' ends as the third column + 1 of the last appended row, or 1 when no row is
                ' appended.
                For Each row In dataTable1.Rows

                    L01 = row(0)
                    L02 = row(1)
                    L03 = row(2)

                    ' Only the slots present in the file are overwritten, while the two counters
                    ' start from 0 on each call.
                    If L01 < 11 Then
                        WDBPDT(NO, L01 - 1, 0) = L01
                        WDBPDT(NO, L01 - 1, 1) = L02
                        WDBPDT(NO, L01 - 1, 2) = L03
                        WDBPDT(NO, L01 - 1, 3) = row(5)
                        WDBPDT(NO, L01 - 1, 4) = row(6)
                        WDBPDT(NO, L01 - 1, 5) = row(7)
                        WDBPDT(NO, L01 - 1, 6) = row(8)

                        If WDBPDT(NO, L01 - 1, 1) <> 0 Then
                            WDBPC(NO) = WDBPC(NO) + 1
                        End If
                        If WDBPDT(NO, L01 - 1, 2) = 1 Then
                            WDBIC(NO) = WDBIC(NO) + 1
                        End If
                    Else
                        窓1.BKBUFF.Rows.Add()
                        窓1.BKBUFF.Rows(窓1.BKBUFFC).HeaderCell.Value = 窓1.BKBUFFC.ToString()
                        窓1.BKBUFF(0, 窓1.BKBUFFC).Value = L01 - 10
                        窓1.BKBUFF(1, 窓1.BKBUFFC).Value = L02
                        窓1.BKBUFF(2, 窓1.BKBUFFC).Value = L03
                        窓1.BKBUFF(3, 窓1.BKBUFFC).Value = row(3)
                        窓1.BKBUFF(4, 窓1.BKBUFFC).Value = row(4)
                        窓1.BKBUFF(5, 窓1.BKBUFFC).Value = row(5)
                        窓1.BKBUFF(6, 窓1.BKBUFFC).Value = row(6)
                        窓1.BKBUFF(7, 窓1.BKBUFFC).Value = row(7)
                        窓1.BKBUFF(8, 窓1.BKBUFFC).Value = 0
                        If ITEMC > 10 Then
                            窓1.BKBUFF(9, 窓1.BKBUFFC).Value = row(9)
                            窓1.BKBUFF(10, 窓1.BKBUFFC).Value = row(10)
                            窓1.BKBUFF(11, 窓1.BKBUFFC).Value = row(11)
                            窓1.BKBUFF(12, 窓1.BKBUFFC).Value = row(12)
                            窓1.BKBUFF(13, 窓1.BKBUFFC).Value = row(13)
                            If ITEMC = 14 Then
                                窓1.BKBUFF(14, 窓1.BKBUFFC).Value = ""
                            End If
                            If ITEMC = 15 Then
                                窓1.BKBUFF(14, 窓1.BKBUFFC).Value = row(14)
                            End If
                            窓1.BKBUFF(15, 窓1.BKBUFFC).Value = ""
                            窓1.BKBUFF(16, 窓1.BKBUFFC).Value = DNO
                            窓1.BKBUFF(17, 窓1.BKBUFFC).Value = DNO
                        End If
                        窓1.BKBUFFC = 窓1.BKBUFFC + 1
                        窓1.BLKEND = L03 + 1
                    End If
                Next
                ' When the first slot has id 0 or field 1 equal to 0, WISENO(NO) is set to 1 and
                ' PatLoad runs.
                If WDBPDT(NO, 0, 0) = 0 Or WDBPDT(NO, 0, 1) = 0 Then
                    WISENO(NO) = 1
                    窓1.PatLoad()
                End If
            Case 2
                WDBPC(NO) = 0
                WDBIC(NO) = 0
                窓2.BLKEND = 1
                For Each row In dataTable1.Rows

                    L01 = row(0)
                    L02 = row(1)
                    L03 = row(2)

                    If L01 < 11 Then
                        WDBPDT(NO, L01 - 1, 0) = L01
                        WDBPDT(NO, L01 - 1, 1) = L02
                        WDBPDT(NO, L01 - 1, 2) = L03
                        WDBPDT(NO, L01 - 1, 3) = row(5)
                        WDBPDT(NO, L01 - 1, 4) = row(6)
                        WDBPDT(NO, L01 - 1, 5) = row(7)
                        WDBPDT(NO, L01 - 1, 6) = row(8)

                        If WDBPDT(NO, L01 - 1, 1) <> 0 Then
                            WDBPC(NO) = WDBPC(NO) + 1
                        End If
                        If WDBPDT(NO, L01 - 1, 2) = 1 Then
                            WDBIC(NO) = WDBIC(NO) + 1
                        End If
                    Else
                        窓2.BKBUFF.Rows.Add()
                        窓2.BKBUFF.Rows(窓2.BKBUFFC).HeaderCell.Value = 窓2.BKBUFFC.ToString()
                        窓2.BKBUFF(0, 窓2.BKBUFFC).Value = L01 - 10
                        窓2.BKBUFF(1, 窓2.BKBUFFC).Value = L02
                        窓2.BKBUFF(2, 窓2.BKBUFFC).Value = L03
                        窓2.BKBUFF(3, 窓2.BKBUFFC).Value = row(3)
                        窓2.BKBUFF(4, 窓2.BKBUFFC).Value = row(4)
                        窓2.BKBUFF(5, 窓2.BKBUFFC).Value = row(5)
                        窓2.BKBUFF(6, 窓2.BKBUFFC).Value = row(6)
                        窓2.BKBUFF(7, 窓2.BKBUFFC).Value = row(7)
                        窓2.BKBUFF(8, 窓2.BKBUFFC).Value = 0
                        If ITEMC > 10 Then
                            窓2.BKBUFF(9, 窓2.BKBUFFC).Value = row(9)
                            窓2.BKBUFF(10, 窓2.BKBUFFC).Value = row(10)
                            窓2.BKBUFF(11, 窓2.BKBUFFC).Value = row(11)
                            窓2.BKBUFF(12, 窓2.BKBUFFC).Value = row(12)
                            窓2.BKBUFF(13, 窓2.BKBUFFC).Value = row(13)
                            If ITEMC = 14 Then
                                窓2.BKBUFF(14, 窓2.BKBUFFC).Value = ""
                            End If
                            If ITEMC = 15 Then
                                窓2.BKBUFF(14, 窓2.BKBUFFC).Value = row(14)
                            End If
                            窓2.BKBUFF(15, 窓2.BKBUFFC).Value = ""
                            窓2.BKBUFF(16, 窓2.BKBUFFC).Value = DNO
                            窓2.BKBUFF(17, 窓2.BKBUFFC).Value = DNO
                        End If
                        窓2.BKBUFFC = 窓2.BKBUFFC + 1
                        窓2.BLKEND = L03 + 1
                    End If
                Next
                If WDBPDT(NO, 0, 0) = 0 Or WDBPDT(NO, 0, 1) = 0 Then
                    WISENO(NO) = 1
                    窓2.PatLoad()
                End If

        End Select

        If RSF(3) > 0 Then
            dataTable1.Dispose()
            ADP.Dispose()
            command.Dispose()
            connection.Dispose()
            RSF(3) = 0
        End If
        LRS(3) = 0

    End Sub


    Public Sub DBOPEN_IMAGE()
    End Sub

    Public Sub DBCLOSE_IMAGE()
    End Sub

    ''' <summary>
    ''' Loads the DATA record whose INO equals DBF(4, 1) from DBDIR\Image.isd into DBF(4, 1) to
    ''' DBF(4, 15), taking columns 0 to 14 in order. With no match, all 15 slots, INO included,
    ''' become empty text; with several matches, the last row read stays.
    ''' </summary>
    Public Sub DBREAD_IMAGE()
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim row As DataRow
        Dim W1 As Integer

        ' CLng makes the key numeric, so a slot that is not a number raises an error before the
        ' query runs.
        command.CommandText = "Select * FROM DATA WHERE INO=" & CLng(DBF(4, 1))
        ADP.Fill(dataTable1)
        LRS(4) = dataTable1.Rows.Count
        RSF(4) = 1

        If dataTable1.Rows.Count > 0 Then
            For Each row In dataTable1.Rows
                For W1 = 0 To 14
                    DBF(4, W1 + 1) = row(W1)
                Next
            Next
        Else
            For W1 = 0 To 14
                DBF(4, W1 + 1) = ""
            Next
        End If

        If RSF(4) > 0 Then
            dataTable1.Dispose()
            ADP.Dispose()
            command.Dispose()
            connection.Dispose()
            RSF(4) = 0
        End If

    End Sub

    ''' <summary>
    ''' Replaces the DATA record with key DBF(4, 1): it deletes every row with that INO, then
    ''' inserts DBF(4, 1 to 15) as a new row, passing each text slot through SQLSTR.
    ''' </summary>
    Public Sub DBEDIT_IMAGE()
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim W1 As String

        RSF(4) = 1

        command.CommandText = "DELETE FROM DATA WHERE INO=" & CLng(DBF(4, 1))
        ' Both statements run on one open connection without a transaction.
        connection.Open()
        command.ExecuteNonQuery()

        W1 = "INSERT INTO DATA VALUES ("

        W1 = W1 & CLng(DBF(4, 1)) & ", "
        W1 = W1 & "'" & SQLSTR(DBF(4, 2)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 3)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 4)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 5)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 6)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 7)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 8)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 9)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 10)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 11)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 12)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 13)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 14)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 15)) & "' )"

        command.CommandText = W1

        command.ExecuteNonQuery()

        connection.Close()

        dataTable1.Dispose()
        ADP.Dispose()
        command.Dispose()
        connection.Dispose()
        RSF(4) = 0

    End Sub

    ''' <summary>
    ''' Inserts DBF(4, 1 to 15) as a new DATA row without deleting anything first. NEWINO reads the
    ''' next number from NEXTSELNO, which can supply DBF(4, 1).
    ''' </summary>
    Public Sub DBADDNEW_IMAGE()
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim W1 As String

        connection.Open()

        W1 = "INSERT INTO DATA VALUES ("

        W1 = W1 & CLng(DBF(4, 1)) & ", "
        W1 = W1 & "'" & SQLSTR(DBF(4, 2)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 3)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 4)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 5)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 6)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 7)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 8)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 9)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 10)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 11)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 12)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 13)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 14)) & "', "
        W1 = W1 & "'" & SQLSTR(DBF(4, 15)) & "' )"



        command.CommandText = W1

        command.ExecuteNonQuery()

        connection.Close()

        dataTable1.Dispose()
        ADP.Dispose()
        command.Dispose()
        connection.Dispose()
        RSF(4) = 0

    End Sub

    ''' <summary>
    ''' Deletes every DATA row whose INO equals DBF(4, 1).
    ''' </summary>
    Public Sub DBDEL_IMAGE()
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim W1 As String

        W1 = "DELETE FROM DATA WHERE INO=" & CLng(DBF(4, 1))

        command.CommandText = W1

        connection.Open()
        command.ExecuteNonQuery()
        connection.Close()

        dataTable1.Dispose()
        ADP.Dispose()
        command.Dispose()
        connection.Dispose()
        RSF(4) = 0

    End Sub

    Public Sub DBOPEN_NEXT()
    End Sub

    Public Sub DBCLOSE_NEXT()
    End Sub

    Public Sub DBREAD_NEXT()

    End Sub

    ''' <summary>
    ''' Deletes the NEXTSELNO rows whose SEL equals NO.
    ''' </summary>
    Public Sub DBDEL_NEXT(NO As Long)
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable

        RSF(5) = 1

        command.CommandText = "DELETE FROM NEXTSELNO WHERE SEL=" & NO

        connection.Open()
        command.ExecuteNonQuery()
        connection.Close()


        If RSF(5) > 0 Then
            dataTable1.Dispose()
            ADP.Dispose()
            command.Dispose()
            connection.Dispose()
            RSF(5) = 0
        End If

    End Sub


    ''' <summary>
    ''' Returns the first column of the first NEXTSELNO row that Fill returns, or 0 for an empty
    ''' table. It leaves the row count in LRS(5), which NEWINONEXT and NEWINOADD read to decide
    ''' whether to insert.
    ''' </summary>
    Public Function NEWINO() As Long
        Dim connection As OleDb.OleDbConnection
        Dim W1 As String
        Dim ADP As OleDb.OleDbDataAdapter
        Dim row As DataRow

        NEWINO = 0

        connection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable

        command.CommandText = "Select * FROM NEXTSELNO"
        ADP.Fill(dataTable1)
        LRS(5) = dataTable1.Rows.Count
        RSF(5) = 1

        If dataTable1.Rows.Count > 0 Then
            For Each row In dataTable1.Rows
                NEWINO = row(0)
                Exit For
            Next
        End If

        If RSF(5) > 0 Then
            dataTable1.Dispose()
            ADP.Dispose()
            command.Dispose()
            connection.Dispose()
            RSF(5) = 0
        End If

    End Function

    ''' <summary>
    ''' Removes NO from NEXTSELNO and, when LRS(5) from the last NEWINO or NEWINOCHK was under 2,
    ''' inserts NO + 1 into both columns. Example: a table holding only 7 gives NEWINO 7 and LRS(5)
    ''' 1, so NEWINONEXT(7) leaves 8; with 7 and 12 present, LRS(5) is 2 and only 12 remains.
    ''' </summary>
    Public Function NEWINONEXT(NO As Long) As Integer
        Dim W1 As String
        Dim connection As OleDb.OleDbConnection
        Dim ADP As OleDb.OleDbDataAdapter
        Dim dataTable1 As New DataTable

        NEWINONEXT = 0
        connection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)

        RSF(5) = 1
        command.CommandText = "DELETE FROM NEXTSELNO WHERE SEL=" & NO

        connection.Open()
        command.ExecuteNonQuery()

        connection.Close()

        If LRS(5) < 2 Then
            command.CommandText = "INSERT INTO NEXTSELNO VALUES ("
            W1 = "INSERT INTO NEXTSELNO VALUES ("
            W1 = W1 & CStr(NO + 1) & ", "
            W1 = W1 & "'" & CStr(NO + 1) & "')"

            connection.Open()

            command.CommandText = W1

            command.ExecuteNonQuery()
            connection.Close()

        End If


        If RSF(5) > 0 Then
            dataTable1.Dispose()
            ADP.Dispose()
            command.Dispose()
            connection.Dispose()
            RSF(5) = 0
        End If

    End Function

    ''' <summary>
    ''' Inserts NO into both columns of NEXTSELNO when LRS(5) is under 2, without deleting anything.
    ''' </summary>
    Public Function NEWINOADD(NO As Long) As Integer
        Dim W1 As String
        Dim connection As OleDb.OleDbConnection
        Dim ADP As OleDb.OleDbDataAdapter
        Dim dataTable1 As New DataTable

        NEWINOADD = 0
        connection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)

        RSF(5) = 1

        If LRS(5) < 2 Then
            command.CommandText = "INSERT INTO NEXTSELNO VALUES ("
            W1 = "INSERT INTO NEXTSELNO VALUES ("
            W1 = W1 & CStr(NO) & ", "
            W1 = W1 & "'" & CStr(NO) & "')"

            connection.Open()

            command.CommandText = W1

            command.ExecuteNonQuery()
            connection.Close()
        End If


        If RSF(5) > 0 Then
            dataTable1.Dispose()
            ADP.Dispose()
            command.Dispose()
            connection.Dispose()
            RSF(5) = 0
        End If

    End Function

    ''' <summary>
    ''' Counts the DATA rows into LRS(4) and shows the count, then reads the NEXTSELNO row count
    ''' into LRS(5). When DATA is empty, it resets NEXTSELNO to a single row holding 1.
    ''' </summary>
    Public Sub NEWINOCHK()
        Dim connection1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        Dim ADP1 As OleDb.OleDbDataAdapter
        Dim command1 As OleDb.OleDbCommand = connection1.CreateCommand()
        Dim W1 As String
        ADP1 = New OleDb.OleDbDataAdapter(command1)

        Dim connection2 As OleDb.OleDbConnection
        Dim ADP2 As OleDb.OleDbDataAdapter
        Dim command2 As OleDb.OleDbCommand

        Dim dataTable1 As New DataTable
        Dim dataTable2 As DataTable

        Dim row1 As DataRow
        Dim row2 As DataRow

        Dim LINO As Long
        Dim lnono As Long

        command1.CommandText = "Select COUNT(1) AS RCNT FROM DATA "
        ADP1.Fill(dataTable1)

        LRS(4) = 0

        For Each row1 In dataTable1.Rows
            LRS(4) = row1(0)
        Next

        connection1.Close()

        MsgBox("CNT=" & CStr(LRS(4)))

        RSF(4) = 1


        connection2 = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBDIR & "\Image.isd")
        command2 = connection2.CreateCommand()
        ADP2 = New OleDb.OleDbDataAdapter(command2)
        dataTable2 = New DataTable
        command2.CommandText = "Select * FROM NEXTSELNO"
        ADP2.Fill(dataTable2)
        LRS(5) = dataTable2.Rows.Count
        RSF(5) = 1

        lnono = 1

        If LRS(4) > 0 Then
            For LINO = 0 To LRS(4) - 1
                command1.CommandText = "Select * FROM DATA WHERE INO="
            Next
        Else
            ' DELETE * is accepted by Jet SQL and removes every row.
            command2.CommandText = "DELETE * FROM NEXTSELNO"
            connection2.Open()
            command2.ExecuteNonQuery()
            connection2.Close()

            command2.CommandText = "INSERT INTO NEXTSELNO VALUES ("
            W1 = "INSERT INTO NEXTSELNO VALUES ("
            W1 = W1 & CStr(1) & ", "
            W1 = W1 & "'" & CStr(1) & "')"

            connection2.Open()

            command2.CommandText = W1

            command2.ExecuteNonQuery()
            connection2.Close()
        End If


        If RSF(5) > 0 Then
            dataTable2.Dispose()
            ADP2.Dispose()
            command2.Dispose()
            connection2.Dispose()
            RSF(5) = 0
        End If


    End Sub

    Public Sub DBOPEN_LIST(WNO As Integer)
    End Sub

    Public Sub DBCLOSE_LIST()
    End Sub

    ''' <summary>
    ''' The key state of a drag event. Mono's drag events carry KeyState 0, so the keys held are
    ''' taken from ModifierKeys as well: Shift as 4 with the left button 1, Ctrl as 8.
    ''' </summary>
    Public Function DRAGKEYSTATE(ByVal e As DragEventArgs) As Integer
        DRAGKEYSTATE = e.KeyState
        ' With KeyState 0 and both Shift and Ctrl held, the result is 0 Or 5 Or 8 = 13.
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then DRAGKEYSTATE = DRAGKEYSTATE Or 5
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then DRAGKEYSTATE = DRAGKEYSTATE Or 8
    End Function

    ''' <summary>
    ''' A drag source that does not allow the effect chosen but allows Copy (another program) gets
    ''' a copy (MDCOPY 1) instead of a refusal.
    ''' </summary>
    Public Sub DRAGCOPYSET(ByVal e As DragEventArgs)
        ' (AllowedEffect And Effect) <> Effect is true when any bit of the chosen effect is not
        ' allowed. For example, Move (2) against AllowedEffect Copy (1) gives 0, so the effect
        ' becomes Copy.
        If (e.AllowedEffect And e.Effect) <> e.Effect And (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
            e.Effect = DragDropEffects.Copy
            MDCOPY = 1
        End If
    End Sub

End Module
