' Settings form for the folder globals SYSDIR, PRGDIR, DBDIR, IMGDIR and LISTDIR and the names
' P1N–P5N. On load it saves the folder values and DBCHKF, shows everything in text boxes, and
' colours each folder box by its DBERRF flag. Changes are written straight to the globals, not on
' an OK step. Folder choice goes through the DIR指定 dialog, which uses EXTBUF both for input and
' output. On close, the saved copy can undo the folder changes.
Imports System.IO

Public Class 設定
    ''' <summary>
    ''' Only slots 1–5 are used, in the order SYSDIR, PRGDIR, DBDIR, IMGDIR, LISTDIR; Disposed reads
    ''' them back in that same order.
    ''' </summary>
    Dim BACKDIR(10) As String
    ''' <summary>
    ''' DBCHKF as it was when the form opened, so Disposed can tell whether the check flag only
    ''' became nonzero during this session.
    ''' </summary>
    Dim BACKDBCHKF As Integer


    Private Sub 設定_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The prompt is shown only if the DB was usable on open and is not usable now. The restore
        ' copies back the five folders but leaves DBCHKF as it is.
        If DBCHKF > 0 Then
            If BACKDBCHKF = 0 Then
                If MsgBox("選択中のDBは使用出来ません。最初の状態に戻して設定終了しますか?", _
                MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    SYSDIR = BACKDIR(1)
                    PRGDIR = BACKDIR(2)
                    DBDIR = BACKDIR(3)
                    IMGDIR = BACKDIR(4)
                    LISTDIR = BACKDIR(5)
                End If
            End If
        End If
    End Sub

    Private Sub 設定_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DirBackUP()
        TextSet()
        DB設定TEXT色設定()
        BTN1.Select()
    End Sub

    Sub DirBackUP()
        BACKDIR(1) = SYSDIR
        BACKDIR(2) = PRGDIR
        BACKDIR(3) = DBDIR
        BACKDIR(4) = IMGDIR
        BACKDIR(5) = LISTDIR
        BACKDBCHKF = DBCHKF
    End Sub

    Sub TextSet()
        TEXT1.Text = SYSDIR
        TEXT2.Text = PRGDIR
        TEXT3.Text = DBDIR
        TEXT4.Text = IMGDIR
        TEXT5.Text = LISTDIR
        ' For example, DBDIR "D:\DB\Data" shows "D:\DB\Data\Stock" in TEXT6, which has no global
        ' of its own.
        TEXT6.Text = DBDIR & "\Stock"
        PTEXT1.Text = P1N
        PTEXT2.Text = P2N
        PTEXT3.Text = P3N
        PTEXT4.Text = P4N
        PTEXT5.Text = P5N

    End Sub

    Sub DB設定TEXT色設定()
        Dim clr As System.Drawing.Color
        Dim i As Integer


        For i = 0 To 5
            ' A flag of 0 gives Pink and any other value gives DarkSeaGreen. Index i colours
            ' TEXT(i+1), so DBERRF(2)=0 turns TEXT3 pink.
            If DBERRF(i) = 0 Then
                clr = System.Drawing.Color.Pink
            Else
                clr = System.Drawing.Color.DarkSeaGreen
            End If
            Select Case i
                Case 0
                    TEXT1.BackColor = clr
                Case 1
                    TEXT2.BackColor = clr
                Case 2
                    TEXT3.BackColor = clr
                Case 3
                    TEXT4.BackColor = clr
                Case 4
                    TEXT5.BackColor = clr
                Case 5
                    TEXT6.BackColor = clr
            End Select
        Next i
    End Sub


    Private Sub BTN1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN1.Click
        ' EXTBUF carries the dialog title in. After ShowDialog it holds the chosen path, and an
        ' empty string is treated as no choice.
        EXTBUF = "フォルダ指定"
        DIR指定.DirListBox1.Path = TEXT1.Text
        DIR指定.ShowDialog()
        DIR指定.Dispose()
        If Len(EXTBUF) > 0 Then
            SYSDIR = EXTBUF
            ' Order matters: the other folders are worked out from the new SYSDIR first. Then the
            ' boxes are refilled, the DB is checked, and the colours are redrawn from the fresh
            ' DBERRF values.
            DIR環境SET2()
            TextSet()
            DB構成CHECK()
            DB設定TEXT色設定()
        End If
    End Sub

    Private Sub DB構成CHK実行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DB構成CHK実行ToolStripMenuItem.Click
        DB構成CHECK()
        DB設定TEXT色設定()
    End Sub

    Private Sub 空ImageNoCHK実行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 空ImageNoCHK実行ToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Each edit goes to the global at once. TextSet also fires these handlers, which just write
    ''' back the same value.
    ''' </summary>
    Private Sub PTEXT1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PTEXT1.TextChanged
        P1N = PTEXT1.Text
    End Sub

    Private Sub PTEXT2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PTEXT2.TextChanged
        P2N = PTEXT2.Text
    End Sub

    Private Sub PTEXT3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PTEXT3.TextChanged
        P3N = PTEXT3.Text
    End Sub

    Private Sub PTEXT4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PTEXT4.TextChanged
        P4N = PTEXT4.Text
    End Sub

    Private Sub PTEXT5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PTEXT5.TextChanged
        P5N = PTEXT5.Text
    End Sub

    Private Sub 新規DB作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規DB作成ToolStripMenuItem.Click
        Dim fn As String

        EXTBUF = "新規DBフォルダ指定"
        DIR指定.DirListBox1.Path = TEXT1.Text
        DIR指定.ShowDialog()
        DIR指定.Dispose()
        If Len(EXTBUF) > 0 Then
            名前入力.Text = "新規DB名(作成)入力"
            FNAME = ""
            FMODE = 0
            名前入力.INPF = 0
            ' FMODE 1 leaves the loop without creating anything. FMODE 2 tries the name, and
            ' resetting it to 0 asks again. If the folder is created or the creation is cancelled,
            ' FMODE stays 2 and the loop ends.
            Do While FMODE = 0
                名前入力.Location = New Point(Cursor.Position.X, Cursor.Position.Y)
                名前入力.ShowDialog()

                Select Case FMODE
                    Case 1
                        Exit Do
                    Case 2
                        fn = EXTBUF & "\" & FNAME
                        ' Dir returns the matching entry's name, which is compared
                        ' case-insensitively with FNAME. A match means a folder or file of that
                        ' name is already there.
                        If StrComp(Dir(fn, FileAttribute.Directory), FNAME, CompareMethod.Text) = 0 Then
                            MsgBox("フォルダ[" & FNAME & "]が既に存在します。再入力して下さい。")
                            FMODE = 0
                        Else
                            If MsgBox("新規DBフォルダ[" & fn & "]を作成します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                                Dim newDir As DirectoryInfo
                                System.IO.Directory.CreateDirectory(fn)
                                System.IO.Directory.CreateDirectory(fn & "\System")
                                System.IO.Directory.CreateDirectory(fn & "\Data")
                                System.IO.Directory.CreateDirectory(fn & "\Data\Image")
                                System.IO.Directory.CreateDirectory(fn & "\Data\List")
                                System.IO.Directory.CreateDirectory(fn & "\Data\Stock")
                                newDir = New DirectoryInfo(fn & "\Data\Stock")
                                ' Adds the Hidden attribute to the Stock folder and keeps its
                                ' other attributes.
                                newDir.Attributes = newDir.Attributes Or FileAttributes.Hidden
                                System.IO.Directory.CreateDirectory(fn & "\Data\Stock\0000000")
                                ' The System folder gets copies of the config, executables, DLL,
                                ' image and pattern files from PRGDIR. FileCopy fails if any
                                ' source file is missing from PRGDIR.
                                FileCopy(PRGDIR & "\_ISconfig.isb", fn & "\System\_ISconfig.isb")
                                FileCopy(PRGDIR & "\ImageStock.exe", fn & "\System\ImageStock.exe")
                                FileCopy(PRGDIR & "\IMGDSP3.exe", fn & "\System\IMGDSP3.exe")
                                FileCopy(PRGDIR & "\Interop.DAO.dll", fn & "\System\Interop.DAO.dll")
                                FileCopy(PRGDIR & "\NON.JPG", fn & "\System\NON.JPG")
                                FileCopy(PRGDIR & "\Pat.ipe", fn & "\System\Pat.ipe")
                            End If
                        End If
                End Select
            Loop
        End If
    End Sub
End Class
