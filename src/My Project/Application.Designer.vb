Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EDL2Gema_2021.Form1
        End Sub
    End Class
End Namespace
