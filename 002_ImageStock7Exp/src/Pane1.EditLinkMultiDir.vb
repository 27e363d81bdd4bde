' Handles three menu actions on this form: copying the checked rows of the grid BUFF into
' MAIN.EDITBUFF and opening or refreshing the IMAGEEDIT form; turning the checked images into link
' files that point at the folder chosen in 窓2; and opening the MultiDIR dialog. In BUFF, a value
' above zero in column 8 marks a row as selected, column 3 holds the file name and column 13 the
' link folder. A link conversion passes through the click handler, which validates the selection
' and sets LKTYPE, then the modal LKSEL dialog, then リンク変換EXE. WOPENF entries record whether a
' form has already been shown.
Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

#Region "画像編集へ"
    Private Sub 画像編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像編集ToolStripMenuItem.Click
        Dim ECNT As Integer

        ECNT = 0
        Call MAIN.EDITBUFF全行削除()
        ' The first 18 columns (0 to 17) of every selected row are copied. ECNT counts the copied
        ' rows and also serves as the target row index, which works only because EDITBUFF was
        ' emptied just before.
        For I = 0 To BUFF.Rows.Count - 1
            If BUFF.Item(8, I).Value > 0 Then
                MAIN.EDITBUFF.Rows.Add()
                For J = 0 To 17
                    MAIN.EDITBUFF.Item(J, ECNT).Value = BUFF.Item(J, I).Value
                Next J
                EDIT窓NO = 窓NO
                ECNT = ECNT + 1
            End If
        Next I
        If ECNT > 0 Then
            ' Only the first copied row decides the folder: its column 17 is used as an index into
            ' ListBox4, and EDITDIR takes that path.
            FileListBox2.Path = ListBox4.Items(MAIN.EDITBUFF.Item(17, 0).Value)
            EDITDIR = FileListBox2.Path
        End If
        ' If WOPENF(7) is zero, the editor is shown for the first time and the flag is set;
        ' otherwise DSP is called on the existing form. When nothing was selected, neither
        ' happens.
        If WOPENF(7) = 0 Then
            If ECNT > 0 Then
                IMAGEEDIT.StartPosition = FormStartPosition.CenterScreen
                IMAGEEDIT.Show()
                WOPENF(7) = 1
            End If
        Else
            If ECNT > 0 Then
                IMAGEEDIT.StartPosition = FormStartPosition.CenterScreen
                IMAGEEDIT.DSP()
            End If
        End If
        ' The selection is cleared even when no rows were copied.
        Call 選択解除()
    End Sub

#End Region

