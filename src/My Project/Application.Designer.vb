Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.M3USync.FormMain
        End Sub
    End Class
End Namespace
