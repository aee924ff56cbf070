''' <summary>
''' The shop accounts and cash screen group: the items of mnuAccounts. Each opens its screen as a
''' child of the main window through ShowForm. Screens that another screen opens have no item here.
''' </summary>
Partial Public Class MDIParent1

    ''' <summary>
    ''' Fills mnuAccounts with the transaction and setup screens, then a separator, then the coded
    ''' reports. ApplyMenuRights later enables each item only if HasFormRight accepts its screen
    ''' name. A rights check that throws leaves the item disabled.
    ''' </summary>
    Private Sub AddMenuShopAccounts()
        AddFormMenuItem(mnuAccounts, "frmDefAccountHeads", "Account Heads", Function() New frmDefAccountHeads)
        AddFormMenuItem(mnuAccounts, "frmShopAccountingTransaction", "Shop Accounting Transaction", Function() New frmShopAccountingTransaction)
        AddFormMenuItem(mnuAccounts, "frmShopAccountClosing", "Shop Account Closing", Function() New frmShopAccountClosing)
        AddFormMenuItem(mnuAccounts, "frmAccountLedger", "Account Ledger", Function() New frmAccountLedger)
        AddFormMenuItem(mnuAccounts, "frmGLAccountsConfig", "GL Accounts Configuration", Function() New frmGLAccountsConfig)
        ' The screen name is kept as spelled, which gives the item Name mnuPostDatedEnteries. The
        ' "B-05" code shows only in the caption.
        AddFormMenuItem(mnuAccounts, "frmPostDatedEnteries", "B-05 Post Dated Entries", Function() New frmPostDatedEnteries)
        ' A menu caption treats a single "&" as the mnemonic marker, so "&&" shows one ampersand.
        ' The long screen name becomes the item Name
        ' mnuShopOpenningBalanceForCreditCardAndFrenchise.
        AddFormMenuItem(mnuAccounts, "frmShopOpenningBalanceForCreditCardAndFrenchise", "Shop Opening Balance of Credit Card && Franchise", Function() New frmShopOpenningBalanceForCreditCardAndFrenchise)
        AddMenuSeparator(mnuAccounts)
        ' Screen names starting with "rpt" have no "frm" to strip, so this item is named
        ' mnurptShopIncomeStatement.
        AddFormMenuItem(mnuAccounts, "rptShopIncomeStatement", "A-01 Shop Income Statement Report", Function() New rptShopIncomeStatement)
        AddFormMenuItem(mnuAccounts, "rptReceivableandPayable", "A-05 Payable and Receivable", Function() New rptReceivableandPayable)
        AddFormMenuItem(mnuAccounts, "frmShopExpenseReport", "A-06 Shop Expense Report", Function() New frmShopExpenseReport)
        AddFormMenuItem(mnuAccounts, "frmShopBankDepositReport", "A-21 Shop, Bank Deposit Report", Function() New frmShopBankDepositReport)
        AddFormMenuItem(mnuAccounts, "frmShopCreditCardBankReport", "A-22 Shop, Credit Card Bank Report", Function() New frmShopCreditCardBankReport)
        AddFormMenuItem(mnuAccounts, "frmDailyCashPositionReport", "A-23 Shop Opening Cash Balance Report", Function() New frmDailyCashPositionReport)
        AddFormMenuItem(mnuAccounts, "frmShopSalesTaxReport", "C-14 Shop Sales Tax Report", Function() New frmShopSalesTaxReport)
        AddFormMenuItem(mnuAccounts, "frmPeriodicSalesReportWithTax", "C-33 Periodic Sales Report (With Sales Tax)", Function() New frmPeriodicSalesReportWithTax)
        AddFormMenuItem(mnuAccounts, "frmDaySummaryReport", "Day Summary Report", Function() New frmDaySummaryReport)
        AddFormMenuItem(mnuAccounts, "frmATSDailyWiseReconciliation", "E-02 Daily reconciliation report new", Function() New frmATSDailyWiseReconciliation)
        AddFormMenuItem(mnuAccounts, "rptFranchiseSalesReport", "I-01 Franchise Sales Report", Function() New rptFranchiseSalesReport)
        ' The Special franchise report has its own screen name, separate from the one above. So it
        ' has its own right and can stay disabled while the plain I-01 item is enabled.
        AddFormMenuItem(mnuAccounts, "rptFranchiseSalesReport_Special", "I-01 Franchise Sales Report (Special)", Function() New rptFranchiseSalesReport_Special)
        AddFormMenuItem(mnuAccounts, "rptFranchiseMovementANDAccountReport", "I-02 Franchise Movement and Account Report", Function() New rptFranchiseMovementANDAccountReport)
    End Sub

End Class
