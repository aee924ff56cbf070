Imports System.Windows.Forms

' I-01 franchise sales report (rptFranchiseSalesReport): the shop list holds the franchise shops
' (ownership 1) only; Generate lists the chosen franchise's sales lines with the sales less the
' franchise's share (its commission sharing rate in force on the from date). The special report splits
' a sale without discount by the franchise's gross sales margin sharing into head office and shop
' shares.
Public Class FranchiseSalesTests

    <Fact>
    Public Sub FranchiseSalesAreListedLessTheFranchisesShare()
        ' NewShop(1) and NewShop(2) give one shop of each ownership, so the list check below can
        ' show that only the franchise kind is offered.
        Dim intFranchise As Integer = ShopAccountData.NewShop(1)
        Dim intOwn As Integer = ShopAccountData.NewShop(2)
        ' Passed to NewItem and then used as the line item to select in the product criteria, so
        ' NewItem must be what sets it.
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' Four units at 100 make the 400 of sales asserted below; the hour keeps the sale inside
        ' today.
        Dim intSale As Integer = ShopAccountData.AddSale(intFranchise, intItem, Date.Today.AddHours(10), 4, 100)
        ' A sharing rate of 20 with a start date before today, so it is the rate in force on the
        ' report's from date; the sales less that share are 400 - 20% of 400 = 320.
        ShopAccountData.Scalar("INSERT INTO tblDefShopCommissionSharing (shop_id, discount_id, discount_percentage, start_date) VALUES (" & intFranchise & ", 1, 20, '2024-01-01')")
        ShopAccountForms.SignIn(intFranchise)
        ' Refilled after the shops exist and the user is signed in, since lists such as the shop
        ' list are read from the application hash table.
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptFranchiseSalesReport
            frm.Show()
            Dim lstShops As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
            Dim lstIDs As New List(Of Integer)
            ' The shop list's DataView is walked row by row to collect every Shop ID it offers.
            For Each drv As DataRowView In CType(lstShops.ListItem.DataSource, DataView)
                lstIDs.Add(CInt(drv("Shop ID")))
            Next
            Assert.Contains(intFranchise, lstIDs)
            Assert.DoesNotContain(intOwn, lstIDs)
            Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
            ' lstLineItems is fetched by reflection with NonPublic included, so it is reached even
            ' if it is not public; selecting the test item's line item keeps the report to that
            ' item.
            CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(intLineItem.ToString)
            lstShops.ListItem.SelectedValue = intFranchise
            ' Cleared just before Generate so the empty check sees only messages raised while the
            ' report is built.
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            ' Generate binds its result to the grid as a DataTable, which is read back directly.
            Dim dtRows As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            Assert.Equal(1, dtRows.Rows.Count)
            Assert.Equal(intSale, CInt(dtRows.Rows(0)("Inv. #")))
            ' Columns 9 and 12 are read by position, so reordering the report's columns changes
            ' what these checks see: 4 x 100 = 400 sales, then 400 less the 20 share = 320.
            Assert.Equal(400D, CDec(dtRows.Rows(0)(9)))
            Assert.Equal(320D, CDec(dtRows.Rows(0)(12)))
        End Using
    End Sub

    <Fact>
    Public Sub CardAndCustomerCreditSalesTypesLeaveOutCashSales()
        Dim intFranchise As Integer = ShopAccountData.NewShop(1)
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ' Any card will do; the lowest credit_card_id is taken so the sale carries a card id that
        ' exists.
        Dim intCard As Integer = CInt(ShopAccountData.Scalar("SELECT MIN(credit_card_id) FROM tblDefCreditCards"))
        ' A cash sale with no card argument: the row the cleared cash options must drop.
        ShopAccountData.AddSale(intFranchise, intItem, Date.Today.AddHours(10), 1, 100)
        ' The extra arguments give this sale the card, making it the one row left once both cash
        ' boxes are cleared.
        Dim intCardSale As Integer = ShopAccountData.AddSale(intFranchise, intItem, Date.Today.AddHours(11), 2, 100, 0, intCard)
        ShopAccountForms.SignIn(intFranchise)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptFranchiseSalesReport
            frm.Show()
            Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
            CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(intLineItem.ToString)
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo").ListItem.SelectedValue = intFranchise
            ' Only the two cash options are turned off; the other sale types are left as the form
            ' sets them.
            TestHelpers.Ctl(Of CheckBox)(frm, "chkCash").Checked = False
            TestHelpers.Ctl(Of CheckBox)(frm, "chkCashCard").Checked = False
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            Dim dtRows As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            ' One row, the card sale: the 10:00 cash sale is removed by its type, not by its date.
            Assert.Equal(1, dtRows.Rows.Count)
            Assert.Equal(intCardSale, CInt(dtRows.Rows(0)("Inv. #")))
        End Using
    End Sub

    <Fact>
    Public Sub SpecialReportSplitsASaleByTheGrossSalesMarginSharing()
        Dim intFranchise As Integer = ShopAccountData.NewShop(1)
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.AddSale(intFranchise, intItem, Date.Today.AddHours(10), 4, 100)
        ' The sharing row's discount_id is looked up as the Gross Sales Margin entry of
        ' cboDiscountSharing rather than written as a fixed id, so the special report applies the
        ' margin split.
        ShopAccountData.Scalar("INSERT INTO tblDefShopCommissionSharing (shop_id, discount_id, discount_percentage, start_date) SELECT " & intFranchise & ", cboID, 20, '2024-01-01' FROM cboTableCollection WHERE cboTableName = 'cboDiscountSharing' AND ENGL_US = 'Gross Sales Margin'")
        ShopAccountForms.SignIn(intFranchise)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptFranchiseSalesReport_Special
            frm.Show()
            Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
            CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(intLineItem.ToString)
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo").ListItem.SelectedValue = intFranchise
            ' Choosing the shop fills the head office share box with 100 less the sharing rate:
            ' 100 - 20 = 80.
            Assert.Equal(80D, CDec(TestHelpers.Ctl(Of TextBox)(frm, "txtOldHO_Share").Text))
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            Dim drSale As DataRow = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable).Rows(0)
            ' The 400 sold without discount is split by that 80: 400 x 80% = 320 to head office
            ' and 400 x 20% = 80 to the shop.
            Assert.Equal(400D, CDec(drSale("Retail Net Sales")))
            Assert.Equal(320D, CDec(drSale("HO Share")))
            Assert.Equal(80D, CDec(drSale("Shop Share")))
        End Using
    End Sub

    <Fact>
    Public Sub SpecialReportTakesAShareOfFivePercentAsFivePercent()
        Dim intFranchise As Integer = ShopAccountData.NewShop(1)
        Dim intLineItem As Integer
        Dim intItem As Integer = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.AddSale(intFranchise, intItem, Date.Today.AddHours(10), 4, 100)
        ' A sharing rate of 95 leaves head office 100 - 95 = 5, which the box must show as 5.
        ShopAccountData.Scalar("INSERT INTO tblDefShopCommissionSharing (shop_id, discount_id, discount_percentage, start_date) SELECT " & intFranchise & ", cboID, 95, '2024-01-01' FROM cboTableCollection WHERE cboTableName = 'cboDiscountSharing' AND ENGL_US = 'Gross Sales Margin'")
        ShopAccountForms.SignIn(intFranchise)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.rptFranchiseSalesReport_Special
            frm.Show()
            Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
            CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(intLineItem.ToString)
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo").ListItem.SelectedValue = intFranchise
            Assert.Equal(5D, CDec(TestHelpers.Ctl(Of TextBox)(frm, "txtOldHO_Share").Text))
            ShopAccountForms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(ShopAccountForms.Messages)
            Dim drSale As DataRow = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable).Rows(0)
            ' 400 x 5% = 20 to head office and the remaining 380 to the shop; the two shares add
            ' back to the 400 of sales.
            Assert.Equal(20D, CDec(drSale("HO Share")))
            Assert.Equal(380D, CDec(drSale("Shop Share")))
        End Using
    End Sub

End Class
