Imports DAL
Imports Model

' Sales and returns at the till (frmSaleAndReturn): the invoice its FillModel builds, saved through
' SaleAndReturnDAL.Add, and the last invoice (Ctrl+L) read back through MaxInvoices.
Public Class SaleTests

    ''' <summary>A cash invoice of one line, as FillModel fills it from the grid and the totals.</summary>
    Private Function CashInvoice(ByVal strPOS As String, ByVal intItemID As Integer, ByVal dblQty As Double, ByVal dblRate As Double) As SaleAndReturn
        Dim objSale As New SaleAndReturn
        With objSale
            .Shop.ShopID = P5Data.ShopID()
            .SaleDateTime = Date.Now
            .Customer.MemberName = ""
            .GrossTotal = dblQty * dblRate
            .NetTotal = dblQty * dblRate
            .CashAmount = dblQty * dblRate
            .UserInfo.UserID = 1
            .UserInfo.POSCode = strPOS
            .TransactionType = Utility.Utility.EnumSaleTransactionType.Cash
            .Comments = ""
            .ActivityLog.LogGroup = "Shop Activities"
            .ActivityLog.ScreenTitle = "Sales and Return"
            .ActivityLog.UserID = 1
            .ActivityLog.ShopID = .Shop.ShopID
            Dim objLine As New SaleAndReturnItems(0, intItemID, dblQty, dblRate, dblRate)
            objLine.ProductBatchNo = ""
            .ListOfSaleItems.Add(objLine)
        End With
        Return objSale
    End Function

    Private Function ItemOf(ByVal objProduct As Product) As Integer
        Return CInt(P5Data.Row("SELECT MIN(Product_Item_ID) FROM tblProductItem WHERE Product_ID = " & objProduct.ProductID)(0))
    End Function

    <Fact>
    Public Sub CashSaleIsSavedAndIsTheTillsLastInvoice()
        P5Data.LoadConfiguration()
        P5Data.EnsureAccountHead("Cash Sales", "Income")
        Dim intItem As Integer = ItemOf(P2Data.NewProduct(P2Data.NewLineItem(), 250))
        Dim strPOS As String = P5Data.NewPOSCode()

        Dim objSale As SaleAndReturn = CashInvoice(strPOS, intItem, 2, 250)
        Dim strMsg As String = ""
        Assert.True(New SaleAndReturnDAL().Add(objSale, Utility.Utility.EnumActions.Save, strMsg))

        Dim drSale As DataRow = P5Data.Row("SELECT NT_amount, Cash_amt, pos_code FROM tblSales WHERE shop_id = " & objSale.Shop.ShopID & " AND sale_id = " & objSale.SaleID)
        Assert.Equal(500.0, CDbl(drSale("NT_amount")))
        Assert.Equal(500.0, CDbl(drSale("Cash_amt")))
        Dim drLine As DataRow = P5Data.Row("SELECT qty, unit_price, is_return_item FROM tblSalesLineItems WHERE shop_id = " & objSale.Shop.ShopID & " AND sale_id = " & objSale.SaleID)
        Assert.Equal(2.0, CDbl(drLine("qty")))
        Assert.Equal(250.0, CDbl(drLine("unit_price")))

        Dim dtLast As DataTable = SaleAndReturnDAL.MaxInvoices(objSale.Shop.ShopID, strPOS, "", Nothing, Nothing, "")
        Assert.Equal(1, dtLast.Rows.Count)
        Assert.Equal(objSale.SaleID, CInt(dtLast.Rows(0)("Invoice #")))
        Assert.Equal(500.0, CDbl(dtLast.Rows(0)("Net Total")))
    End Sub

End Class
