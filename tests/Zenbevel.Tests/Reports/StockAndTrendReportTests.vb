Imports System.Data.SqlClient
Imports System.Windows.Forms

' Reports of the group whose faults were mended: the sales trend (C-61) keeps the sales or the
' returns as its option says and gives the years ticked, any one alone; the expiry report (G-05) gives the closing stock of the batches that
' expire in the range; the order point report (D-06) shows each item's stock against its level;
' the sale person report (C-12) lists the chosen shop's sale persons and totals its rows; the sales and stock (C-22) and
' sales analysis (C-41) reports with Show Stock give the closing stock of each shop and of the shops together. Each test
' makes its own shop, items and rows (ShopAccountData, ShopAccountForms) and signs in for that shop.
Public Class StockAndTrendReportTests

    Private Shared Function Generate(ByVal frm As Form, ByVal strShopIDs As String, ByVal intLineItem As Integer) As Janus.Windows.GridEX.GridEX
        frm.Show()
        Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
        Dim lstLines As Zenbevel.uiListControl = CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl)
        lstLines.DeSelect()
        lstLines.SelectItemsByIDs(intLineItem.ToString)
        Dim lstShops As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
        lstShops.DeSelect()
        lstShops.SelectItemsByIDs(strShopIDs)
        ShopAccountForms.Messages.Clear()
        TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
        Return TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
    End Function

    Private Shared Function NewStockedItem(ByVal intShopID As Integer, ByRef intLineItem As Integer, ByVal dtExpiry As Date) As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.Scalar("INSERT INTO tblProductionInventory (shop_id, Product_Item_ID, transfer_quantity, transaction_date, expiry_date, batch_type, batch_no) VALUES (@Shop, @Item, 20, @When, @Expiry, N'Purchase', 7)", _
                      New SqlParameter("@Shop", intShopID), New SqlParameter("@Item", intItem), New SqlParameter("@When", Date.Today.AddDays(-30)), New SqlParameter("@Expiry", dtExpiry))
        Return intItem
    End Function

    <Fact>
    Public Sub SalesTrendSalesOnlyLeavesOutReturns()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today, 3, 100)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddMinutes(1), -1, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strMonth As String = Date.Today.ToString("MMM", Globalization.CultureInfo.InvariantCulture)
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
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddYears(-1), 2, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strMonth As String = Date.Today.ToString("MMM", Globalization.CultureInfo.InvariantCulture)
        Using frm As New Zenbevel.frmAtsSalesTrendAnalysis
            frm.Show()
            TestHelpers.Ctl(Of RadioButton)(frm, "optSalesOnly").Checked = True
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
        ShopAccountData.Scalar("INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity) VALUES (" & intShopID & ", " & intItem & ", 12)")
        ShopAccountData.Scalar("INSERT INTO tblDefProductInvLevelNBlock (shop_id, Product_Item_ID, min_level, opt_level, max_level) VALUES (" & intShopID & ", " & intItem & ", 20, 25, 30)")
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmAtsShopInventoryExceeding
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopID, intLineItem)
            Assert.Empty(ShopAccountForms.Messages)
            Assert.Equal(1, grd.RowCount)
            Assert.Equal(12.0, CDbl(grd.GetRow(0).Cells("Quantity").Value))
            Assert.Equal(-8.0, CDbl(grd.GetRow(0).Cells("Diff").Value))
        End Using
    End Sub

    <Fact>
    Public Sub SalesReportsWithStockShowTheClosingStockOfEachShopAndOfTheShopsTogether()
        Dim intShopA As Integer = ShopAccountData.NewShop()
        Dim intShopB As Integer = ShopAccountData.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = NewStockedItem(intShopA, intLineItem, Date.Today.AddDays(90))
        ShopAccountData.Scalar("INSERT INTO tblProductionInventory (shop_id, Product_Item_ID, transfer_quantity, transaction_date) VALUES (" & intShopB & ", " & intItem & ", 8, @When)", New SqlParameter("@When", Date.Today.AddDays(-30)))
        ShopAccountData.AddSale(intShopB, intItem, Date.Today, 3, 100)
        ShopAccountForms.SignIn(intShopA)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using mdi As New Zenbevel.MDIParent1, frm As New Zenbevel.rptSalesAndStock
            mdi.Show()
            mdi.ShowForm(frm)
            TestHelpers.Ctl(Of CheckBox)(frm, "chkClosing").Checked = True
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopA & "," & intShopB, intLineItem)
            Assert.Empty(ShopAccountForms.Messages)
            Dim strShopA As String = ShopAccountData.Scalar("SELECT shop_code FROM tblDefShops WHERE shop_id = " & intShopA).ToString
            Dim strShopB As String = ShopAccountData.Scalar("SELECT shop_code FROM tblDefShops WHERE shop_id = " & intShopB).ToString
            Assert.Equal(20.0, CDbl(grd.GetRow(0).Cells(strShopA & "-ST Qty").Value))
            Assert.Equal(5.0, CDbl(grd.GetRow(0).Cells(strShopB & "-ST Qty").Value))
        End Using
        Using mdi As New Zenbevel.MDIParent1, frm As New Zenbevel.frmSalesAnalysisReport
            mdi.Show()
            mdi.ShowForm(frm)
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
        Dim intType As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblDefEmployeeType (field_name, field_code, sort_order) VALUES (@Name, 'P9', 1) SELECT SCOPE_IDENTITY()", New SqlParameter("@Name", Unique("P9 type "))))
        Dim objEmployee As New Model.ShopEmployee
        With objEmployee
            .EmployeeName = Unique("P9 seller ")
            .EmployeeCode = Unique("S")
            .Shop.ShopID = intShopID
            .EmployeeType.EmployeeTypeID = intType
            .IsSalesPerson = True
            .EmployeeStartDate = Date.Today.AddYears(-1)
        End With
        ShopAccountData.Logged(objEmployee.ActivityLog, intShopID)
        Assert.True(New DAL.ShopEmployeeDAL().Add(objEmployee))
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptSalePersonWiseSaleReport
            frm.Show()
            Dim lstShops As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
            lstShops.DeSelect()
            lstShops.SelectItemsByIDs(intShopID.ToString)
            Dim lstSellers As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstSalePersonInfo")
            Assert.Equal(1, lstSellers.ListItem.Items.Count)
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").GetTotalRow()
            Assert.Empty(ShopAccountForms.Messages)
        End Using
    End Sub

End Class
