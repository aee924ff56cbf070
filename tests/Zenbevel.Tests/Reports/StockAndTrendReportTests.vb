Imports System.Data.SqlClient
Imports System.Windows.Forms

' Reports of the group whose faults were mended: the sales trend (C-61) keeps the sales or the
' returns as its option says and gives the years ticked, any one alone; the expiry report (G-05) gives the closing stock of the batches that
' expire in the range; the order point report (D-06) shows each item's stock against its level;
' the sale person report (C-12) lists the chosen shop's sale persons and totals its rows; the sales and stock (C-22) and
' sales analysis (C-41) reports with Show Stock give the closing stock of each shop and of the shops together; the shop inter
' transfer report (E-21) values the shop's dispatches line by line and opens from the check closed the day before its range; the article
' movement report of several shops closes with the sales returns added to the opening stock, that of one shop shows the amounts
' at cost or at retail as its view option says, with or without the quantities as its report detail says. Each test
' makes its own shop, items and rows (ShopAccountData, ShopAccountForms) and signs in for that shop.
Public Class StockAndTrendReportTests

    ''' <summary>
    ''' Shared by the grid based screens in this class. It shows the form and chooses only the given
    ''' line item in the criteria control. It then chooses only the given shops, passed as one comma
    ''' separated ID string. Finally it clears Messages, generates, and returns grdAllRecords;
    ''' callers check Messages and the rows themselves.
    ''' </summary>
    Private Shared Function Generate(ByVal frm As Form, ByVal strShopIDs As String, ByVal intLineItem As Integer) As Janus.Windows.GridEX.GridEX
        frm.Show()
        Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
        ' The line item list inside uiCtrlReportCriteria is reached through reflection on
        ' lstLineItems. The binding flags find the property whether it is public or not.
        Dim lstLines As Zenbevel.uiListControl = CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl)
        ' Each list is cleared before selecting, so the choice is exactly the IDs given and is not
        ' added to an earlier selection.
        lstLines.DeSelect()
        lstLines.SelectItemsByIDs(intLineItem.ToString)
        Dim lstShops As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
        lstShops.DeSelect()
        lstShops.SelectItemsByIDs(strShopIDs)
        ShopAccountForms.Messages.Clear()
        TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
        Return TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
    End Function

    ''' <summary>
    ''' Makes an item and books 20 units of it into tblProductionInventory at the shop. The row is
    ''' dated 30 days back, as Purchase batch 7, with the given expiry. Returns the item and hands
    ''' back its line item through intLineItem.
    ''' </summary>
    Private Shared Function NewStockedItem(ByVal intShopID As Integer, ByRef intLineItem As Integer, ByVal dtExpiry As Date) As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' The shop, item and dates go as SqlParameters, so both dates reach the server as date
        ' values rather than as text.
        ShopAccountData.Scalar("INSERT INTO tblProductionInventory (shop_id, Product_Item_ID, transfer_quantity, transaction_date, expiry_date, batch_type, batch_no) VALUES (@Shop, @Item, 20, @When, @Expiry, N'Purchase', 7)", _
                      New SqlParameter("@Shop", intShopID), New SqlParameter("@Item", intItem), New SqlParameter("@When", Date.Today.AddDays(-30)), New SqlParameter("@Expiry", dtExpiry))
        Return intItem
    End Function

    <Fact>
    Public Sub SalesTrendSalesOnlyLeavesOutReturns()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' A sale of 3 and a return of 1, both at 100, are made today. That gives 300 of sales and
        ' −100 of returns in the current month.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today, 3, 100)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddMinutes(1), -1, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        ' Month columns are named by the short English month name. Using InvariantCulture keeps
        ' the name the same whatever the thread culture is.
        Dim strMonth As String = Date.Today.ToString("MMM", Globalization.CultureInfo.InvariantCulture)
        ' Each option runs in a new form. optSalesOnly must give 300 in the month column, leaving
        ' out the −100 return. optReturnsOnly must give −100, leaving out the sale.
        For Each kv As KeyValuePair(Of String, Double) In New Dictionary(Of String, Double) From {{"optSalesOnly", 300.0}, {"optReturnsOnly", -100.0}}
            Using frm As New Zenbevel.frmAtsSalesTrendAnalysis
                frm.Show()
                TestHelpers.Ctl(Of RadioButton)(frm, kv.Key).Checked = True
                Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopID, intLineItem)
                Assert.Empty(ShopAccountForms.Messages)
                Assert.Equal(kv.Value, CDbl(grd.GetRow(0).Cells(strMonth).Value))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub SalesTrendOfLastYearAloneGivesItsRow()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' The sale a year back lands in the same month as today, since AddYears keeps the month
        ' (29 February becomes 28 February). So the column strMonth still applies.
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddYears(-1), 2, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strMonth As String = Date.Today.ToString("MMM", Globalization.CultureInfo.InvariantCulture)
        Using frm As New Zenbevel.frmAtsSalesTrendAnalysis
            frm.Show()
            TestHelpers.Ctl(Of RadioButton)(frm, "optSalesOnly").Checked = True
            ' Only the second year box is ticked. The grid must hold that year alone: one row
            ' whose Year cell reads the box's own text, with 2 × 100 = 200 in the month column.
            TestHelpers.Ctl(Of CheckBox)(frm, "chkYear1").Checked = False
            TestHelpers.Ctl(Of CheckBox)(frm, "chkYear2").Checked = True
            TestHelpers.Ctl(Of CheckBox)(frm, "chkYear3").Checked = False
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopID, intLineItem)
            Assert.Empty(ShopAccountForms.Messages)
            Assert.Equal(1, grd.RowCount)
            Assert.Equal(TestHelpers.Ctl(Of CheckBox)(frm, "chkYear2").Text, grd.GetRow(0).Cells("Year").Value.ToString)
            Assert.Equal(200.0, CDbl(grd.GetRow(0).Cells(strMonth).Value))
        End Using
    End Sub

    <Fact>
    Public Sub ExpiryReportGivesTheStockOfTheBatchExpiringInTheRange()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        ' The 20 units of batch 7 expire in three days, which is inside the range from today to
        ' five days on. Yesterday's sale of 5 leaves 20 − 5 = 15 as the batch's closing stock.
        Dim intItem As Integer = NewStockedItem(intShopID, intLineItem, Date.Today.AddDays(3))
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddDays(-1), 5, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmATSGrdProductExpired
            frm.Show()
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today.AddDays(5)
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopID, intLineItem)
            Assert.Empty(ShopAccountForms.Messages)
            Assert.Equal(1, grd.RowCount)
            Assert.Equal("7", grd.GetRow(0).Cells("Batch No").Value.ToString)
            Assert.Equal(15.0, CDbl(grd.GetRow(0).Cells("Quantity").Value))
        End Using
    End Sub

    <Fact>
    Public Sub OrderPointReportShowsStockAgainstTheMinimumLevel()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = NewStockedItem(intShopID, intLineItem, Date.Today.AddDays(90))
        ' The shop's stock of 12 goes into tblShopProductInventory, and its levels are set to min
        ' 20, opt 25 and max 30. The Quantity expected below is this 12, not the 20 booked by
        ' NewStockedItem.
        ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & intItem & ", 12)")
        ShopAccountData.Scalar("INSERT INTO tblDefProductInvLevelNBlock (shop_id, Product_Item_ID, min_level, opt_level, max_level) VALUES (" & intShopID & ", " & intItem & ", 20, 25, 30)")
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmAtsShopInventoryExceeding
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopID, intLineItem)
            Assert.Empty(ShopAccountForms.Messages)
            Assert.Equal(1, grd.RowCount)
            Assert.Equal(12.0, CDbl(grd.GetRow(0).Cells("Quantity").Value))
            ' Diff is the stock less the minimum level: 12 − 20 = −8.
            Assert.Equal(-8.0, CDbl(grd.GetRow(0).Cells("Diff").Value))
        End Using
    End Sub

    <Fact>
    Public Sub SalesReportsWithStockShowTheClosingStockOfEachShopAndOfTheShopsTogether()
        Dim intShopA As Integer = ShopAccountData.NewShop()
        Dim intShopB As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        ' Shop A gets 20 through NewStockedItem. Shop B gets 8 with no batch or expiry, then sells
        ' 3 today, which leaves it 5.
        Dim intItem As Integer = NewStockedItem(intShopA, intLineItem, Date.Today.AddDays(90))
        ShopAccountData.Scalar("INSERT INTO tblProductionInventory (shop_id, Product_Item_ID, transfer_quantity, transaction_date) VALUES (" & intShopB & ", " & intItem & ", 8, @When)", New SqlParameter("@When", Date.Today.AddDays(-30)))
        ShopAccountData.AddSale(intShopB, intItem, Date.Today, 3, 100)
        ShopAccountForms.SignIn(intShopA)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        ' The Using disposes both the MDI parent and the report. ShowForm hosts the report under
        ' the parent, and Generate then shows and runs it.
        Using mdi As New Zenbevel.MDIParent1, frm As New Zenbevel.rptSalesAndStock
            mdi.Show()
            mdi.ShowForm(frm)
            ' chkClosing adds each shop's closing stock in a column named by the shop's code
            ' followed by "-ST Qty". Shop A must show 20 and shop B 5.
            TestHelpers.Ctl(Of CheckBox)(frm, "chkClosing").Checked = True
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopA & "," & intShopB, intLineItem)
            Assert.Empty(ShopAccountForms.Messages)
            ' The shop codes are read back because the column names are built from them.
            Dim strShopA As String = ShopAccountData.Scalar("SELECT shop_code FROM tblDefShops WHERE shop_id = " & intShopA).ToString
            Dim strShopB As String = ShopAccountData.Scalar("SELECT shop_code FROM tblDefShops WHERE shop_id = " & intShopB).ToString
            Assert.Equal(20.0, CDbl(grd.GetRow(0).Cells(strShopA & "-ST Qty").Value))
            Assert.Equal(5.0, CDbl(grd.GetRow(0).Cells(strShopB & "-ST Qty").Value))
        End Using
        Using mdi As New Zenbevel.MDIParent1, frm As New Zenbevel.frmSalesAnalysisReport
            mdi.Show()
            mdi.ShowForm(frm)
            ' With chkStock on, the sales analysis gives the shops together under the "M-ST"
            ' columns. That is 20 + 5 = 25 units, and 2500, which is 25 units at 100 each.
            TestHelpers.Ctl(Of CheckBox)(frm, "chkStock").Checked = True
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopA & "," & intShopB, intLineItem)
            Assert.Empty(ShopAccountForms.Messages)
            Assert.Equal(25.0, CDbl(grd.GetRow(0).Cells("M-ST Qty").Value))
            Assert.Equal(2500.0, CDbl(grd.GetRow(0).Cells("M-ST Val").Value))
        End Using
    End Sub

    <Fact>
    Public Sub SalePersonListHoldsTheChosenShopsSalePersons()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        ' Creates a new employee type for the seller below. Its ID is read back through
        ' SCOPE_IDENTITY, and its name is made unique.
        Dim intType As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblDefEmployeeType (field_name, field_code, sort_order) VALUES (@Name, 'RP', 1) SELECT SCOPE_IDENTITY()", New SqlParameter("@Name", Unique("Test type "))))
        Dim objEmployee As New Model.ShopEmployee
        With objEmployee
            .EmployeeName = Unique("Test seller ")
            .EmployeeCode = Unique("S")
            ' The seller belongs to this shop, is marked as a sale person, and started a year ago.
            .Shop.ShopID = intShopID
            .EmployeeType.EmployeeTypeID = intType
            .IsSalesPerson = True
            .EmployeeStartDate = Date.Today.AddYears(-1)
        End With
        ' The employee's activity log and the shop are handed to ShopAccountData.Logged before the
        ' add. ShopEmployeeDAL.Add must then return True.
        ShopAccountData.Logged(objEmployee.ActivityLog, intShopID)
        Assert.True(New DAL.ShopEmployeeDAL().Add(objEmployee))
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptSalePersonWiseSaleReport
            frm.Show()
            Dim lstShops As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
            lstShops.DeSelect()
            ' Choosing the shop fills lstSalePersonInfo, which must then hold just the one seller
            ' made above.
            lstShops.SelectItemsByIDs(intShopID.ToString)
            Dim lstSellers As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstSalePersonInfo")
            Assert.Equal(1, lstSellers.ListItem.Items.Count)
            ShopAccountForms.Messages.Clear()
            ' GetTotalRow is called on the grid, and the check is that doing so raises no message.
            TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").GetTotalRow()
            Assert.Empty(ShopAccountForms.Messages)
        End Using
    End Sub

    ''' <summary>A further item of the line item (its own product, same size and colour) priced dblPrice.</summary>
    Private Shared Function OtherItem(ByVal intLineItem As Integer, ByVal dblPrice As Double) As Integer
        ' The size and colour are the smallest IDs defined for the line item. A product of that
        ' line item, with a unique code and the name "Test product", carries the new item.
        Dim intSize As Integer = CInt(ShopAccountData.Scalar("SELECT MIN(size_id) FROM tblDefSizes WHERE line_item_id = " & intLineItem))
        Dim intColour As Integer = CInt(ShopAccountData.Scalar("SELECT MIN(combinition_id) FROM tblDefCombinitions WHERE line_item_id = " & intLineItem))
        Dim intProduct As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblDefProducts (Product_number, item_name, line_item_id, status, sort_order) VALUES (@Code, 'Test product', " & intLineItem & ", 1, 1) SELECT SCOPE_IDENTITY()", New SqlParameter("@Code", Unique("RP"))))
        ' The item's average cost is 20. Its price row starts at a fixed past start date with the
        ' price given.
        Dim intItem As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblProductItem (Product_ID, Size_ID, Combinition_ID, Avg_Cost_Price) VALUES (" & intProduct & ", " & intSize & ", " & intColour & ", 20) SELECT SCOPE_IDENTITY()"))
        ShopAccountData.Scalar("INSERT INTO tblDefProductPrice (product_item_id, product_price, start_date, Product_ID) VALUES (" & intItem & ", @Price, '2024-01-01', " & intProduct & ")", New SqlParameter("@Price", dblPrice))
        Return intItem
    End Function

    ''' <summary>The E-21 shop inter transfer report of the shop for the last three days; its one row.</summary>
    Private Shared Function InterTransferRow(ByVal intShopID As Integer, ByVal intLineItem As Integer) As DataRow
        ' Runs the E-21 screen for the shop through Generate, over a range from three days back to
        ' today. It asserts a single row in the grid's DataTable and returns that row.
        Using frm As New Zenbevel.rptShopInterTransferReport
            frm.Show()
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today.AddDays(-3)
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopID.ToString, intLineItem)
            Assert.Empty(ShopAccountForms.Messages)
            Dim dtResult As DataTable = CType(grd.DataSource, DataTable)
            Assert.Equal(1, dtResult.Rows.Count)
            Return dtResult.Rows(0)
        End Using
    End Function

    <Fact>
    Public Sub InterTransferReportValuesEachDispatchedLineAtItsPriceWhateverItsStatus()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intToShop As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem1 As Integer = ShopAccountData.NewItem(intLineItem)
        Dim intItem2 As Integer = OtherItem(intLineItem, 50)
        ' Makes one transfer from intShopID to intToShop, dispatched yesterday. Its dispatch
        ' status is 'Inventory Adjusted' and its receive status 'Awaited', and its ID is read back
        ' for the lines.
        Dim intSTR As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblStrs (dispatch_shop_id, dispatch_status, receive_shop_id, dispatch_date, receive_status) VALUES (" & intShopID & ", 'Inventory Adjusted', " & intToShop & ", '" & Format(Date.Today.AddDays(-1), "yyyy-MM-dd") & "', 'Awaited') SELECT SCOPE_IDENTITY()"))
        ' Item 1 is dispatched 3 and item 2, priced 50, is dispatched 2. Each item has 10 in the
        ' dispatching shop's stock.
        For Each kv As KeyValuePair(Of Integer, Integer) In New Dictionary(Of Integer, Integer) From {{intItem1, 3}, {intItem2, 2}}
            ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & kv.Key & ", 10)")
            ShopAccountData.Scalar("INSERT INTO tblStrItems (Product_Item_ID, str_id, dispatch_quantity, Dispatch_Shop_ID, Receive_Shop_ID) VALUES (" & kv.Key & ", " & intSTR & ", " & kv.Value & ", " & intShopID & ", " & intToShop & ")")
        Next
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim drShop As DataRow = InterTransferRow(intShopID, intLineItem)
        ' Stock out is 3 + 2 = 5 units. Its amount values each line at its own item's price: 3 ×
        ' 100 + 2 × 50 = 400.
        Assert.Equal(5.0, CDbl(drShop("Stock Out - S")))
        Assert.Equal(400.0, CDbl(drShop("StockOutSAmount")))
    End Sub

    <Fact>
    Public Sub InterTransferReportOpensFromTheCheckClosedTheDayBeforeTheRange()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & intItem & ", 20)")
        ' A closed check four days back falls on the day before the range opens, which is three
        ' days back. For the item it counted 7 against a system quantity of 8.
        Dim intCheck As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblPhysicalInventoryChecks (shop_id, check_date, status) VALUES (" & intShopID & ", '" & Format(Date.Today.AddDays(-4), "yyyy-MM-dd") & "', 'Close') SELECT SCOPE_IDENTITY()"))
        ShopAccountData.Scalar("INSERT INTO tblPhysicalInventoryItems (shop_id, Product_Item_ID, Physical_Quantity, System_Quantity, pcheck_id) VALUES (" & intShopID & ", " & intItem & ", 7, 8, " & intCheck & ")")
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        ' OpenAmount is the 7 counted at the check, valued at 100 each to give 700. It is not the
        ' 20 now in tblShopProductInventory.
        Assert.Equal(700.0, CDbl(InterTransferRow(intShopID, intLineItem)("OpenAmount")))
        ' A later check does not change where the range opens from.
        ShopAccountData.Scalar("INSERT INTO tblPhysicalInventoryChecks (shop_id, check_date, status) VALUES (" & intShopID & ", '" & Format(Date.Today.AddDays(-1), "yyyy-MM-dd") & "', 'Close')")
        ' The check inserted above has no items. OpenAmount must still come from the check four
        ' days back.
        Assert.Equal(700.0, CDbl(InterTransferRow(intShopID, intLineItem)("OpenAmount")))
    End Sub

    <Fact>
    Public Sub ArticleMovementOfShopsAddsTheSalesReturnsToTheClosingStock()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' The shop's stock table holds 12, and 10 were received 30 days back as Purchase batch 7.
        ' The only movement in today's range is a return of 2.
        ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & intItem & ", 12)")
        ShopAccountData.Scalar("INSERT INTO tblProductionInventory (shop_id, Product_Item_ID, transfer_quantity, transaction_date, batch_type, batch_no) VALUES (@Shop, @Item, 10, @When, N'Purchase', 7)", _
                               New SqlParameter("@Shop", intShopID), New SqlParameter("@Item", intItem), New SqlParameter("@When", Date.Today.AddDays(-30)))
        ShopAccountData.AddSale(intShopID, intItem, Date.Today, -2, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        ' The multiple shop screen gives its controls other names: uiReportCriteria, UilstShop,
        ' dtFromDate, dtToDate and btnGenerateButton. Generate cannot drive it, so the steps are
        ' written out here.
        Using frm As New Zenbevel.frmArticleMovementReportMultipleShop
            frm.Show()
            Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "uiReportCriteria")
            Dim lstLines As Zenbevel.uiListControl = CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl)
            lstLines.DeSelect()
            lstLines.SelectItemsByIDs(intLineItem.ToString)
            Dim lstShops As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "UilstShop")
            lstShops.DeSelect()
            lstShops.SelectItemsByIDs(intShopID.ToString)
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtFromDate").Value = Date.Today
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtToDate").Value = Date.Today
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateButton").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            Dim drItem As DataRow = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable).Rows(0)
            ' ClosingStock must be 10, and column A must be 12, the same as the quantity put in
            ' tblShopProductInventory.
            Assert.Equal(10.0, CDbl(drItem("ClosingStock")))
            Assert.Equal(12.0, CDbl(drItem("A")))
        End Using
    End Sub

    ''' <summary>
    ''' Takes the same steps as Generate for the single shop screen, whose controls use the other
    ''' names. It also asserts no message and a single row, then returns the grid for the column
    ''' checks.
    ''' </summary>
    Private Shared Function SingleShopMovement(ByVal frm As Zenbevel.frmArticleMovementReportSingleShop, ByVal intShopID As Integer, ByVal intLineItem As Integer) As Janus.Windows.GridEX.GridEX
        frm.Show()
        Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "uiReportCriteria")
        Dim lstLines As Zenbevel.uiListControl = CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl)
        lstLines.DeSelect()
        lstLines.SelectItemsByIDs(intLineItem.ToString)
        Dim lstShops As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "UilstShop")
        lstShops.DeSelect()
        lstShops.SelectItemsByIDs(intShopID.ToString)
        TestHelpers.Ctl(Of DateTimePicker)(frm, "dtFromDate").Value = Date.Today
        TestHelpers.Ctl(Of DateTimePicker)(frm, "dtToDate").Value = Date.Today
        ShopAccountForms.Messages.Clear()
        TestHelpers.Ctl(Of Button)(frm, "btnGenerateButton").PerformClick()
        Assert.Empty(ShopAccountForms.Messages)
        Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
        Assert.Equal(1, grd.RowCount)
        Return grd
    End Function

    <Fact>
    Public Sub ArticleMovementOfOneShopInAmountsAtCostShowsTheCostAmounts()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & intItem & ", 10)")
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmArticleMovementReportSingleShop
            Dim grd As Janus.Windows.GridEX.GridEX = SingleShopMovement(frm, intShopID, intLineItem)
            ' The detail and view options are set after generating. The assertions show that the
            ' grid's visible columns follow the radio buttons without a second generate.
            TestHelpers.Ctl(Of RadioButton)(frm, "optAmount").Checked = True
            TestHelpers.Ctl(Of RadioButton)(frm, "optCost").Checked = True
            ' OpeningbAmt and the other ...bAmt columns are valued at cost, OpeningAmt and the others at the retail price.
            Assert.True(grd.RootTable.Columns("OpeningbAmt").Visible)
            Assert.True(grd.RootTable.Columns("SalesbAmt").Visible)
            Assert.False(grd.RootTable.Columns("OpeningAmt").Visible)
            Assert.False(grd.RootTable.Columns("SalesAmt").Visible)
            ' ClosingStock, the quantity column, is hidden because optAmount asks for amounts
            ' only.
            Assert.False(grd.RootTable.Columns("ClosingStock").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ArticleMovementOfOneShopKeepsItsReportDetailWhenTheViewOptionChanges()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & intItem & ", 10)")
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmArticleMovementReportSingleShop
            Dim grd As Janus.Windows.GridEX.GridEX = SingleShopMovement(frm, intShopID, intLineItem)
            ' Amounts with the retail view: the retail amount columns show, while the cost amounts
            ' and the quantity stay hidden.
            TestHelpers.Ctl(Of RadioButton)(frm, "optAmount").Checked = True
            TestHelpers.Ctl(Of RadioButton)(frm, "optRetail").Checked = True
            Assert.True(grd.RootTable.Columns("OpeningAmt").Visible)
            Assert.False(grd.RootTable.Columns("OpeningbAmt").Visible)
            Assert.False(grd.RootTable.Columns("ClosingStock").Visible)
            ' optBoth brings the quantity column back beside the amounts. Choosing optCost
            ' afterwards must keep it, so the report detail survives the change of view.
            TestHelpers.Ctl(Of RadioButton)(frm, "optBoth").Checked = True
            TestHelpers.Ctl(Of RadioButton)(frm, "optCost").Checked = True
            Assert.True(grd.RootTable.Columns("ClosingStock").Visible)
            Assert.True(grd.RootTable.Columns("OpeningbAmt").Visible)
            Assert.False(grd.RootTable.Columns("OpeningAmt").Visible)
            ' With quantities only and optBothView, the quantity column stays, while both the
            ' retail and the cost amount columns are hidden.
            TestHelpers.Ctl(Of RadioButton)(frm, "optQuantity").Checked = True
            TestHelpers.Ctl(Of RadioButton)(frm, "optBothView").Checked = True
            Assert.True(grd.RootTable.Columns("ClosingStock").Visible)
            Assert.False(grd.RootTable.Columns("OpeningAmt").Visible)
            Assert.False(grd.RootTable.Columns("OpeningbAmt").Visible)
        End Using
    End Sub

End Class
