Imports System.Windows.Forms
Imports Model

' A-01 shop income statement (rptShopIncomeStatement): Generate opens the report window on the
' shop and dates chosen; it shows the shop's sales and other income heads, and the cost of what was
' sold and its expense heads, of those days only.
Public Class IncomeStatementTests

    <Fact>
    Public Sub StatementShowsTheShopsSalesIncomeCostAndExpensesOfTheDays()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' Two units at 100 sold now, inside the yesterday-to-today range chosen below.
        Dim intSale As Integer = ShopAccountData.AddSale(intShopID, intItem, Date.Now, 2, 100)
        ' An average cost of 30 on that sale gives Cost of Sales 2 x 30 = 60.
        ShopAccountData.Scalar("UPDATE tblSalesLineItems SET avg_Cost = 30 WHERE shop_id = " & intShopID & " AND sale_id = " & intSale)
        ' This sale and the -500 entry are 40 days old, outside the chosen range, so neither may
        ' show.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(-40), 1, 999)
        Dim objIncome As AccountHead = ShopAccountData.NewHead("Income", intShopID)
        Dim objExpense As AccountHead = ShopAccountData.NewHead("Expense", intShopID)
        ShopAccountData.AddEntry(intShopID, objIncome.AccountID, 75)
        ' The -40 and -60 entries on the same expense head appear as one total of 100.
        ShopAccountData.AddEntry(intShopID, objExpense.AccountID, -40)
        ShopAccountData.AddEntry(intShopID, objExpense.AccountID, -60)
        ShopAccountData.AddEntry(intShopID, objExpense.AccountID, -500, Date.Today.AddDays(-40))
        ' An entry of 200 on the Cash Sales head, matching the Sales line asserted below.
        ShopAccountData.AddEntry(intShopID, ShopAccountData.HeadID("Cash Sales"), 200)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        ' Reports are loaded from the test output folder; the old path is put back in Finally so
        ' other tests keep it.
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"

        Dim strText As String
        Try
            Using frm As New Zenbevel.rptShopIncomeStatement
                frm.Show()
                TestHelpers.Ctl(Of ComboBox)(frm, "cboShop").SelectedValue = intShopID
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today.AddDays(-1)
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today
                TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
                Assert.Empty(ShopAccountForms.Messages)
                strText = TestHelpers.ShownReportText()
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try

        ' Each table has exactly two rows: Sales and the income head, then Cost of Sales and the
        ' expense head.
        Assert.Contains("[Table Revenue and Other Income] 2 rows", strText)
        Assert.Contains("Sales,200.00", strText)
        Assert.Contains(objIncome.AccountName & ",75.00", strText)
        Assert.Contains("[Table Cost and Expenses] 2 rows", strText)
        Assert.Contains("Cost of Sales,60.00", strText)
        Assert.Contains(objExpense.AccountName & ",100.00", strText)
    End Sub

End Class
