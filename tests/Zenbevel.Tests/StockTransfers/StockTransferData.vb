Imports DAL
Imports Model

' What the stock transfer tests share: the seeded warehouse (shop 1, WH) and shop (shop 2,
' SH01), a product of its own received at the warehouse through a goods receipt note (PurchasingData), and
' the STR working table the generation screen (frmSTRBeforeGeneration) hands to
' strBeforeGeneration.Add.
Friend NotInheritable Class StockTransferData

    Friend Const Warehouse As Integer = 1
    Friend Const Shop As Integer = 2
    Friend Const ShopCode As String = "SH01"

    ''' <summary>A new product's item, dblQty of it received at the warehouse; the note's batch in strBatchNo.</summary>
    Friend Shared Function ReceivedItem(ByVal dblQty As Double, ByRef strBatchNo As String) As Integer
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(PurchasingData.NewSupplier(), intItem, dblQty, 20, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Assert.True(New GRNDAL().Add(objSI))
        strBatchNo = objSI.batch_no
        Return intItem
    End Function

    ''' <summary>
    ''' The generation screen's tables for items sent from the warehouse to the shop: the products
    ''' (Source Qty, then the shop's quantity and previous balance, then the two totals), the
    ''' destination shops keyed by code, and their delivery media.
    ''' </summary>
    Friend Shared Function OneToMany(ByVal arrItems() As Integer, ByVal arrQty() As Double) As Model.strBeforeGeneration
        Dim dtProducts As New DataTable
        dtProducts.Columns.Add("PrdItemID", GetType(Integer))
        dtProducts.Columns.Add("Source Qty", GetType(Double))
        dtProducts.Columns.Add(ShopCode, GetType(Double))
        dtProducts.Columns.Add(ShopCode & "-Prev Bal", GetType(Double))
        dtProducts.Columns.Add("Total Order Qty", GetType(Double))
        dtProducts.Columns.Add("Src.Bal Qty", GetType(Double))
        For i As Integer = 0 To arrItems.Length - 1
            dtProducts.Rows.Add(arrItems(i), 50, arrQty(i), 0, arrQty(i), 50 - arrQty(i))
        Next
        Dim dtShops As New DataTable
        dtShops.Columns.Add("ShopID", GetType(Integer))
        dtShops.Columns.Add("ShopCode", GetType(String))
        dtShops.Columns.Add("ShopName", GetType(String))
        dtShops.PrimaryKey = New DataColumn() {dtShops.Columns("ShopCode")}
        dtShops.Rows.Add(Shop, ShopCode, "Main Shop")
        Dim objSTR As New Model.strBeforeGeneration
        With objSTR
            .Inc_SourceQty = "False"
            .STR_RefNo = TestHelpers.Unique("Test ")
            .STRDate = Date.Today
            .STR_Products = dtProducts
            .Destination_Shop = dtShops
            .Delivery_Media = New DAL.strBeforeGeneration().FillSTRShopGrid(dtShops, "")
            .Source_ShopID = Warehouse
            .STR_Mode = "OneToMany"
            .RefNo = ""
            .ActivityLog.ShopID = -1
            .ActivityLog.ScreenTitle = "Stock transfer tests"
            .ActivityLog.LogGroup = "Inventory Mgmt -> Build STR"
            .ActivityLog.UserID = 1
        End With
        Return objSTR
    End Function

    Friend Shared Function Rows(ByVal strSql As String) As DataTable
        Return New DALReports().GetDataTable(strSql)
    End Function

    Friend Shared Function Scalar(ByVal strSql As String) As Object
        Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql)
    End Function

    ''' <summary>The master STR just generated (the newest).</summary>
    Friend Shared Function LastMasterSTR() As Integer
        Return CInt(Scalar("SELECT MAX(str_master_id) FROM tblStrMaster"))
    End Function

    Friend Shared Function Stock(ByVal intShop As Integer, ByVal intItem As Integer) As Double
        Return Val("" & Scalar("SELECT quantity FROM tblShopProductInventory WHERE shop_id = " & intShop & " AND product_item_id = " & intItem))
    End Function

End Class
