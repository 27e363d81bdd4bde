Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ImageStock7Exp.MAIN
        End Sub
    End Class
End Namespace
