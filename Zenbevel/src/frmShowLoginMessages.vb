''' <summary>
''' Closes itself when Label1 is clicked, and a double-click on the message text runs the MDI
''' parent's ShopMessagesToolStripMenuItem_Click handler.
''' </summary>
Public Class frmShowLoginMessages

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        Me.Close()
    End Sub

    Private Sub txtMessages_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMessages.DoubleClick
        Try
            ' If MdiParent is Nothing or not an MDIParent1, this line throws and the Catch resets
            ' the cursor and shows the message.
            CType(Me.MdiParent, MDIParent1).ShopMessagesToolStripMenuItem_Click(Nothing, Nothing)
        Catch ex As Exception
            MDIParent1.Cursor = Cursors.Default
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

End Class
