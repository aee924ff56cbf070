Public Class frmGRNHelpKeys

    ''' <summary>
    ''' KeyPreview is on, so Escape reaches the form while the TextBox has focus.
    ''' </summary>
    Private Sub frmGRNHelpKeys_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frmGRNHelpKeys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Use the toolbar as source of images list for the menu icon
        Try
            SetZenbevelIcon(Me)
        Catch exc As Exception
            'catching all the exceptions
        End Try

        ' Keeps the caret at the start of the help text.
        TextBox1.SelectionStart = 0
    End Sub
End Class
