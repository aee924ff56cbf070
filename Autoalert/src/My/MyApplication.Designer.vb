Option Strict On
Option Explicit On


Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = false
            Me.EnableVisualStyles = true
            Me.SaveMySettingsOnExit = true
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateMainForm()
            ' "Autoalert.exe /connection" opens the connection settings screen (Form1) instead of the mailer.
            If Me.CommandLineArgs.Contains("/connection") Then Me.MainForm = Global.Autoalert.Form1 Else Me.MainForm = Global.Autoalert.SendE_Mails
        End Sub
    End Class
End Namespace
