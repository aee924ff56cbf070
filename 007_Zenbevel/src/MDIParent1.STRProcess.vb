''' <summary>
''' Screen group P4: the menu item of the STR process screen (see MDIParent1.P4.vb).
''' </summary>
Partial Public Class MDIParent1

    Private Sub AddMenuSTRProcess()
        AddFormMenuItem(mnuStockTransfers, "frmSTRProcess", "Process STR", Function() New frmSTRProcess)
    End Sub

End Class
