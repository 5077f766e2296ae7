Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ObvaNor.FormMain
        End Sub
    End Class
End Namespace
