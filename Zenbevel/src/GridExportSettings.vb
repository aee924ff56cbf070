Imports Zenbevel.Library.Utilities
Imports System.Windows.Forms

Public Class GridExportSettings
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        ' On a form shown with ShowDialog, setting DialogResult closes it and hands OK back to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    Private Sub GridExportSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim hIcon As IntPtr = CType(ModUtlVariables.gobjMyImageListForOperationBar.Images("Zenbevel2"), System.Drawing.Bitmap).GetHicon
            Me.Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
            Try
                DestroyIcon(hIcon)
            Catch ex As EntryPointNotFoundException
                ' Mono has no user32 DestroyIcon; there the handle stays as before.
            End Try

            Me.MaximizeBox = False
            Me.MinimizeBox = False

            ' Esc now acts as btnCancel, so the dialog returns Cancel.
            Me.CancelButton = Me.btnCancel
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
