''' <summary>
''' Lists the keys of the product definition screen (frmDefProduct); its help button opens it.
''' </summary>
Public Class frmProductDefinationKeysHelp

    Private Sub frmProductDefinationKeysHelp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.SelectionStart = 0
    End Sub

    Private Sub frmProductDefinationKeysHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
