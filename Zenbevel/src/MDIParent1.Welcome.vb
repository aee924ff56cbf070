''' <summary>
''' The welcome screen of the start group. It is kept apart from MDIParent1.Configuration.vb
''' because frmWelcome's shortcuts name screens of every group, so it builds only with all of them.
''' </summary>
Partial Public Class MDIParent1

    Private Sub AddMenuWelcome()
        Dim objItem As New ToolStripMenuItem("Welcome")
        objItem.Name = "mnuWelcome"
        AddHandler objItem.Click, Sub(sender As Object, e As EventArgs) OpenMenuForm(Function() New frmWelcome)
        mnuWindow.DropDownItems.Insert(0, objItem)
        mnuWindow.DropDownItems.Insert(1, New ToolStripSeparator)
    End Sub

    ''' <summary>
    ''' frmWelcome keeps itself maximized behind the other screens.
    ''' </summary>
    Private Sub ShowWelcomeScreen()
        OpenMenuForm(Function() New frmWelcome)
    End Sub

End Class
