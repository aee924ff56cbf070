Imports DAL
Imports Model

' The non-payment till (frmNonPaymentTill) saves a bill the customer pays at the sale till; the
' sale till scans the bill (F3, frmCtrlScaneNonPaymentBill) and looks it up with SearchInvoices,
' refusing a bill already marked scanned.
Public Class NonPaymentBillTests

    <Fact>
    Public Sub BillIsFoundUnscannedThenMarkedScanned()
        P5Data.LoadConfiguration()
        P5Data.EnsureAccountHead("Cash Sales", "Income")
        Dim objItem As Product = P2Data.NewProduct(P2Data.NewLineItem(), 120)
        Dim intItem As Integer = CInt(P5Data.Row("SELECT MIN(Product_Item_ID) FROM tblProductItem WHERE Product_ID = " & objItem.ProductID)(0))

        Dim objBill As New SaleAndReturn
        With objBill
            .Shop.ShopID = P5Data.ShopID()
            .SaleDateTime = Date.Now
            .Customer.MemberName = ""
            .GrossTotal = 360
            .NetTotal = 360
            .CashAmount = 360
            .UserInfo.UserID = 1
            .UserInfo.POSCode = P5Data.NewPOSCode()
            .TransactionType = Utility.Utility.EnumSaleTransactionType.Cash
            .Comments = ""
            .ActivityLog.LogGroup = "Shop Activities"
            .ActivityLog.ScreenTitle = "Sales and Return"
            .ActivityLog.UserID = 1
            .ActivityLog.ShopID = .Shop.ShopID
            Dim objLine As New SaleAndReturnItems(0, intItem, 3, 120, 0)
            objLine.ProductBatchNo = ""
            .ListOfSaleItems.Add(objLine)
        End With
        Dim strMsg As String = ""
        Assert.True(New NonPaymentTillDAL().Add(objBill, Utility.Utility.EnumActions.Save, strMsg))
        ' The till's bills are cash bills: their whole total is the cash amount.
        Assert.Equal(360.0, CDbl(P5Data.Row("SELECT Cash_amt FROM tblSalesNPTill WHERE shop_id = " & objBill.Shop.ShopID & " AND sale_id = " & objBill.SaleID)(0)))

        Dim dtFound As DataTable = NonPaymentTillDAL.SearchInvoices(objBill.Shop.ShopID, "", CStr(objBill.SaleID), New DateTime(1900, 1, 1), Date.Today.AddDays(1))
        Assert.Equal(1, dtFound.Rows.Count)
        Assert.NotEqual("True", dtFound.Rows(0)("IsScanned").ToString)
        Assert.Equal(360.0, CDbl(dtFound.Rows(0)("Net Total")))

        Assert.True(NonPaymentTillDAL.MarkIsScanned(objBill.Shop.ShopID, objBill.SaleID))
        dtFound = NonPaymentTillDAL.SearchInvoices(objBill.Shop.ShopID, "", CStr(objBill.SaleID), New DateTime(1900, 1, 1), Date.Today.AddDays(1))
        Assert.Equal("True", dtFound.Rows(0)("IsScanned").ToString)
    End Sub

End Class
