''' <summary>
''' Only フォルダ画像作成ToolStripMenuItem_Click in 窓1 and 窓2 opens this form (with LINKDIR set),
''' and no menu item is joined to those handlers, so it holds nothing.
''' </summary>
Public Class LIMGMAKE

End Class
