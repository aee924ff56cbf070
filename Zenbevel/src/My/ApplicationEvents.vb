Namespace My

    Partial Friend Class MyApplication

        ' An error that no handler of a screen catches shows the program's error box and the program
        ' goes on, as Windows Forms does on Windows (without a handler here Mono ends the program).
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            AddHandler System.Windows.Forms.Application.ThreadException, Sub(objSender, exArgs) ShowErrorMessage(exArgs.Exception.Message)
        End Sub

    End Class

End Namespace
