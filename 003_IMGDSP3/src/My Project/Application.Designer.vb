Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.IMGDSP3.MAIN
        End Sub
    End Class
End Namespace
