Imports DAL

' Where the STR screens take their products and quantities from: the GRN loader of the one to one
' STR (frmSTRLoaderByGRN, STROneToOneDAL.GetGRNList/GetGRNItems) and the source shop's stock with
' the inventory level kept back (frmSTRByInvLevel, STROneToOneDAL.GetShopProductQtyCrnt_invLevel).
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

End Class
