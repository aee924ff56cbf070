''' <summary>
''' The menu item of the STR process screen (see MDIParent1.StockTransfers.vb).
''' </summary>
Partial Public Class MDIParent1

    Private Sub AddMenuSTRProcess()
        AddFormMenuItem(mnuStockTransfers, "frmSTRProcess", "Process STR", Function() New frmSTRProcess)
    End Sub

End Class
