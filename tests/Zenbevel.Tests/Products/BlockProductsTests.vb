Imports DAL
Imports Model

' Blocking product items at shops (frmBlockProducts): blocking again skips the pairs already
' blocked (SQL Server's duplicate key 2627), and unblocking removes them.
Public Class BlockProductsTests

    ''' <summary>
    ''' Each Add call reports True, and the pair ends with exactly one row after two identical block
    ''' requests. A second block of a pair already blocked therefore neither fails nor adds a copy.
    ''' Blocking(False, ...) then brings the count back to 0.
    ''' </summary>
    <Fact>
    Public Sub ItemIsBlockedOnceAndUnblocked()
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 30)
        ' The item id comes from the first row that GetProductPrices returns for the new product,
        ' read from its Product_Item_ID column.
        Dim intItemID As Integer = CInt(New ProductDAL().GetProductPrices(objProduct.ProductID, False).Rows(0)("Product_Item_ID"))
        ' The shop id is read from column 1 of the first shop-list row, the same column
        ' DiscountTests reads shop ids from.
        Dim intShopID As Integer = CInt(New DiscountDAL().GetShopList().Rows(0)(1))

        Assert.True(New BlockProductsDAL().Add(Blocking(True, intItemID, intShopID)))
        Assert.True(New BlockProductsDAL().Add(Blocking(True, intItemID, intShopID)))
        Assert.Equal(1, BlockedCount(intItemID, intShopID))

        Assert.True(New BlockProductsDAL().Add(Blocking(False, intItemID, intShopID)))
        Assert.Equal(0, BlockedCount(intItemID, intShopID))
    End Sub

    ''' <summary>
    ''' Names the one item and the one shop twice: as single-entry lists and as comma-separated
    ''' strings holding one id each. The request goes through ProductData.Logged with its
    ''' ActivityLog before it is returned.
    ''' </summary>
    Private Function Blocking(ByVal blnBlock As Boolean, ByVal intItemID As Integer, ByVal intShopID As Integer) As BlockProducts
        Dim objBlock As New BlockProducts
        With objBlock
            .BlockProducts = blnBlock
            .ItemIds = New List(Of ProductItem)
            .ItemIds.Add(New ProductItem With {.ProductItemID = intItemID})
            .Shops = New List(Of Shop)
            .Shops.Add(New Shop With {.ShopID = intShopID})
            .CommaSeparatedItems = CStr(intItemID)
            .CommasSeparatedShops = CStr(intShopID)
        End With
        Return ProductData.Logged(objBlock, objBlock.ActivityLog)
    End Function

    ''' <summary>
    ''' Returns a row count rather than a yes or no, so a duplicated block would show as 2 and fail
    ''' the first assertion.
    ''' </summary>
    Private Function BlockedCount(ByVal intItemID As Integer, ByVal intShopID As Integer) As Integer
        Return New DALReports().GetDataTable("SELECT * FROM tblProductsBlocked WHERE Product_Item_ID = " & intItemID & " AND Shop_ID = " & intShopID).Rows.Count
    End Function

End Class
