Namespace My

    ' The start: the application that My.MyApplication.Main runs opens Form1.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.血糖管理帳.Form1
        End Sub
    End Class
End Namespace
