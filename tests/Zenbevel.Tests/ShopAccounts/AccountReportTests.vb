Imports DAL
Imports Model

' The shop account reports: bank deposits (frmShopBankDepositReport), credit card banks
' (frmShopCreditCardBankReport), shop expenses (frmShopExpenseReport) and the daily cash position
' (frmDailyCashPositionReport), each through the DAL call its screen makes.
Public Class AccountReportTests

    ''' <summary>
    ''' Each test makes its own shop with NewShop, and where it reads a view it filters by that
    ''' shop's or card's unique name, so rows left by other tests do not count.
    ''' </summary>
    <Fact>
    Public Sub BankDepositReportListsTheShopsDepositsInTheDateRange()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intBank As Integer = ShopAccountData.HeadID("Bank Account")
        ShopAccountData.AddEntry(intShopID, intBank, -2500, Date.Today.AddHours(10), "slip A")
        ShopAccountData.AddEntry(intShopID, intBank, -100, Date.Today.AddDays(-5).AddHours(10), "slip B")
        ' The Head Office entry falls inside the range, so its absence from the result below shows
        ' that only entries on the bank head are listed.
        ShopAccountData.AddEntry(intShopID, ShopAccountData.HeadID("Head Office"), -700, Date.Today.AddHours(11), "to HO")
        Dim strShop As String = ShopAccountData.Row("SELECT shop_name FROM tblDefShops WHERE shop_id = " & intShopID)(0).ToString

        ' The screen passes its date range box as the last argument (ticked is True, -1).
        Call New ShopBankDepositReport().GetRecords(Date.Today.AddDays(-1), Date.Today, intShopID.ToString, True)
        ' The result is read back from vwGrnDateWiseReport by shop name, not taken from a return
        ' value.
        Dim dtReport As DataTable = ShopAccountData.Rows("SELECT comments, Amount FROM vwGrnDateWiseReport WHERE shop_name = '" & strShop & "'")
        Assert.Equal(1, dtReport.Rows.Count)
        Assert.Equal("slip A", dtReport.Rows(0)("comments"))
        ' The deposit keeps its stored sign, so the -2500 entry comes back as -2500.
        Assert.Equal(-2500D, CDec(dtReport.Rows(0)("Amount")))

        ' With the box unticked the range is not applied: Today to Today alone would drop slip B
        ' from five days back, yet both bank slips come back, 2 rows.
        Call New ShopBankDepositReport().GetRecords(Date.Today, Date.Today, intShopID.ToString, False)
        Assert.Equal(2, ShopAccountData.Rows("SELECT Amount FROM vwGrnDateWiseReport WHERE shop_name = '" & strShop & "'").Rows.Count)
    End Sub

    <Fact>
    Public Sub CreditCardBankReportSumsTheShopsCardSalesByCard()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim strCard As String = TestHelpers.Unique("Test card ")
        ' The card gets a unique name, and SCOPE_IDENTITY returns its new id for the sales below.
        Dim intCard As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblDefCreditCards (field_name, field_code, sort_order) VALUES ('" & strCard & "', 'C', 1) SELECT SCOPE_IDENTITY()"))
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.AddSale(intShopID, intItem, Date.Now, 2, 300, 0, intCard)
        ShopAccountData.AddSale(intShopID, intItem, Date.Now, 1, 150, 0, intCard)
        ShopAccountData.AddSale(intShopID, intItem, Date.Now, 5, 10)

        Call New ShopCreditCardBankReport().GetRecords(Date.Today, Date.Today, intShopID.ToString, True)
        Dim dtReport As DataTable = ShopAccountData.Rows("SELECT Amt FROM vwCCBanks WHERE field_name = '" & strCard & "'")
        Assert.Equal(1, dtReport.Rows.Count)
        ' 750 is 2 × 300 + 1 × 150 from the two card sales; the sale of 5 × 10 with no card stays
        ' out of the card's row.
        Assert.Equal(750D, CDec(dtReport.Rows(0)("Amt")))
    End Sub

    <Fact>
    Public Sub ExpenseReportShowsExpenseHeadsOnlyByDayOrInTotal()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objExpense As AccountHead = ShopAccountData.NewHead("Expense", intShopID)
        Dim objIncome As AccountHead = ShopAccountData.NewHead("Income", intShopID)
        ShopAccountData.AddEntry(intShopID, objExpense.AccountID, -40, Date.Today.AddHours(9), "tea")
        ShopAccountData.AddEntry(intShopID, objExpense.AccountID, -60, Date.Today.AddHours(15), "lunch")
        ShopAccountData.AddEntry(intShopID, objIncome.AccountID, 500, Date.Today.AddHours(12))
        ' Both heads are asked for, so the results below show that the report leaves out the
        ' income head.
        Dim strAccounts As String = objExpense.AccountID & "," & objIncome.AccountID

        Dim dtDetail As DataTable = New ShopExpenseReport().GetRecords(Date.Today, Date.Today, intShopID.ToString, strAccounts, "Detail")
        Assert.Equal(2, dtDetail.Rows.Count)
        ' Stored as -40 and -60, the expenses come back positive, one row each, summing to 100.
        Assert.Equal(100D, CDec(dtDetail.Compute("SUM(Amount)", "")))

        Dim dtSummary As DataTable = New ShopExpenseReport().GetRecords(Date.Today, Date.Today, intShopID.ToString, strAccounts, "Summary")
        Assert.Equal(1, dtSummary.Rows.Count)
        ' In Summary the day's entries fold into one row per head, named "[ code ]  name".
        Assert.Equal("[ " & objExpense.AccountCode & " ]  " & objExpense.AccountName, dtSummary.Rows(0)("Name"))
        Assert.Equal(100D, CDec(dtSummary.Rows(0)("Amount")))
        ' GetExpense lists the new expense head exactly once.
        Assert.Single(New ShopExpenseReport().GetExpense().Select("account_id = " & objExpense.AccountID))
    End Sub

    <Fact>
    Public Sub DailyCashPositionShowsLastClosingDepositsTransfersAndExpenses()
        ShopAccountData.LoadConfiguration()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objExpense As AccountHead = ShopAccountData.NewHead("Expense", intShopID)
        ' A closing balance of 1000 dated yesterday is what the report returns as the last
        ' closing, LC.
        ShopAccountData.Scalar("INSERT INTO tblDefShopOpenBalance (shop_id, dated, transaction_time, closing_balance) VALUES (" & intShopID & ", '" & Format(Date.Today.AddDays(-1), "yyyy-MM-dd") & "', '" & Format(Date.Today.AddDays(-1), "yyyy-MM-dd") & "', 1000)")
        ' The report takes the entries dated on the day itself.
        ShopAccountData.AddEntry(intShopID, ShopAccountData.HeadID("Bank Account"), -300, Date.Today)
        ShopAccountData.AddEntry(intShopID, ShopAccountData.HeadID("Head Office"), -400, Date.Today)
        ShopAccountData.AddEntry(intShopID, objExpense.AccountID, -50, Date.Today)

        Dim dtReport As DataTable = New DailyShopPositionReport().GetRecords(Date.Today, intShopID.ToString)
        Assert.Equal(1, dtReport.Rows.Count)
        Dim drShop As DataRow = dtReport.Rows(0)
        Assert.Equal(1000D, CDec(drShop("LC")))
        ' The three entries, stored negative, are reported as positive amounts by kind: 300 on the
        ' bank head as Deposit, 400 to Head Office as Transfer and 50 on the expense head as
        ' Expense.
        Assert.Equal(300D, CDec(drShop("Deposit")))
        Assert.Equal(400D, CDec(drShop("Transfer")))
        Assert.Equal(50D, CDec(drShop("Expense")))
        Assert.Equal(1000D, CDec(drShop("Total")))
    End Sub

End Class
