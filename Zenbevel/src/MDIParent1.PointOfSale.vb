''' <summary>
''' The point of sale screen group: the items of mnuPointOfSale. Each opens its screen as a child
''' of the main window through ShowForm. Screens that another screen opens have no item here.
''' </summary>
Partial Public Class MDIParent1

    Private Sub AddMenuPointOfSale()
        AddFormMenuItem(mnuPointOfSale, "frmSaleAndReturn", "Sales And Return", Function() New frmSaleAndReturn)
        AddFormMenuItem(mnuPointOfSale, "frmNonPaymentTill", "Non Payment Till (POS)", Function() New frmNonPaymentTill)
        AddFormMenuItem(mnuPointOfSale, "NPaymentTill", "NPaymentTill", Function() New NPaymentTill)
        AddFormMenuItem(mnuPointOfSale, "frmKIOSK", "KIOSK", Function() New frmKIOSK)
        AddMenuSeparator(mnuPointOfSale)
        AddFormMenuItem(mnuPointOfSale, "frmPOSCashFlow", "POS Cash Flow Management", Function() New frmPOSCashFlow)
        AddFormMenuItem(mnuPointOfSale, "frmShopDailyPOSClosing", "Daily Cash Flow", Function() New frmShopDailyPOSClosing)
        AddMenuSeparator(mnuPointOfSale)
        AddFormMenuItem(mnuPointOfSale, "frmAlteration", "Customer Order && Alteration", Function() New frmAlteration)
        AddFormMenuItem(mnuPointOfSale, "frmCustomerClaims", "Customer Claims", Function() New frmCustomerClaims)
        AddMenuSeparator(mnuPointOfSale)
        AddFormMenuItem(mnuPointOfSale, "frmInvoiceReports", "C-65 Invoice Reports", Function() New frmInvoiceReports)
        AddFormMenuItem(mnuPointOfSale, "frmRptPOSCashDifference", "J-02 POS Cash Difference Report", Function() New frmRptPOSCashDifference)
        AddFormMenuItem(mnuPointOfSale, "TransferInvoices", "Upload sales to other database", Function() New TransferInvoices)
    End Sub

End Class
