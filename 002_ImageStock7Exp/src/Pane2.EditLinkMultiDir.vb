' Handles three menu commands: sending the selected rows to the image editor, turning selected
' files into links to the folder shown in 窓1, and opening the multi-folder picker. A row in BUFF
' counts as selected when column 8 is positive, and column 3 holds its file name. The link command
' checks both windows and lets LKSEL choose before it calls リンク変換EXE, which renames files on disk.
' Flags such as WOPENF and LKTYPE, declared outside this class, carry state between these steps.
Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    Private Sub 画像編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像編集ToolStripMenuItem.Click
        Dim A, B As Integer
        B = 0
        ' The buffer is emptied first, so B is both the next free row in EDITBUFF and the count of
        ' rows copied.
        MAIN.EDITBUFF全行削除()
        For A = 0 To BUFF.Rows.Count - 1
            If BUFF.Item(8, A).Value > 0 Then
                MAIN.EDITBUFF.Rows.Add()
                For C = 0 To 17
                    MAIN.EDITBUFF.Item(C, B).Value = BUFF.Item(C, A).Value
                Next
                EDIT窓NO = 窓NO
                B = B + 1
            End If
        Next

        If B > 0 Then
            ' Only the first copied row sets the editor's folder: its column 17 indexes ListBox4,
            ' whose entry is the path.
            FileListBox2.Path = CStr(ListBox4.Items(CInt(MAIN.EDITBUFF.Item(17, 0).Value)))
            EDITDIR = FileListBox2.Path
        End If

        ' WOPENF(7) records whether IMAGEEDIT has been shown. The first time it is shown and
        ' flagged; after that it is only refreshed through DSP.
        If WOPENF(7) = 0 Then
            If B > 0 Then
                IMAGEEDIT.StartPosition = FormStartPosition.CenterScreen
                IMAGEEDIT.Show()
                WOPENF(7) = 1
            End If
        Else
            If B > 0 Then
                IMAGEEDIT.StartPosition = FormStartPosition.CenterScreen
                IMAGEEDIT.DSP()
            End If
        End If
        選択解除()
    End Sub

    Private Sub リンク変換ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リンク変換ToolStripMenuItem.Click
        Dim NA, CHK As String
        Dim ERRF, B As Integer

        LKTYPE = 0

        ERRF = 0
        If WOPENF(1) > 0 Then
            If INSEL > 0 Then
                If MDIRF = 0 And 窓1.MDIRF = 0 Then
                    ' The 窓1 selection picks the type: INSEL 0 gives 3, 1 gives 1, and a higher
                    ' value gives 2. Tab page 1 forces 3.
                    Select Case 窓1.INSEL
                        Case 0 : LKTYPE = 3
                        Case 1 : LKTYPE = 1
                        Case Else : LKTYPE = 2
                    End Select
                    If 窓1.TABP = 1 Then LKTYPE = 3
                    If PRGMODE = 0 Then
                        ' The 窓1 folder must lie directly below this one. For C:\A and C:\A\B the
                        ' remainder is \B, which has one separator and is accepted. C:\A\B\C has
                        ' two and sets ERRF to 3.
                        If FileListBox1.Path = Strings.Left(窓1.FileListBox1.Path, Len(FileListBox1.Path)) Then
                            CHK = Strings.Right(窓1.FileListBox1.Path, Len(窓1.FileListBox1.Path) - Len(FileListBox1.Path))
                            B = 0
                            For A = 1 To Len(CHK)
                                If Mid(CHK, A, 1) = "\" Or Mid(CHK, A, 1) = "/" Then B = B + 1
                            Next
                            If B <> 1 Then
                                LKTYPE = 0
                                ERRF = 3
                            End If
                        Else
                            LKTYPE = 0
                            ERRF = 3
                        End If
                        If ERRF > 0 Then MsgBox("リンクは直下フォルダしか指定できません。再度選択して下さい。")
                    End If
                    If LKTYPE > 0 Then
                        PNO = 窓NO
                        LKSEL.Location = New Point(CInt(Me.Left + Me.Width / 2 - LKSEL.Width / 2), CInt(Me.Top + Me.Height / 2 - LKSEL.Height / 2))
                        LKSEL.ShowDialog()
                        ' LKTYPE is tested again after the modal dialog, and only a positive value
                        ' leads to renaming.
                        If LKTYPE > 0 Then
                            リンク変換EXE()
                            選択解除()
                            窓1.選択解除()
                        End If
                    End If
                Else
                    ERRF = 4
                    MsgBox("マルチフォルダ(MDIR)モードではリンク変換出来ません。")
                End If
            Else
                ERRF = 2
                MsgBox("リンク変換する画像を選択して下さい。")
            End If
        Else
            ERRF = 1
            MsgBox("窓2でリンク先を選択して下さい。")
        End If
    End Sub
    Public Sub リンク変換EXE()
        Dim A, B As Integer
        Dim RA, RB, RC As String
        DATA変更F = 1
        LKDIR = ""
        ' LKDIR is relative to this folder when 窓1 lies under it, and otherwise holds 窓1's full
        ' path.
        If FileListBox1.Path = Strings.Left(窓1.FileListBox1.Path, Len(FileListBox1.Path)) Then
            LKDIR = Strings.Right(窓1.FileListBox1.Path, Len(窓1.FileListBox1.Path) - Len(FileListBox1.Path))
        Else
            LKDIR = 窓1.FileListBox1.Path
        End If
        ' Only the first selected row in 窓1 counts. Types 1 and 2 append its name, so C:\A, C:\A\B
        ' and x.jpg give \B\x.jpg.
        For A = 0 To 窓1.BUFF.Rows.Count - 1
            If 窓1.BUFF.Item(8, A).Value > 0 Then
                Select Case LKTYPE
                    Case 1 : LKDIR = CStr(LKDIR & "\" & 窓1.BUFF.Item(3, A).Value)
                    Case 2 : LKDIR = CStr(LKDIR & "\" & 窓1.BUFF.Item(3, A).Value)
                    Case 3 : LKDIR = LKDIR
                End Select
                Exit For
            End If
        Next
        For A = 0 To BUFF.Rows.Count - 1
            If BUFF.Item(8, A).Value > 0 Then
                BUFF.Item(13, A).Value = LKDIR
                RA = CStr(BUFF.Item(3, A).Value)
                ' The three-character extension is replaced, so pic.jpg becomes pic.LKF, pic.LKB
                ' or pic.LKD.
                RB = Strings.Left(RA, Len(RA) - 3)
                RC = ""
                Select Case LKTYPE : Case 1 : RC = RB + "LKF" : Case 2 : RC = RB + "LKB" : Case 3 : RC = RB + "LKD" : End Select
                ' The row name changes and the file is renamed only when no file already has the
                ' new name. Column 13 is set before this test.
                If Dir(CStr(FileListBox1.Path + "\" + RC)) <> RC Then
                    BUFF.Item(3, A).Value = CStr(RC)
                    BUFF.Item(13, A).Value = CStr(LKDIR)
                    Rename(CStr(FileListBox1.Path + "\" + RA), CStr(FileListBox1.Path & "\" & BUFF.Item(3, A).Value))
                End If
            End If
        Next
    End Sub

    Private Sub フォルダマルチ選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダマルチ選択ToolStripMenuItem.Click
        ' LISTCHK2 must return 1, and ListBox2's first folder must hold _ISconfig.isb, before
        ' MultiDIR opens.
        If LISTCHK2() = 1 Then
            If Dir(CStr(ListBox2.Items(0) & "\_ISconfig.isb")) = "_ISconfig.isb" Then
                処理中表示()
                MultiDIR.窓NO = 窓NO
                MultiDIR.ShowDialog()

                MDIRDSP設定()

                STATUS表示()
                処理中消去()
            Else
                MsgBox("カタログ保存されてないフォルダです。ISB保存を実施後選択して下さい。")
            End If
        Else
            MsgBox("窓1で選択されているフォルダです。他を選択して下さい。")
        End If
    End Sub
End Class
