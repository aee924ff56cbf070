Imports DAL

' Where the STR screens take their products and quantities from: the GRN loader of the one to one
' STR (frmSTRLoaderByGRN, STROneToOneDAL.GetGRNList/GetGRNItems) and the source shop's stock with
' the inventory level kept back (frmSTRByInvLevel, STROneToOneDAL.GetShopProductQtyCrnt_invLevel),
' and the destination shops' sales of the STR by sales (frmStrBySales).
Public Class STRSourceTests

    ''' <summary>
    ''' The notes are received at a shop of its own (StockAuditData), as the loader matches a shop's supplier
    ''' invoices to its stock lines by batch number.
    ''' </summary>
    <Fact>
    Public Sub GRNLoaderListsTheShopsGRNAndItsItems()
        Dim intShop As Integer = StockAuditData.NewShop()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        StockAuditData.Receive(intShop, intItem, 12, 20, 100, Date.Today.AddDays(-1))
        Dim strBatch As String = StockTransferData.Scalar("SELECT MAX(batch_no) FROM tblProductionInventory WHERE shop_id = " & intShop).ToString
        Dim objDAL As New STROneToOneDAL

        Dim drGRN() As DataRow = objDAL.GetGRNList(intShop, Date.Today.AddDays(-3), Date.Today).Select("[Batch No] = '" & strBatch & "'")
        Assert.Equal(1, drGRN.Length)
        Assert.Equal(12.0, CDbl(drGRN(0)("Quantity")))
        Assert.Empty(objDAL.GetGRNList(StockAuditData.NewShop(), Date.Today.AddDays(-3), Date.Today).Select("[Batch No] = '" & strBatch & "'"))
        ' The date range is whole days: a GRN of yesterday is not in today's list.
        Assert.Empty(objDAL.GetGRNList(intShop, Date.Today, Date.Today).Select("[Batch No] = '" & strBatch & "'"))

        Dim dtItems As DataTable = objDAL.GetGRNItems(intShop, strBatch)
        Assert.Equal(1, dtItems.Rows.Count)
        Assert.Equal(intItem, CInt(dtItems.Rows(0)("Product_Item_ID")))
        Assert.Equal(12.0, CDbl(dtItems.Rows(0)("Quantity")))
    End Sub

    <Fact>
    Public Sub SendAllKeepsNoInventoryLevelBack()
        Dim strBatch As String = ""
        Dim intItem As Integer = StockTransferData.ReceivedItem(9, strBatch)
        Dim objModel As New Model.STROneToOne
        objModel.FromShopID = StockTransferData.Warehouse
        objModel.InvLevel_ColName = "0"
        Dim drStock() As DataRow = New STROneToOneDAL().GetShopProductQtyCrnt_invLevel(objModel).Select("Product_Item_ID = " & intItem)
        Assert.Equal(1, drStock.Length)
        Assert.Equal(9.0, CDbl(drStock(0)("Source Qty")))
        Assert.Equal(0.0, CDbl(drStock(0)("InvLevelQty")))
    End Sub

    ''' <summary>
    ''' The STR by sales screen (frmStrBySales) run for the warehouse to the shop over today's sales
    ''' of the line item, keeping back the level chosen; its product table as handed on to
    ''' frmSTRBeforeGeneration.
    ''' </summary>
    Private Shared Function STRBySales(ByVal intLineItem As Integer, ByVal strLevel As String) As DataTable
        StockAuditData.SignIn("admin", StockTransferData.Warehouse)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmStrBySales
            frm.Show()
            Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
            CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(intLineItem.ToString)
            TestHelpers.Ctl(Of System.Windows.Forms.ComboBox)(frm, "cboSourceShop").SelectedValue = StockTransferData.Warehouse
            TestHelpers.Ctl(Of System.Windows.Forms.ComboBox)(frm, "cboSourceShopInvLevel").SelectedItem = strLevel
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstDestinationShops").SelectItemsByIDs(StockTransferData.Shop.ToString)
            TestHelpers.Ctl(Of System.Windows.Forms.DateTimePicker)(frm, "dtpFromDate").Value = Date.Today
            TestHelpers.Ctl(Of System.Windows.Forms.DateTimePicker)(frm, "dtpToDate").Value = Date.Today
            TestHelpers.Ctl(Of System.Windows.Forms.Button)(frm, "btnStep").PerformClick()
            For Each frmNext As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.OfType(Of Zenbevel.frmSTRBeforeGeneration)().ToArray()
                frmNext.Close()
            Next
            Return CType(GetType(Zenbevel.frmStrBySales).GetField("dtProductHelp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), DataTable)
        End Using
    End Function

    ''' <summary>A new item with 30 received at the warehouse and sold at the shop today on lines of arrQty.</summary>
    Private Shared Function SoldItem(ByRef intLineItem As Integer, ByVal ParamArray arrQty() As Double) As Integer
        Dim objLineItem As Model.LineItem = ProductData.NewLineItem()
        intLineItem = objLineItem.LineItemID
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 100))
        Assert.True(New GRNDAL().Add(PurchasingData.NewGRN(PurchasingData.NewSupplier(), intItem, 30, 20, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))))
        For intLine As Integer = 0 To arrQty.Length - 1
            ShopAccountData.AddSale(StockTransferData.Shop, intItem, Date.Today.AddHours(10 + intLine), arrQty(intLine), 100)
        Next
        Return intItem
    End Function

    ''' <summary>
    ''' An item the shop sold on two sale lines (3 and 4) is listed once, with the 7 sold allocated
    ''' to the shop once out of the warehouse's 30.
    ''' </summary>
    <Fact>
    Public Sub STRBySalesListsAnItemSoldTwiceOnceWithItsSales()
        Dim intLineItem As Integer
        Dim intItem As Integer = SoldItem(intLineItem, 3, 4)
        Dim drItem() As DataRow = STRBySales(intLineItem, "Send All").Select("PrdItemID = " & intItem)
        Assert.Equal(1, drItem.Length)
        Assert.Equal(30.0, CDbl(drItem(0)("Source Qty")))
        Assert.Equal(7.0, CDbl(drItem(0)(StockTransferData.ShopCode)))
    End Sub

    ''' <summary>
    ''' Keeping the warehouse's minimum level (25 of its 30) back, the shop that sold 7 gets the 5
    ''' above the level.
    ''' </summary>
    <Fact>
    Public Sub STRBySalesKeepsTheSourcesLevelBack()
        Dim intLineItem As Integer
        Dim intItem As Integer = SoldItem(intLineItem, 7)
        StockTransferData.Scalar("INSERT INTO tblDefProductInvLevelNBlock (shop_id, Product_Item_ID, min_level, max_level, opt_level) VALUES (" & StockTransferData.Warehouse & ", " & intItem & ", 25, 28, 26)")
        Dim drItem() As DataRow = STRBySales(intLineItem, "Keep Min").Select("PrdItemID = " & intItem)
        Assert.Equal(1, drItem.Length)
        Assert.Equal(5.0, CDbl(drItem(0)(StockTransferData.ShopCode)))
    End Sub

End Class
