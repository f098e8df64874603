Namespace My

    ' The program's start: the application framework runs LicenseChecker.RunStartup, then shows the main window.
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Global.Charting.LicenseChecker.RunStartup()
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My.Forms.PASSFrm
        End Sub

    End Class

End Namespace
