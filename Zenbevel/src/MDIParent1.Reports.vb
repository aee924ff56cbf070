''' <summary>
''' The sales and stock reports screen group: the items of mnuReports. Each opens its screen as a
''' child of the main window through ShowForm. Screens that another screen opens have no item here.
''' </summary>
Partial Public Class MDIParent1

    ''' <summary>
    ''' Fills mnuReports in three blocks split by separators: sales (C codes), stock and movement (D
    ''' and E codes), and product prices (G codes). A caption can change freely. The second
    ''' argument, though, is both the rights key and the toolbar link, so changing it moves the item
    ''' to another right.
    ''' </summary>
    Private Sub AddMenuReports()
        AddFormMenuItem(mnuReports, "frmrptGMROI", "C-01 GMROI Report", Function() New frmrptGMROI)
        AddFormMenuItem(mnuReports, "rptShopSalesReport", "C-11 Shop Sales Report", Function() New rptShopSalesReport)
        AddFormMenuItem(mnuReports, "rptSalePersonWiseSaleReport", "C-12 Sale Person Wise Sale Report", Function() New rptSalePersonWiseSaleReport)
        AddFormMenuItem(mnuReports, "rptCategoryWiseSalesReport", "C-13 Category Wise Sales Report", Function() New rptCategoryWiseSalesReport)
        AddFormMenuItem(mnuReports, "rptSalesAndStock", "C-22 Sales And Stock Report", Function() New rptSalesAndStock)
        AddFormMenuItem(mnuReports, "frmProductWiseSalesProfitMargin", "C-30 Product-Wise Sales Profit Margin", Function() New frmProductWiseSalesProfitMargin)
        AddFormMenuItem(mnuReports, "rptDayWiseSaleReport", "C-31 Day Wise Sales Report", Function() New rptDayWiseSaleReport)
        AddFormMenuItem(mnuReports, "rptShopSalePosition", "C-32 Day Wise Sale Report (With Customer Order)", Function() New rptShopSalePosition)
        AddFormMenuItem(mnuReports, "frmSalesAnalysisReport", "C-41 Sales Analysis Report", Function() New frmSalesAnalysisReport)
        AddFormMenuItem(mnuReports, "rptShopWiseSalesReport", "C-42 Shop Wise Sales Summary Report", Function() New rptShopWiseSalesReport)
        AddFormMenuItem(mnuReports, "rptMonthlySaleTrendReport", "C-51 Monthly Sales Trend Report", Function() New rptMonthlySaleTrendReport)
        AddFormMenuItem(mnuReports, "frmAtsSalesTrendAnalysis", "C-61 Sales Trend Analysis", Function() New frmAtsSalesTrendAnalysis)
        AddFormMenuItem(mnuReports, "frmAtsMonthlySalesReport", "C-62 Month Wise Shop Sales Report (Graphical)", Function() New frmAtsMonthlySalesReport)
        AddFormMenuItem(mnuReports, "frmAtsWeeklyShopSalesReport", "C-63 Week Day Wise Shop Sales Report (Graphical)", Function() New frmAtsWeeklyShopSalesReport)
        AddFormMenuItem(mnuReports, "frmAtsTimeWiseShopSalesReport", "C-64 Clock Wise Shop Sales Report", Function() New frmAtsTimeWiseShopSalesReport)
        AddFormMenuItem(mnuReports, "rptSalesReportWeekWise", "Sales Report Week Wise", Function() New rptSalesReportWeekWise)
        AddFormMenuItem(mnuReports, "frmSalesStatus", "Sales Status", Function() New frmSalesStatus)
        AddMenuSeparator(mnuReports)
        AddFormMenuItem(mnuReports, "frmAtsShopInventoryExceeding", "D-06 Shop based order point report", Function() New frmAtsShopInventoryExceeding)
        AddFormMenuItem(mnuReports, "frmAtsShopInventory", "D-07 Shop Inventory Report", Function() New frmAtsShopInventory)
        ' Both D-26 items carry the Tag frmAtsInventorySnapshot. So they share one right and the
        ' Name mnuAtsInventorySnapshot, and FindFormMenuItem returns this first item for a toolbar
        ' link.
        AddFormMenuItem(mnuReports, "frmAtsInventorySnapshot", "D-26 Inventory Snapshot Report", Function() New frmAtsInventorySnapshot)
        ' Both D-26 items build the same form class, so their screens have the same Name and
        ' ShowForm treats them as one screen. Choosing this item while the plain D-26 screen is
        ' open brings that screen forward and disposes the new copy with its receipt-printer
        ' caption. The reverse case works the same way.
        AddFormMenuItem(mnuReports, "frmAtsInventorySnapshot", "D-26 Inventory Snapshot Report(For Receipt Printer)", _
            Function()
                ' The lambda runs inside OpenMenuForm before ShowForm, so the caption is set
                ' before the screen is styled and shown. An exception here is caught in
                ' OpenMenuForm and shown as a message.
                Dim frmSnapshot As New frmAtsInventorySnapshot
                frmSnapshot.Label2.Text = "D-26 Inventory Snapshot Report(For Receipt Printer)"
                Return frmSnapshot
            End Function)
        AddFormMenuItem(mnuReports, "rptShopDayWiseMovement", "E-06 Shop Day Wise Movement Report", Function() New rptShopDayWiseMovement)
        AddFormMenuItem(mnuReports, "rptShopDayWiseMovementA", "Shop Day Wise Movement - A", Function() New rptShopDayWiseMovementA)
        ' The two E-17 items build different forms with different screen names, so each has its
        ' own right and both can be open at once.
        AddFormMenuItem(mnuReports, "frmArticleMovementReportMultipleShop", "E-17 Article Movement Report", Function() New frmArticleMovementReportMultipleShop)
        AddFormMenuItem(mnuReports, "frmArticleMovementReportSingleShop", "E-17 Article Movement Report (Single Shop)", Function() New frmArticleMovementReportSingleShop)
        AddFormMenuItem(mnuReports, "rptControlDrugReport", "E-25 Control Drug Report", Function() New rptControlDrugReport)
        AddMenuSeparator(mnuReports)
        AddFormMenuItem(mnuReports, "rptProductPriceWithProfitMargin", "G-01 Product Price With Profit Margin", Function() New rptProductPriceWithProfitMargin)
        AddFormMenuItem(mnuReports, "rptProductRetailPriceReport", "G-02 Product Retail Price Report", Function() New rptProductRetailPriceReport)
        AddFormMenuItem(mnuReports, "rptProductSpecificationsReport", "G-03 Product Specifications Report", Function() New rptProductSpecificationsReport)
        AddFormMenuItem(mnuReports, "rptProductPriceChangeReport", "G-04 Product Price Change Report", Function() New rptProductPriceChangeReport)
        ' The "frm" prefix is removed whatever follows it: frmATSGrdProductExpired gives
        ' mnuATSGrdProductExpired, and frmrptGMROI at the top gives mnurptGMROI.
        AddFormMenuItem(mnuReports, "frmATSGrdProductExpired", "G-05 Products Expiry Report", Function() New frmATSGrdProductExpired)
    End Sub

End Class
