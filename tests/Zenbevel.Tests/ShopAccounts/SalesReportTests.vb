Imports DAL

' The shop sales reports of the group, through the DAL calls their screens make: the shop sales tax
' report (frmShopSalesTaxReport) by day and by invoice, the periodic sales report with sales tax
' (frmPeriodicSalesReportWithTax), the day summary (frmDaySummaryReport) and the post dated entries
' (frmPostDatedEnteries).
Public Class SalesReportTests

    ''' <summary>The criteria frmShopSalesTaxReport builds: the line item, the dates and the shop.</summary>
    Private Function TaxCriteria(ByVal intLineItemID As Integer, ByVal intShopID As Integer) As String
        ' Builds the filter the screen builds: the one line item, the sale date run through
        ' left(...,11) and two converts, bounded by today on both sides so that only today's sales
        ' pass, and the one shop. The line breaks between the clauses are part of the string.
        Return "tblDefLineItems.line_item_id IN (" & intLineItemID & ")" & vbNewLine & _
               " And  convert(datetime, convert(varchar, left(tblSales.sale_date ,11),102),102) <= '" & Date.Today.ToString("yyyy-MM-dd") & "' And  convert(datetime, convert(varchar, left(tblSales.sale_date ,11),102),102) >= '" & Date.Today.ToString("yyyy-MM-dd") & "'" & vbNewLine & _
               " AND tblDefShops.shop_id in( " & intShopID & ")"
    End Function

    <Fact>
    Public Sub SalesTaxReportTotalsSalesReturnsAndTaxByDayAndByInvoice()
        ' A shop of the test's own, so the report's sums hold only the two sales below.
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' A sale of 3 at 100 with pro_vat 5, then a return of 1. AddSale stores the negative
        ' quantity and flags that line as a return item.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 3, 100, 5)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(11), -1, 100, 5)

        Dim dtDays As DataTable = New ShopSalesTaxReportDAL().DisplayReport(TaxCriteria(intLineItem, intShopID), "Day-wise")
        ' The one day's sale and return come back as two rows.
        Assert.Equal(2, dtDays.Rows.Count)
        ' Sales Amount is 3 × 100 = 300. Return Amount is 1 × 100 = 100, reported as a positive
        ' figure.
        Assert.Equal(300D, CDec(dtDays.Compute("SUM([Sales Amount])", "")))
        Assert.Equal(100D, CDec(dtDays.Compute("SUM([Return Amount])", "")))
        ' Total Qty nets the lines: 3 + (-1) = 2.
        Assert.Equal(2D, CDec(dtDays.Compute("SUM([Total Qty])", "")))
        ' The tax is 5 + 5 = 10, so the return's pro_vat adds to the total rather than taking from
        ' it.
        Assert.Equal(10D, CDec(dtDays.Compute("SUM([Sale Tax])", "")))

        ' Invoice-wise groups by sale, and AddSale gave the two sales ids 1 and 2, so two rows
        ' come back again.
        Dim dtInvoices As DataTable = New ShopSalesTaxReportDAL().DisplayReport(TaxCriteria(intLineItem, intShopID), "Invoice-wise")
        Assert.Equal(2, dtInvoices.Rows.Count)
    End Sub

    <Fact>
    Public Sub PeriodicSalesReportListsEachSaleWithTheShopsTaxRates()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        ' Sets the shop's STPercentage to 16 and its ITPercentage to 1.
        ShopAccountData.Scalar("UPDATE tblDefShops SET STPercentage = 16, ITPercentage = 1 WHERE shop_id = " & intShopID)
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 2, 250)
        ' A sale three days back lies outside the today-to-today range and must not be listed.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(-3), 1, 250)

        Dim dtReport As DataTable = New PeriodicSalesReportWithSalesTaxDAL().DisplayReport(intShopID.ToString, "tblDefLineItems.line_item_id IN (" & intLineItem & ")", Date.Today, Date.Today)
        ' Only today's sale of 2 at 250 remains.
        Assert.Equal(1, dtReport.Rows.Count)
        Assert.Equal(500D, CDec(dtReport.Rows(0)("Net Sale Value")))
        ' Total Tax is 16 + 1 = 17, the sum of the shop's two percentages, not a share of the 500.
        Assert.Equal(17D, CDec(dtReport.Rows(0)("Total Tax")))
    End Sub

    <Fact>
    Public Sub DaySummaryListsTheItemsSoldInTheShop()
        ' Loads the settings the DAL reads before the report runs.
        ShopAccountData.LoadConfiguration()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' The summary lists the items the shop keeps in stock.
        ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & intItem & ", 6)")
        ' Sells 4 of the 6 the shop holds, today.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 4, 100)

        ' The range runs from today to the start of tomorrow, which covers the 10 o'clock sale.
        Dim dtReport As DataTable = New DaySummaryReportDAL().DisplaySearch(intShopID, Date.Today, Date.Today.AddDays(1))
        Dim drItem() As DataRow = dtReport.Select("Product_Item_ID = " & intItem)
        Assert.Single(drItem)
        ' SaleQty is the 4 sold, not the 6 held.
        Assert.Equal(4D, CDec(drItem(0)("SaleQty")))
    End Sub

    ''' <summary>
    ''' The day summary's stock out of an STR of 10 that two other shops sent on with 3 each: the 10
    ''' dispatched count once, 10 - 3 - 3 = 4 at the price of 100.
    ''' </summary>
    <Fact>
    Public Sub DaySummaryCountsAnSTRSentOnFromTwoShopsOnce()
        ShopAccountData.LoadConfiguration()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & intItem & ", 6)")
        ' One parameterised insert serves all three STRs, and SCOPE_IDENTITY returns each new
        ' str_id.
        Dim strSTR As String = "INSERT INTO tblStrs (str_number, dispatch_shop_id, dispatch_status, receive_shop_id, dispatch_date) VALUES (@Number, @From, 'Dispatched', @To, @When) SELECT SCOPE_IDENTITY()"
        Dim intTo As Integer = ShopAccountData.NewShop()
        ' Zero marks the first pass. After that pass, intParent holds the first STR's id.
        Dim intParent As Integer = 0
        ' The test shop dispatches first, then two new shops, all to the same receiving shop
        ' intTo.
        For Each intFrom As Integer In {intShopID, ShopAccountData.NewShop(), ShopAccountData.NewShop()}
            Dim intSTR As Integer = CInt(ShopAccountData.Scalar(strSTR, New SqlClient.SqlParameter("@Number", TestHelpers.Unique("SA")), New SqlClient.SqlParameter("@From", intFrom), New SqlClient.SqlParameter("@To", intTo), New SqlClient.SqlParameter("@When", Date.Today.AddHours(10))))
            ' The first STR carries 10 and each later one 3, all at cost 60 and price 100.
            ShopAccountData.Scalar("INSERT INTO tblStrItems (str_id, Product_Item_ID, dispatch_quantity, cost_price, product_price) VALUES (" & intSTR & ", " & intItem & ", " & If(intParent = 0, 10, 3) & ", 60, 100)")
            If intParent = 0 Then
                intParent = intSTR
            Else
                ' Chains each later STR to the first, so the first becomes the parent of both.
                ShopAccountData.Scalar("INSERT INTO tblStrChain (str_id, next_str_id) VALUES (" & intParent & ", " & intSTR & ")")
            End If
        Next

        Dim dtReport As DataTable = New DaySummaryReportDAL().DisplaySearch(intShopID, Date.Today, Date.Today.AddDays(1))
        Dim drItem() As DataRow = dtReport.Select("Product_Item_ID = " & intItem)
        Assert.Single(drItem)
        ' Stock out is the 10 counted once, less the two 3s sent on: 10 - 3 - 3 = 4, and 4 × 100 =
        ' 400 at the STR price.
        Assert.Equal(4D, CDec(drItem(0)("StockOutQty")))
        Assert.Equal(400D, CDec(drItem(0)("StockOutAmt")))
    End Sub

    <Fact>
    Public Sub PostDatedEntriesAreTheShopsTransactionsAfterTheDay()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 1, 100)
        ' A second sale two days ahead. AddSale gives it id 2, because it takes MAX(sale_id) + 1
        ' for the shop.
        Dim intLater As Integer = ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(2).AddHours(10), 1, 100)

        ' As the screen calls it: the shop and the from date.
        Dim dtEntries As DataTable = ShopAccountData.Rows("Exec spFutureDateTransactions " & intShopID & " , '" & Date.Today.ToString("yyyy-MM-dd hh:mm:ss tt") & "' ")
        ' Today's sale is not after the day, so the later sale is the only row, and it is
        ' referenced by its sale id.
        Assert.Equal(1, dtEntries.Rows.Count)
        Assert.Equal("Sale", dtEntries.Rows(0)("Transaction"))
        Assert.Equal(intLater.ToString, dtEntries.Rows(0)("Reference").ToString)
    End Sub

End Class
