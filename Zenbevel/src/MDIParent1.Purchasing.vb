''' <summary>
''' The purchasing and suppliers screen group: the items of mnuSupplier. Each opens its screen as a
''' child of the main window through ShowForm. Screens that another screen opens have no item here.
''' </summary>
Partial Public Class MDIParent1

    ''' <summary>
    ''' Fills mnuSupplier when the constructor calls the hook, and the items appear in call order. A
    ''' click runs OpenMenuForm, which builds the screen from the lambda and hands it to ShowForm.
    ''' If a child with that Name is already open, the new copy is disposed and the open one is
    ''' brought forward.
    ''' </summary>
    Private Sub AddMenuPurchasing()
        AddFormMenuItem(mnuSupplier, "frmDefSupplier", "Suppliers", Function() New frmDefSupplier)
        AddMenuSeparator(mnuSupplier)
        AddFormMenuItem(mnuSupplier, "frmPurchaseOrder", "Purchase Order", Function() New frmPurchaseOrder)
        AddFormMenuItem(mnuSupplier, "frmPOMatrix", "Purchase Order Matrix", Function() New frmPOMatrix)
        AddFormMenuItem(mnuSupplier, "frmGRN", "Goods Receipt Note", Function() New frmGRN)
        AddFormMenuItem(mnuSupplier, "frmGRNMatrix", "Good Receipt Notes Matrix", Function() New frmGRNMatrix)
        AddFormMenuItem(mnuSupplier, "frmGRNPosting", "GRN Posting", Function() New frmGRNPosting)
        AddFormMenuItem(mnuSupplier, "frmPurchaseReturn", "Purchase Return", Function() New frmPurchaseReturn)
        AddFormMenuItem(mnuSupplier, "frmPurchaseReturnMatrix", "Purchase Return Matrix", Function() New frmPurchaseReturnMatrix)
        AddFormMenuItem(mnuSupplier, "frmLostInTransit", "Lost In Transit", Function() New frmLostInTransit)
        AddMenuSeparator(mnuSupplier)
        AddFormMenuItem(mnuSupplier, "frmSupplierPayments", "Supplier Payments", Function() New frmSupplierPayments)
        AddFormMenuItem(mnuSupplier, "frmSuppAccountClosing", "Supplier Account Closing", Function() New frmSuppAccountClosing)
        AddMenuSeparator(mnuSupplier)
        AddFormMenuItem(mnuSupplier, "frmProductPurchaseHistory", "Product Purchase/Sale History", Function() New frmProductPurchaseHistory)
        ' Screen names that begin with "rpt" keep their prefix in the item Name:
        ' rptPurchaseAndReturn gives mnurptPurchaseAndReturn, while frmGRN above gives mnuGRN.
        AddFormMenuItem(mnuSupplier, "rptPurchaseAndReturn", "F-02 GRN Invoice Wise Report", Function() New rptPurchaseAndReturn)
        AddFormMenuItem(mnuSupplier, "frmRptGrnDateWiseReport", "F-04 GRN Date Wise Report", Function() New frmRptGrnDateWiseReport)
        AddFormMenuItem(mnuSupplier, "frmPoIntransit", "F-11 Purchase Order Intransit Report", Function() New frmPoIntransit)
        AddFormMenuItem(mnuSupplier, "frmRptPurchaseDetail", "F-05 Purchase Detail Report", Function() New frmRptPurchaseDetail)
        AddFormMenuItem(mnuSupplier, "frmAgeingPayableReport", "A-24 Ageing Payable Report", Function() New frmAgeingPayableReport)
        ' The report codes appear only in the caption text. Rights and toolbar links go by the
        ' screen name in the second argument, so recoding a caption changes neither.
        AddFormMenuItem(mnuSupplier, "rptSupplierLedger", "A-04 Supplier Ledger Report", Function() New rptSupplierLedger)
        AddFormMenuItem(mnuSupplier, "rptDateWiseSupplierPaymentReport", "K-04 Date Wise Supplier Payments Report", Function() New rptDateWiseSupplierPaymentReport)
    End Sub

End Class
