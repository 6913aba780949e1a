Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Primary_RF.MDIform
        End Sub
    End Class
End Namespace
