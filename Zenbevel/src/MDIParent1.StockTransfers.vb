''' <summary>
''' The stock transfers, warehouse and orders screen group: the items of mnuStockTransfers. Each
''' opens its screen as a child of the main window through ShowForm. Screens that another screen
''' opens have no item here.
''' </summary>
Partial Public Class MDIParent1

    Private Sub AddMenuStockTransfers()
        AddMenuSTRProcess()
        AddFormMenuItem(mnuStockTransfers, "frmSTROneToMany", "Single Source - Multiple Destination", Function() New frmSTROneToMany)
        AddFormMenuItem(mnuStockTransfers, "frmMasterSTROneToOne", "STR Single Source - Single Destination", Function() New frmMasterSTROneToOne)
        AddFormMenuItem(mnuStockTransfers, "frmSTRByInvLevel", "STR By Shp Inventory Level", Function() New frmSTRByInvLevel)
        AddFormMenuItem(mnuStockTransfers, "frmStrBySales", "STR By Shop Sales", Function() New frmStrBySales)
        AddFormMenuItem(mnuStockTransfers, "frmSTRSeasonEnd", "Season End Stock Out", Function() New frmSTRSeasonEnd)
        AddFormMenuItem(mnuStockTransfers, "frmSTRTemplate", "STR Template", Function() New frmSTRTemplate)
        AddMenuSeparator(mnuStockTransfers)
        AddFormMenuItem(mnuStockTransfers, "frmWarehouseTransfer", "Warehouse Transfer", Function() New frmWarehouseTransfer)
        AddFormMenuItem(mnuStockTransfers, "frmTransferProudctToShop", "Transfer Product To Shop", Function() New frmTransferProudctToShop)
        AddFormMenuItem(mnuStockTransfers, "frmShopPriorityTemplate", "Shop Priority Template", Function() New frmShopPriorityTemplate)
        AddFormMenuItem(mnuStockTransfers, "frmDispatchManagment", "Dispatch Managment", Function() New frmDispatchManagment)
        AddFormMenuItem(mnuStockTransfers, "frmAdvanceOrdering", "Advance Ordering", Function() New frmAdvanceOrdering)
        AddFormMenuItem(mnuStockTransfers, "frmDispatchAdvanceOrder", "Dispatch Advance Order", Function() New frmDispatchAdvanceOrder)
        AddMenuSeparator(mnuStockTransfers)
        AddFormMenuItem(mnuStockTransfers, "frmRptSTRDetail", "D-12 STR Detail Report", Function() New frmRptSTRDetail)
        AddFormMenuItem(mnuStockTransfers, "frmWareHouseStcokTransferReport", "D-28 Warehouse Stcok Transfer Report", Function() New frmWareHouseStcokTransferReport)
        AddFormMenuItem(mnuStockTransfers, "rptShopInterTransferReport", "E-21 Shop Inter TransferReport", Function() New rptShopInterTransferReport)
        AddFormMenuItem(mnuStockTransfers, "frmRptInTransitStock", "D-01 In Transit Stock", Function() New frmRptInTransitStock)
    End Sub

    ' The Process STR item is added by MDIParent1.STRProcess.vb; without that file in the build
    ' this call is dropped.
    Partial Private Sub AddMenuSTRProcess()
    End Sub

End Class
