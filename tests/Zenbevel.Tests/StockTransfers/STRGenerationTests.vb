Imports DAL

' The STR generation job of the stock transfer screens (one to many, one to one, by inventory
' level, by sales, season end): frmSTRBeforeGeneration.btnGenerate hands its tables to
' strBeforeGeneration.Add, which writes the master STR and one STR per destination shop that has a
' quantity.
Public Class STRGenerationTests

    ''' <summary>
    ''' Generates a one-to-many STR for two items received at 50 each, with quantities 4 and 6. The
    ''' test expects a single open STR under the newest master. It goes from the warehouse to the
    ''' shop, is awaiting dispatch, and has one line per item carrying its own quantity.
    ''' </summary>
    <Fact>
    Public Sub OneToManySTRIsGeneratedForTheShopWithItsItems()
        Dim strBatch As String = ""
        ' Both items are received through the same strBatch variable, so they share whatever batch
        ' ReceivedItem hands back in it.
        Dim intItem1 As Integer = StockTransferData.ReceivedItem(50, strBatch)
        Dim intItem2 As Integer = StockTransferData.ReceivedItem(50, strBatch)
        Assert.True(New strBeforeGeneration().Add(StockTransferData.OneToMany(New Integer() {intItem1, intItem2}, New Double() {4, 6})))

        ' The generated STRs are found through the newest master STR, which is read straight after
        ' Add.
        Dim intMaster As Integer = StockTransferData.LastMasterSTR()
        Dim dtSTR As DataTable = StockTransferData.Rows("SELECT str_id, str_status, dispatch_shop_id, dispatch_status, receive_shop_id, receive_status FROM tblStrs WHERE str_master_id = " & intMaster)
        ' Only the shop has a quantity, so the master holds exactly one STR.
        Assert.Equal(1, dtSTR.Rows.Count)
        Assert.Equal("Open", dtSTR.Rows(0)("str_status").ToString)
        Assert.Equal(StockTransferData.Warehouse, CInt(dtSTR.Rows(0)("dispatch_shop_id")))
        Assert.Equal(StockTransferData.Shop, CInt(dtSTR.Rows(0)("receive_shop_id")))
        Assert.Equal("Awaited", dtSTR.Rows(0)("dispatch_status").ToString)
        Dim dtItems As DataTable = StockTransferData.Rows("SELECT product_item_id, str_quantity FROM tblStrItems WHERE str_id = " & dtSTR.Rows(0)("str_id").ToString & " ORDER BY product_item_id")
        Assert.Equal(2, dtItems.Rows.Count)
        ' Lines are picked by product_item_id with DataTable.Select, so the ORDER BY does not
        ' affect these checks.
        Assert.Equal(4.0, CDbl(dtItems.Select("product_item_id = " & intItem1)(0)("str_quantity")))
        Assert.Equal(6.0, CDbl(dtItems.Select("product_item_id = " & intItem2)(0)("str_quantity")))
    End Sub

    ''' <summary>
    ''' Checks what Get_STR_ShopQty returns for the master. The single shop row must carry the 5
    ''' ordered and the product_item_id of the line that quantity came from.
    ''' </summary>
    <Fact>
    Public Sub MasterShopQuantitiesBelongToTheirProductRows()
        Dim strBatch As String = ""
        Dim intItem As Integer = StockTransferData.ReceivedItem(50, strBatch)
        Assert.True(New strBeforeGeneration().Add(StockTransferData.OneToMany(New Integer() {intItem}, New Double() {5})))

        ' What the master STR view (frmMasterSTRViewDetail) reads back for the shop.
        Dim objView As New Model.MasterSTRView
        objView.Master_STRID = StockTransferData.LastMasterSTR()
        Dim dtQty As DataTable = New STRMasterViewDAL().Get_STR_ShopQty(objView)
        Assert.Equal(1, dtQty.Rows.Count)
        Assert.Equal(StockTransferData.Shop, CInt(dtQty.Rows(0)("shop_id")))
        Assert.Equal(5.0, CDbl(dtQty.Rows(0)("order_quantity")))
        Assert.Equal(intItem, CInt(dtQty.Rows(0)("Product_Item_ID")))
    End Sub

    <Fact>
    Public Sub ShopWithNoQuantityGetsNoSTR()
        Dim strBatch As String = ""
        Dim intItem As Integer = StockTransferData.ReceivedItem(50, strBatch)
        ' With a zero quantity for the only item, Add still reports success, but no STR row is
        ' written under the new master.
        Assert.True(New strBeforeGeneration().Add(StockTransferData.OneToMany(New Integer() {intItem}, New Double() {0})))
        Assert.Equal(0, CInt(StockTransferData.Scalar("SELECT COUNT(*) FROM tblStrs WHERE str_master_id = " & StockTransferData.LastMasterSTR())))
    End Sub

End Class
