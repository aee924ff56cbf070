' Serves as a modal settings dialog that reports the user's choice only through DialogResult:
' Submit sets OK and Cancel sets Cancel. On load it applies the application icon, removes the
' maximize and minimize boxes, and maps Escape to the Cancel button.
Imports Zenbevel.Library.Utilities
Imports System.Windows.Forms

Public Class GridExportSettings
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    Private Sub GridExportSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            SetZenbevelIcon(Me)

            Me.MaximizeBox = False
            Me.MinimizeBox = False

            Me.CancelButton = Me.btnCancel
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
