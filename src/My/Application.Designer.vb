Namespace My

    Partial Friend Class MyApplication

        Public Sub New()
            Me.SaveMySettingsOnExit = True
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            ' Reading My.Settings once registers AutoSaveSettings for the shutdown.
            Dim settings As MySettings = My.Settings
            Me.MainForm = Global.SiusImport.My.Forms.frmMain
        End Sub
    End Class
End Namespace
