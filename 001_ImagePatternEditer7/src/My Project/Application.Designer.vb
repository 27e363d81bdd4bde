Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ImagePatternEditer7.IPEMAIN
        End Sub
    End Class
End Namespace
