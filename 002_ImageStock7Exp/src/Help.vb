Public Class Help

    ''' <summary>
    ''' Clears HDGV and lists the menus of the window that called (窓2 when it is the active
    ''' window, else 窓1; both carry the same menus): every item of MENU1 with its path, then the
    ''' items of MenuPIC, MenuDirB and MenuListB under 編集's 画像, フォルダ and ファイル, which
    ''' open them.
    ''' </summary>
    Public Sub HDGV初期設定()
        HDGV.Rows.Clear()
        If TypeOf Form.ActiveForm Is 窓2 Then
            HDGV追加(窓2.MENU1.Items, "")
            HDGV追加(窓2.MenuPIC.Items, 窓2.編集ToolStripMenuItem.Text & " > " & 窓2.画像ToolStripMenuItem.Text)
            HDGV追加(窓2.MenuDirB.Items, 窓2.編集ToolStripMenuItem.Text & " > " & 窓2.フォルダToolStripMenuItem.Text)
            HDGV追加(窓2.MenuListB.Items, 窓2.編集ToolStripMenuItem.Text & " > " & 窓2.ファイルToolStripMenuItem1.Text)
        Else
            HDGV追加(窓1.MENU1.Items, "")
            HDGV追加(窓1.MenuPIC.Items, 窓1.編集ToolStripMenuItem.Text & " > " & 窓1.画像ToolStripMenuItem.Text)
            HDGV追加(窓1.MenuDirB.Items, 窓1.編集ToolStripMenuItem.Text & " > " & 窓1.フォルダToolStripMenuItem.Text)
            HDGV追加(窓1.MenuListB.Items, 窓1.編集ToolStripMenuItem.Text & " > " & 窓1.ファイルToolStripMenuItem1.Text)
        End If
    End Sub

    ''' <summary>
    ''' One row per menu item (separators left out): the path of the menu it sits in, and its
    ''' text. Submenus follow their item.
    ''' </summary>
    Private Sub HDGV追加(ByVal ITEMS As ToolStripItemCollection, ByVal OYA As String)
        For Each IT As ToolStripItem In ITEMS
            If TypeOf IT Is ToolStripMenuItem Then
                HDGV.Rows.Add(OYA, IT.Text)
                If OYA = "" Then
                    HDGV追加(CType(IT, ToolStripMenuItem).DropDownItems, IT.Text)
                Else
                    HDGV追加(CType(IT, ToolStripMenuItem).DropDownItems, OYA & " > " & IT.Text)
                End If
            End If
        Next
    End Sub
End Class
