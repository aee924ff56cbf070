''' <summary>
''' Help window that puts the caret at the start of TextBox1 on load and closes when Escape is
''' pressed.
''' </summary>
Public Class frmSaleAndReturnKeysHelp

    Private Sub frmSaleAndReturnKeysHelp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.SelectionStart = 0
    End Sub

    Private Sub frmSaleAndReturnKeysHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
