''' <summary>
''' The stock audit and inventory screen group: the items of mnuStockAudit. Each opens its screen
''' as a child of the main window through ShowForm. Screens that another screen opens have no item
''' here.
''' </summary>
Partial Public Class MDIParent1

    ''' <summary>
    ''' Fills mnuStockAudit in three blocks: audit and wastage entry, inventory viewers, then coded
    ''' reports. A click only builds the screen through the lambda, so the screen's constructor runs
    ''' on every click. When ShowForm finds a child with the same Name already open, it disposes the
    ''' new copy and brings the open one forward.
    ''' </summary>
    Private Sub AddMenuStockAudit()
        AddFormMenuItem(mnuStockAudit, "frmPhysicalAudit", "Physical Audit", Function() New frmPhysicalAudit)
        AddFormMenuItem(mnuStockAudit, "frmPhysicalAuditReversal", "Physical Audit Reversal", Function() New frmPhysicalAuditReversal)
        AddFormMenuItem(mnuStockAudit, "frmShopStockAudit", "Shop Stock Audit", Function() New frmShopStockAudit)
        AddFormMenuItem(mnuStockAudit, "frmShopWastage", "Shop Wastage", Function() New frmShopWastage)
        AddMenuSeparator(mnuStockAudit)
        AddFormMenuItem(mnuStockAudit, "frmInventoryViewer", "Inventory Viewer", Function() New frmInventoryViewer)
        ' The two D-08 items open different forms with different screen names, so they have
        ' separate rights and separate item Names.
        AddFormMenuItem(mnuStockAudit, "frmShopInventoryMatrix", "D-08 Shop Inventory Matrix", Function() New frmShopInventoryMatrix)
        AddFormMenuItem(mnuStockAudit, "frmInventoryMatrixSnapshot", "D-08 Shop Inventory Matrix (Snapshot)", Function() New frmInventoryMatrixSnapshot)
        AddMenuSeparator(mnuStockAudit)
        AddFormMenuItem(mnuStockAudit, "frmShopAuditing", "B-01 Shop Audit Report", Function() New frmShopAuditing)
        AddFormMenuItem(mnuStockAudit, "frmCrpProductAudit", "B-02 Product Audit Report", Function() New frmCrpProductAudit)
        ' The screen name is used as spelled, so its item is mnuPhysicalAduitReport.
        AddFormMenuItem(mnuStockAudit, "frmPhysicalAduitReport", "B-06 Physical Aduit Report", Function() New frmPhysicalAduitReport)
        AddFormMenuItem(mnuStockAudit, "frmGrdRptBinCard", "B-11 Bin Card Report", Function() New frmGrdRptBinCard)
        ' rptNetInventoryWorth keeps its prefix, giving mnurptNetInventoryWorth. Its A code
        ' matches the accounts reports, but it is added here under mnuStockAudit.
        AddFormMenuItem(mnuStockAudit, "rptNetInventoryWorth", "A-02 Net Inventory Worth Report", Function() New rptNetInventoryWorth)
        AddFormMenuItem(mnuStockAudit, "frmShopInventoryAudit", "D-09 Shop Inventory Audit", Function() New frmShopInventoryAudit)
        AddFormMenuItem(mnuStockAudit, "frmRptBlockProducts", "D-11 Block Products", Function() New frmRptBlockProducts)
        AddFormMenuItem(mnuStockAudit, "frmInventoryAverageCostReport", "D-25 Inventory Average Cost Report", Function() New frmInventoryAverageCostReport)
        AddFormMenuItem(mnuStockAudit, "frmCutSizeReport", "D-27 Cut Size Report", Function() New frmCutSizeReport)
        AddFormMenuItem(mnuStockAudit, "frmRptStockMasterReportForMultiStore", "D-29 Stock Master Report for Multi Store", Function() New frmRptStockMasterReportForMultiStore)
        AddFormMenuItem(mnuStockAudit, "frmInventoryAgeingReport", "D-30 Inventory Ageing Report", Function() New frmInventoryAgeingReport)
        AddFormMenuItem(mnuStockAudit, "frmInventoryAgeingReport_SaleBased", "D-31 Inventory Ageing Report(Sale Based)", Function() New frmInventoryAgeingReport_SaleBased)
        AddFormMenuItem(mnuStockAudit, "frmMeterReport", "Meter Report", Function() New frmMeterReport)
    End Sub

End Class
