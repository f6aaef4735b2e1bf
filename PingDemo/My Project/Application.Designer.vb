Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PingDemo.Form1
        End Sub
    End Class
End Namespace
