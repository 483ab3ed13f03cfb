Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.App.Simulation.CloudForm
        End Sub
    End Class
End Namespace
