Namespace My

    ' The start: the application framework shows frmMain as the main form.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.HiddenDeviceManager.frmMain
        End Sub

    End Class

End Namespace
