Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.App.CloudForm
        End Sub
    End Class
End Namespace
