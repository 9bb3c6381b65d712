Namespace My
    Partial Friend Class MyApplication
        Public Sub New()
            Me.SaveMySettingsOnExit = True
            ' Closing Form1 ends the application, and settings are saved on exit.
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            ' Form1 is the startup form that the framework creates.
            Me.MainForm = Global.DifferentialPortCalculator.Form1
        End Sub
    End Class
End Namespace