#Region "リンク変換ファイル作成EXE"
    Private Sub リンク変換ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リンク変換ToolStripMenuItem.Click
        Dim ND As String
        Dim ECNT As Integer

        ECNT = 0
        ' LKTYPE stays 0 whenever a check fails, which blocks the conversion below. ECNT takes the
        ' values 1 to 4, one for each failed check.
        LKTYPE = 0
        If WOPENF(2) > 0 Then               '窓2で対象フォルダが選択された
            If INSEL > 0 Then               '画像が選択された
                If MDIRF = 0 And 窓2.MDIRF = 0 Then               'マルチフォルダモードでない
                    ' The number of images selected in 窓2 picks the link type: 0 gives 3 (the LKD
                    ' suffix, folder only), 1 gives 1 (LKF), and more than one gives 2 (LKB).
                    Select Case 窓2.INSEL
                        Case 0
                            LKTYPE = 3
                        Case 1
                            LKTYPE = 1
                        Case Else
                            LKTYPE = 2
                    End Select
                    If 窓2.TABP = 1 Then LKTYPE = 3           'タブ選択中の場合強制的にデフォルト
                    ' The direct-subfolder check runs only when PRGMODE is 0.
                    If PRGMODE = 0 Then
                        ' Window 2's path must begin with this folder's path, and the remainder
                        ' must hold exactly one separator ('\' or '/'). For example, C:\A with C:\A\B gives
                        ' "\B" and is accepted, while C:\A\B\C gives two backslashes and C:\AB
                        ' gives none, so both are rejected.
                        If Me.FileListBox1.Path = Microsoft.VisualBasic.Left(窓2.FileListBox1.Path, Len(Me.FileListBox1.Path)) Then
                            ND = Microsoft.VisualBasic.Right(窓2.FileListBox1.Path, Len(窓2.FileListBox1.Path) - Len(Me.FileListBox1.Path))
                            Dim KC As Integer
                            KC = 0
                            For I = 1 To Len(ND)
                                If Mid(ND, I, 1) = "\" Or Mid(ND, I, 1) = "/" Then KC = KC + 1
                            Next I
                            If KC <> 1 Then
                                LKTYPE = 0
                                ECNT = 3
                            End If

                        Else
                            LKTYPE = 0
                            ECNT = 3
                        End If
                        If ECNT > 0 Then
                            MsgBox("リンクは直下フォルダしか指定できません。再度選択して下さい。")
                        End If

                    End If
                    If LKTYPE > 0 Then
                        PNO = 窓NO               'LKSELの前に実行
                        LKSEL.Location = New Point(Me.Left + Me.Width / 2 - LKSEL.Width / 2, Me.Top + Me.Height / 2 - LKSEL.Height / 2)
                        LKSEL.ShowDialog()
                        ' LKTYPE is tested again after the modal dialog closes, so the conversion
                        ' and the clearing of both selections happen only if it is still positive.
                        If LKTYPE > 0 Then
                            Call リンク変換EXE()
                            Call 選択解除()
                            窓2.選択解除()
                        End If
                    End If
                Else
                    ECNT = 4
                    MsgBox("マルチフォルダ(MDIR)モードではリンク変換出来ません。")
                End If
            Else
                ECNT = 2
                MsgBox("リンク変換する画像を選択して下さい。")
            End If
        Else
            ECNT = 1
            MsgBox("窓2でリンク先を選択して下さい。")
        End If
    End Sub

    Public Sub リンク変換EXE()
        DATA変更F = 1
        LKDIR = ""
        ' For example, C:\A with 窓2 at C:\A\B gives LKDIR "\B". A path outside this folder is kept
        ' in full.
        If Me.FileListBox1.Path = Microsoft.VisualBasic.Left(窓2.FileListBox1.Path, Len(Me.FileListBox1.Path)) Then
            LKDIR = Microsoft.VisualBasic.Right(窓2.FileListBox1.Path, Len(窓2.FileListBox1.Path) - Len(Me.FileListBox1.Path))
        Else
            LKDIR = 窓2.FileListBox1.Path
        End If

        ' Only the first selected row of 窓2 counts. For types 1 and 2 its file name is appended,
        ' giving "\B\x.jpg"; type 3 keeps the folder alone.
        For I = 0 To 窓2.BUFF.Rows.Count - 1
            If 窓2.BUFF.Item(8, I).Value > 0 Then
                Select Case LKTYPE
                    Case 1
                        LKDIR = LKDIR & "\" & 窓2.BUFF.Item(3, I).Value
                    Case 2
                        LKDIR = LKDIR & "\" & 窓2.BUFF.Item(3, I).Value
                    Case 3
                        LKDIR = LKDIR
                End Select
                Exit For
            End If
        Next I
        For I = 0 To BUFF.Rows.Count - 1
            If BUFF.Item(8, I).Value > 0 Then         '選択あり
                BUFF.Item(13, I).Value = LKDIR
                Dim FN As String
                Dim FND As String
                Dim FNA As String
                FN = BUFF.Item(3, I).Value
                ' The last three characters are replaced by the suffix, so "cat.jpg" becomes
                ' "cat.LKF".
                FND = Microsoft.VisualBasic.Left(FN, Microsoft.VisualBasic.Len(FN) - 3)
                FNA = ""
                Select Case LKTYPE
                    Case 1
                        FNA = FND & "LKF"
                    Case 2
                        FNA = FND & "LKB"
                    Case 3
                        FNA = FND & "LKD"
                End Select
                ' The rename happens only if no file with the new name exists in this folder.
                ' Otherwise the row keeps its name, but column 13 has already been set.
                If Dir(FileListBox1.Path & "\" & FNA, FileAttribute.Normal) <> FNA Then
                    BUFF.Item(3, I).Value = FNA
                    BUFF.Item(13, I).Value = LKDIR
                    Rename(FileListBox1.Path & "\" & FN, FileListBox1.Path & "\" & BUFF.Item(3, I).Value)
                End If
            End If
        Next I
    End Sub
#End Region

#Region "フォルダマルチ選択 "       '========================================    フォルダマルチ選択
    Private Sub フォルダマルチ選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダマルチ選択ToolStripMenuItem.Click
        Dim MYDIR As String
        If LISTCHK2() = 1 Then
            ' Dir returns the file name only when _ISconfig.isb exists in the first folder of
            ' ListBox2, and multi-folder selection requires that file.
            MYDIR = Dir(ListBox2.Items(0) & "\_ISconfig.isb", FileAttribute.Normal)
            If MYDIR = "_ISconfig.isb" Then                       'IS共通情報が有ればマルチ可能
                Call 処理中表示()
                ' The window number is handed over before the modal dialog opens. After the dialog
                ' closes, the display and status are refreshed while the processing indicator is
                ' still shown.
                MultiDIR.窓NO = 窓NO
                MultiDIR.ShowDialog()
                MDIRDSP設定()
                STATUS表示()
                Call 処理中消去()
            Else
                MsgBox("カタログ保存されてないフォルダです。ISB保存を実施後選択して下さい。")
            End If
        Else
            MsgBox("窓2で選択されているフォルダです。他を選択して下さい。")
        End If
    End Sub

#End Region
End Class
