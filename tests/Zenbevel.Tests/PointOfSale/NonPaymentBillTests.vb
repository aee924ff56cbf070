Imports System.Windows.Forms
Imports DAL
Imports Model

' The non-payment till (frmNonPaymentTill) saves a bill the customer pays at the sale till; the
' sale till scans the bill (F3, frmCtrlScaneNonPaymentBill) and looks it up with SearchInvoices,
' refusing a bill already marked scanned.
Public Class NonPaymentBillTests

    <Fact>
    Public Sub BillIsFoundUnscannedThenMarkedScanned()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim objItem As Product = ProductData.NewProduct(ProductData.NewLineItem(), 120)
        Dim intItem As Integer = CInt(PointOfSaleData.Row("SELECT MIN(Product_Item_ID) FROM tblProductItem WHERE Product_ID = " & objItem.ProductID)(0))

        Dim objBill As New SaleAndReturn
        With objBill
            .Shop.ShopID = PointOfSaleData.ShopID()
            .SaleDateTime = Date.Now
            .Customer.MemberName = ""
            .GrossTotal = 360
            .NetTotal = 360
            .CashAmount = 360
            .UserInfo.UserID = 1
            .UserInfo.POSCode = PointOfSaleData.NewPOSCode()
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
        Assert.Equal(360.0, CDbl(PointOfSaleData.Row("SELECT Cash_amt FROM tblSalesNPTill WHERE shop_id = " & objBill.Shop.ShopID & " AND sale_id = " & objBill.SaleID)(0)))

        Dim dtFound As DataTable = NonPaymentTillDAL.SearchInvoices(objBill.Shop.ShopID, "", CStr(objBill.SaleID), New DateTime(1900, 1, 1), Date.Today.AddDays(1))
        Assert.Equal(1, dtFound.Rows.Count)
        Assert.NotEqual("True", dtFound.Rows(0)("IsScanned").ToString)
        Assert.Equal(360.0, CDbl(dtFound.Rows(0)("Net Total")))

        Assert.True(NonPaymentTillDAL.MarkIsScanned(objBill.Shop.ShopID, objBill.SaleID))
        dtFound = NonPaymentTillDAL.SearchInvoices(objBill.Shop.ShopID, "", CStr(objBill.SaleID), New DateTime(1900, 1, 1), Date.Today.AddDays(1))
        Assert.Equal("True", dtFound.Rows(0)("IsScanned").ToString)
    End Sub

    ''' <summary>
    ''' At the sale till a scanned bill (F3) fills the screen, and Ctrl+S saves it as the till's cash
    ''' sale of the bill's items.
    ''' </summary>
    <Fact>
    Public Sub ScannedBillIsSavedAtTheSaleTillWithCtrlS()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim objItem As Product = ProductData.NewProduct(ProductData.NewLineItem(), 80)
        Dim intItem As Integer = CInt(PointOfSaleData.Row("SELECT MIN(Product_Item_ID) FROM tblProductItem WHERE Product_ID = " & objItem.ProductID)(0))
        Dim objBill As New SaleAndReturn
        With objBill
            .Shop.ShopID = PointOfSaleData.ShopID()
            .SaleDateTime = Date.Now
            .Customer.MemberName = ""
            .GrossTotal = 160
            .NetTotal = 160
            .CashAmount = 160
            .UserInfo.UserID = 1
            .UserInfo.POSCode = PointOfSaleData.NewPOSCode()
            .TransactionType = Utility.Utility.EnumSaleTransactionType.Cash
            .Comments = ""
            .ActivityLog.LogGroup = "Shop Activities"
            .ActivityLog.ScreenTitle = "Non Payment Till"
            .ActivityLog.UserID = 1
            .ActivityLog.ShopID = .Shop.ShopID
            Dim objLine As New SaleAndReturnItems(0, intItem, 2, 80, 0)
            objLine.ProductBatchNo = ""
            .ListOfSaleItems.Add(objLine)
        End With
        Assert.True(New NonPaymentTillDAL().Add(objBill, Utility.Utility.EnumActions.Save, ""))

        PointOfSaleData.SignInAtTill(objBill.Shop.ShopID)
        Dim strTill As String = "shop_id = " & objBill.Shop.ShopID & " AND pos_code = 'POS1'"
        Dim intBefore As Integer = CInt(PointOfSaleData.Row("SELECT COUNT(*) FROM tblSales WHERE " & strTill)(0))
        Using frm As New Zenbevel.frmSaleAndReturn
            frm.Show()
            PointOfSaleData.ScanBill(frm, objBill.SaleID)
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {New KeyEventArgs(Keys.Control Or Keys.S)})
        End Using

        Assert.Equal(intBefore + 1, CInt(PointOfSaleData.Row("SELECT COUNT(*) FROM tblSales WHERE " & strTill)(0)))
        Dim drSale As DataRow = PointOfSaleData.Row("SELECT s.NT_amount, s.Cash_amt, l.qty, l.product_item_id FROM tblSales s INNER JOIN tblSalesLineItems l ON l.shop_id = s.shop_id AND l.sale_id = s.sale_id WHERE s.sale_id = (SELECT MAX(sale_id) FROM tblSales WHERE " & strTill & ") AND s.shop_id = " & objBill.Shop.ShopID)
        Assert.Equal(160.0, CDbl(drSale("NT_amount")))
        Assert.Equal(160.0, CDbl(drSale("Cash_amt")))
        Assert.Equal(2.0, CDbl(drSale("qty")))
        Assert.Equal(intItem, CInt(drSale("product_item_id")))
    End Sub

    ''' <summary>
    ''' A bill is found at its own shop only: another shop's bill, numbered by that shop, is not
    ''' what this shop's sale till scans (SearchInvoices), nor the last bill of this shop's till of
    ''' the same code (Ctrl+L, Maxinvoice), nor listed among this shop's bills
    ''' (GetNonPaymentTillinvoices).
    ''' </summary>
    <Fact>
    Public Sub AnotherShopsBillIsNotFoundAtThisShop()
        PointOfSaleData.LoadConfiguration()
        Dim intShop As Integer = PointOfSaleData.ShopID()
        Dim objBill As SaleAndReturn = SaleTests.CashInvoice(PointOfSaleData.NewPOSCode(), PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 90)), 1, 90)
        objBill.Shop.ShopID = CustomerData.NewShop()
        Assert.True(New NonPaymentTillDAL().Add(objBill, Utility.Utility.EnumActions.Save, ""))

        Assert.Empty(NonPaymentTillDAL.SearchInvoices(intShop, "", CStr(objBill.SaleID), New DateTime(1900, 1, 1), Date.Today.AddDays(1)).Select("shop_id <> " & intShop))
        Assert.Empty(NonPaymentTillDAL.Maxinvoice(intShop, objBill.UserInfo.POSCode, "").Rows)
        Assert.Empty(NonPaymentTillDAL.GetNonPaymentTillinvoices(intShop, "", "", Date.Today, Date.Today).Select("shop_id <> " & intShop))
    End Sub

    ''' <summary>
    ''' On a till whose computer is a Terminal the non-payment till opens read-only.
    ''' </summary>
    <Fact>
    Public Sub TillOnATerminalOpensReadOnly()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.SignInAtTill(PointOfSaleData.ShopID())
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.POSType = "Terminal"
        Try
            Using frm As New Zenbevel.frmNonPaymentTill
                frm.Show()
                Assert.False(TestHelpers.Ctl(Of Button)(frm, "btnSave").Enabled)
            End Using
            Assert.Empty(MessageBoxes.Seen)
        Finally
            Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.POSType = ""
        End Try
    End Sub

End Class
