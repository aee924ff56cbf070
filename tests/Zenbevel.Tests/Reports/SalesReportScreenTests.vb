Imports System.Windows.Forms

' The sales reports of the group through their screens: the day wise sales report (the chosen
' shop's sales of each day, returns taken off; a from date after the to date refused), the shop
' sales report (each item the chosen shop sold in the range, with its net sales), the day wise
' sale position (each day's cash and card sales of the shop) and the clock wise
' shop sales report's print (each shop's sales by hour, under the shop's name). The tests
' use ShopAccountData and ShopAccountForms for a shop of their own, an item, its sales and the signed-in user.
Public Class SalesReportScreenTests

    ''' <summary>
    ''' Signs in at the shop and opens the day wise screen with only that shop chosen and the given
    ''' range, then generates. The form comes back still open, and the caller's Using block disposes
    ''' it. At that point Messages holds only what the generate click raised.
    ''' </summary>
    Private Function OpenDayWiseReport(ByVal intShopID As Integer, ByVal dtFrom As Date, ByVal dtTo As Date) As Zenbevel.rptDayWiseSaleReport
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim frm As New Zenbevel.rptDayWiseSaleReport
        frm.Show()
        Dim lst As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
        ' DeSelect runs first, so the selection ends up as this shop alone rather than this shop
        ' added to whatever the list already held.
        lst.DeSelect()
        lst.SelectItemsByIDs(intShopID.ToString)
        TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = dtFrom
        TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = dtTo
        ' Messages is cleared just before the click, so the callers' assertions see only the
        ' messages from the generate step.
        ShopAccountForms.Messages.Clear()
        TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub DayWiseSalesReportShowsTheShopsSalesOfTheDayLessReturns()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' Today's sale of 3 at 10:00 and return of 1 at 11:00 fall in a range of today alone. The
        ' sale of 5 two days back does not, so the single row is 3 − 1 = 2 units, worth 2 × 100 =
        ' 200.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 3, 100)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(11), -1, 100)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(-2).AddHours(10), 5, 100)
        Using frm As Zenbevel.rptDayWiseSaleReport = OpenDayWiseReport(intShopID, Date.Today, Date.Today)
            Assert.Empty(ShopAccountForms.Messages)
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            Assert.Equal(1, grd.RowCount)
            Assert.Equal(2D, CDec(grd.GetRow(0).Cells("Sale Qty").Value))
            Assert.Equal(200D, CDec(grd.GetRow(0).Cells("Retail Value").Value))
        End Using
    End Sub

    <Fact>
    Public Sub DayWiseSalesReportRefusesFromDateAfterToDate()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        ' The from date is today and the to date is yesterday. The report must be refused with
        ' exactly one message, the text looked up under gMsgFrmDtMustLesThnToDt.
        Using frm As Zenbevel.rptDayWiseSaleReport = OpenDayWiseReport(intShopID, Date.Today, Date.Today.AddDays(-1))
            Assert.Equal(New String() {Utility.GetMessageString("gMsgFrmDtMustLesThnToDt")}, ShopAccountForms.Messages.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ShopSalesReportListsTheItemsTheShopSoldInTheRange()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' These are the same three rows as the day wise test, but here the range opens yesterday.
        ' The sale two days back still falls outside it, so the item's row nets 3 − 1 = 2 units
        ' and 200 of sales.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 3, 100)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(11), -1, 100)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(-2).AddHours(10), 5, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptShopSalesReport
            frm.Show()
            Dim lst As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
            lst.DeSelect()
            lst.SelectItemsByIDs(intShopID.ToString)
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today.AddDays(-1)
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Equal(New String() {}, ShopAccountForms.Messages.ToArray())
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            Assert.Equal(1, grd.RowCount)
            ' "M" is the size code that the report row carries for the item NewItem makes.
            Assert.Equal("M", grd.GetRow(0).Cells("Size").Value.ToString)
            Assert.Equal(2D, CDec(grd.GetRow(0).Cells("Sale Qty").Value))
            Assert.Equal(200D, CDec(grd.GetRow(0).Cells("Net Sales").Value))
        End Using
    End Sub

    <Fact>
    Public Sub ClockWiseReportPrintsEachShopUnderItsName()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' A single sale of 3 at 100 at 10:00 today falls inside the 08:00 to 12:00 window set
        ' below. It gives the 300 checked for the 10 o'clock row.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 3, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        ' The report path is swapped for the Reports folder under the test base directory while
        ' the print runs. It is restored in Finally, so later tests see the old path even if this
        ' one fails.
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"
        Dim strText As String
        Try
            Using frm As New Zenbevel.frmAtsTimeWiseShopSalesReport
                frm.Show()
                Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
                ' The line item list sits inside uiCtrlReportCriteria. It is fetched through
                ' reflection on the property lstLineItems, public or not, and then given this
                ' test's line item.
                CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(intLineItem.ToString)
                Dim lst As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
                lst.DeSelect()
                lst.SelectItemsByIDs(intShopID.ToString)
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpTimeFrom").Value = Date.Today.AddHours(8)
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpTimeTo").Value = Date.Today.AddHours(12)
                ShopAccountForms.Messages.Clear()
                TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
                ' Print runs after generate, on the rows the generate produced. The text it shows
                ' is captured before the Using block disposes the form.
                TestHelpers.Ctl(Of Button)(frm, "btnRptPrint").PerformClick()
                Assert.Equal(New String() {}, ShopAccountForms.Messages.ToArray())
                strText = TestHelpers.ShownReportText()
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try
        ' The shop name is read back from tblDefShops because the printed row shows the shop by
        ' its name, not its ID.
        Dim strShop As String = ShopAccountData.Scalar("SELECT shop_name FROM tblDefShops WHERE shop_id = " & intShopID).ToString
        ' One row a shop and hour: the shop's 300 of sales at 10 o'clock.
        Assert.Contains(strShop & ",10:00:00,300.00,", strText)
    End Sub

    ''' <summary>
    ''' The C-32 day wise sale report (rptShopSalePosition) shows a day on which the shop sold by
    ''' card only: its card sales are not lost for want of a cash sale that day.
    ''' </summary>
    <Fact>
    Public Sub DateWiseSalePositionShowsADayOfCardSalesOnly()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        ' The card row is inserted and its new ID read back in the same batch through
        ' SCOPE_IDENTITY. Its name is made unique by TestHelpers.Unique.
        Dim intCard As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblDefCreditCards (field_name, field_code, sort_order) VALUES ('" & TestHelpers.Unique("C32 card ") & "', 'C', 1) SELECT SCOPE_IDENTITY()"))
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' Yesterday has cash only: 5 at 10 = 50. Today has card only: 2 at 300 = 600, with intCard
        ' passed as the last argument of AddSale. Today has no cash sale, yet it must still
        ' appear.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(-1).AddHours(10), 5, 10)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 2, 300, 0, intCard)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptShopSalePosition
            frm.Show()
            Dim lst As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
            lst.DeSelect()
            lst.SelectItemsByIDs(intShopID.ToString)
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            ' Generate opened a report viewer. The newest rptViewer is disposed here so it does
            ' not stay open after the test.
            Application.OpenForms.OfType(Of Zenbevel.rptViewer)().Last().Dispose()
        End Using
        ' The view is read after the screen has closed. It should have two days, and only one
        ' carries a card total: today, with 600. TotalValue over both days adds up to the 50 of
        ' yesterday's cash sale.
        Dim dtRows As DataTable = ShopAccountData.Rows("SELECT SalesDate, TotalValue, CTotal FROM vwShopSalesPosition")
        Assert.Equal(2, dtRows.Rows.Count)
        Dim drCard() As DataRow = dtRows.Select("CTotal <> 0")
        Assert.Single(drCard)
        Assert.Equal(Date.Today, CDate(drCard(0)("SalesDate")))
        Assert.Equal(600D, CDec(drCard(0)("CTotal")))
        Assert.Equal(50D, CDec(dtRows.Compute("SUM(TotalValue)", "")))
    End Sub

    ''' <summary>
    ''' The meter report of a past day takes that day's sales up to its end, whatever time of day the
    ''' picker carries: with no audit, the reading of the petroleum line item's item is its sales.
    ''' </summary>
    <Fact>
    Public Sub MeterReportOfAPastDayTakesTheWholeDaysSales()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' The sale of 4 is at 22:00 yesterday, later in that day than the 12:00 the to date picker
        ' will carry.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(-1).AddHours(22), 4, 100)
        ' The key PetroleumProductLineItem is set to this test's line item for the meter report.
        ' The Finally block sets it back to "0" and reloads the configuration, so later tests do
        ' not inherit it.
        Call New DAL.SystemConfigurationDAL().UpdateRCMSKey("PetroleumProductLineItem", CStr(intLineItem))
        Try
            ShopAccountForms.SignIn(intShopID)
            Using frm As New Zenbevel.frmMeterReport
                frm.Show()
                TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo").SelectItemsByIDs(intShopID.ToString)
                ' The to date is yesterday at noon. The 22:00 sale must still count, so the report
                ' has to take the whole of that day rather than stop at the picker's time.
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today.AddDays(-1).AddHours(12)
                ShopAccountForms.Messages.Clear()
                TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
                Assert.Empty(ShopAccountForms.Messages)
                Dim dtRows As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
                ' The item's MeterReading in the grid's DataTable must equal the 4 units sold.
                Assert.Equal(4.0, CDbl(dtRows.Select("ProductItemID = " & intItem)(0)("MeterReading")))
            End Using
        Finally
            Call New DAL.SystemConfigurationDAL().UpdateRCMSKey("PetroleumProductLineItem", "0")
            ShopAccountData.LoadConfiguration()
        End Try
    End Sub

End Class
