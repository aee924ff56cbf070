''' <summary>
''' The customers and membership screen group: the items of mnuCustomers. Each opens its screen as
''' a child of the main window through ShowForm. Screens that another screen opens have no item
''' here.
''' </summary>
Partial Public Class MDIParent1

    ''' <summary>
    ''' Entries are added in call order, and AddMenuSeparator splits them into three blocks:
    ''' customer upkeep, membership cards, then reports. Each Function() lambda creates a new form
    ''' every time it is invoked.
    ''' </summary>
    Private Sub AddMenuCustomers()
        ' Each text must stay identical to its screen's caption, spelling included, because the
        ' language script matches an item by its text against that caption. Change both together.
        AddFormMenuItem(mnuCustomers, "frmCustomerInfo", "Customer Defination", Function() New frmCustomerInfo)
        AddFormMenuItem(mnuCustomers, "frmCustomerType", "Customer Types", Function() New frmCustomerType)
        AddFormMenuItem(mnuCustomers, "frmCustomerSKUCode", "Customer Barcodes", Function() New frmCustomerSKUCode)
        AddFormMenuItem(mnuCustomers, "frmCustomerLoader", "Customer Loader", Function() New frmCustomerLoader)
        AddFormMenuItem(mnuCustomers, "frmCustomerAccountClosing", "Customer Account Closing", Function() New frmCustomerAccountClosing)
        AddFormMenuItem(mnuCustomers, "frmCustomerReceipt", "Customer Receipt", Function() New frmCustomerReceipt)
        AddFormMenuItem(mnuCustomers, "frmCustomerMesseging", "Customer Messeging", Function() New frmCustomerMesseging)
        AddFormMenuItem(mnuCustomers, "frmMemberAddressBlockage", "Block / Un-Block Customer", Function() New frmMemberAddressBlockage)
        AddMenuSeparator(mnuCustomers)
        ' The membership block covers card generation, printing, approval, status and dispatch.
        ' New card screens belong between these two separators.
        AddFormMenuItem(mnuCustomers, "frmDefMembershipCard", "Membership Bulk Cards Generation", Function() New frmDefMembershipCard)
        AddFormMenuItem(mnuCustomers, "frmMembershipCardPrinting", "Membership Card Printing", Function() New frmMembershipCardPrinting)
        AddFormMenuItem(mnuCustomers, "frmMembershipLetters", "Customer Letters Printing", Function() New frmMembershipLetters)
        AddFormMenuItem(mnuCustomers, "frmCardApprovalScreen", "Card Approval", Function() New frmCardApprovalScreen)
        AddFormMenuItem(mnuCustomers, "frmCardStatusReprotAndAction", "Card Status Report And Action", Function() New frmCardStatusReprotAndAction)
        AddFormMenuItem(mnuCustomers, "frmCardDispatchCategory", "Card Dispatch Category", Function() New frmCardDispatchCategory)
        AddMenuSeparator(mnuCustomers)
        ' Report captions carry their report code as a prefix, such as H-01. The H series runs in
        ' order from H-01 to H-07 in this block.
        AddFormMenuItem(mnuCustomers, "frmMemberReport", "H-01 Customer Report", Function() New frmMemberReport)
        AddFormMenuItem(mnuCustomers, "frmCrptMemberClubList", "H-02 Customer List With Code Report", Function() New frmCrptMemberClubList)
        AddFormMenuItem(mnuCustomers, "rptMemberListShopWise", "H-03 Customer List Report", Function() New rptMemberListShopWise)
        AddFormMenuItem(mnuCustomers, "rptMemberSaleandReceivable", "H-04 Customers Sales and Receivables Report", Function() New rptMemberSaleandReceivable)
        AddFormMenuItem(mnuCustomers, "frmCustomerSaleSummary", "H-05 Customer Sale Summary Report", Function() New frmCustomerSaleSummary)
        AddFormMenuItem(mnuCustomers, "rptMemberReceivable", "H-06 Customers Receiptes Report", Function() New rptMemberReceivable)
        AddFormMenuItem(mnuCustomers, "frmRptCustomerProfitability", "H-07 Customer Profitability Report", Function() New frmRptCustomerProfitability)
        ' The profile report has no code prefix, so it sits between the H series and the A-coded
        ' reports without a number of its own.
        AddFormMenuItem(mnuCustomers, "frmRptCustomerProfile", "Customer Profile Report", Function() New frmRptCustomerProfile)
        ' The two A-coded reports are listed here among the customer entries, each under its own A
        ' code rather than an H code.
        AddFormMenuItem(mnuCustomers, "rptCustomerLedger", "A-03 Customer Ledger Report", Function() New rptCustomerLedger)
        AddFormMenuItem(mnuCustomers, "frmAgeingReceivableReport", "A-25 Ageing Receivable Report", Function() New frmAgeingReceivableReport)
    End Sub

End Class
