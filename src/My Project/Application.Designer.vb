Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.全能抽奖软件.Form5
        End Sub
    End Class
End Namespace
