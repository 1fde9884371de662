Namespace My

    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            ' Reading My.Settings once registers AutoSaveSettings for the shutdown.
            Dim settings As MySettings = My.Settings
            Me.MainForm = Global.SiusImport.My.Forms.frmMain
        End Sub
    End Class
End Namespace
