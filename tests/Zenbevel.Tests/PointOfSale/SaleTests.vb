Imports DAL
Imports Model

' Sales and returns at the till (frmSaleAndReturn): the invoice its FillModel builds, saved through
' SaleAndReturnDAL.Add, and the last invoice (Ctrl+L) read back through MaxInvoices and updated
' (Ctrl+U).
Public Class SaleTests

    ''' <summary>A cash invoice of one line, as FillModel fills it from the grid and the totals.</summary>
    Friend Shared Function CashInvoice(ByVal strPOS As String, ByVal intItemID As Integer, ByVal dblQty As Double, ByVal dblRate As Double) As SaleAndReturn
        Dim objSale As New SaleAndReturn
        With objSale
            .Shop.ShopID = PointOfSaleData.ShopID()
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

    <Fact>
    Public Sub CashSaleIsSavedAndIsTheTillsLastInvoice()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 250))
        Dim strPOS As String = PointOfSaleData.NewPOSCode()

        Dim objSale As SaleAndReturn = CashInvoice(strPOS, intItem, 2, 250)
        Dim strMsg As String = ""
        Assert.True(New SaleAndReturnDAL().Add(objSale, Utility.Utility.EnumActions.Save, strMsg))

        Dim drSale As DataRow = PointOfSaleData.Row("SELECT NT_amount, Cash_amt, pos_code FROM tblSales WHERE shop_id = " & objSale.Shop.ShopID & " AND sale_id = " & objSale.SaleID)
        Assert.Equal(500.0, CDbl(drSale("NT_amount")))
        Assert.Equal(500.0, CDbl(drSale("Cash_amt")))
        Dim drLine As DataRow = PointOfSaleData.Row("SELECT qty, unit_price, is_return_item FROM tblSalesLineItems WHERE shop_id = " & objSale.Shop.ShopID & " AND sale_id = " & objSale.SaleID)
        Assert.Equal(2.0, CDbl(drLine("qty")))
        Assert.Equal(250.0, CDbl(drLine("unit_price")))

        Dim dtLast As DataTable = SaleAndReturnDAL.MaxInvoices(objSale.Shop.ShopID, strPOS, "", Nothing, Nothing, "")
        Assert.Equal(1, dtLast.Rows.Count)
        Assert.Equal(objSale.SaleID, CInt(dtLast.Rows(0)("Invoice #")))
        Assert.Equal(500.0, CDbl(dtLast.Rows(0)("Net Total")))
    End Sub

    ''' <summary>
    ''' The payment option of the sale screen decides the account the invoice is posted to: cash to
    ''' Cash Sales, card to Credit Card, credit to the Customer account as a negative amount with the
    ''' invoice marked as a credit sale.
    ''' </summary>
    <Theory>
    <InlineData(Utility.Utility.EnumSaleTransactionType.Cash, "Cash Sales", 300.0, False)>
    <InlineData(Utility.Utility.EnumSaleTransactionType.CreditCard, "Credit Card", 300.0, False)>
    <InlineData(Utility.Utility.EnumSaleTransactionType.Credit, "Customer", -300.0, True)>
    Public Sub SaleIsPostedToTheAccountOfItsPayment(ByVal enmType As Utility.Utility.EnumSaleTransactionType, ByVal strAccount As String, ByVal dblAmount As Double, ByVal blnCreditSale As Boolean)
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        PointOfSaleData.EnsureAccountHead("Credit Card", "Income")
        PointOfSaleData.EnsureAccountHead("Customer", "Income")
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 150))
        Dim objSale As SaleAndReturn = CashInvoice(PointOfSaleData.NewPOSCode(), intItem, 2, 150)
        objSale.TransactionType = enmType
        Assert.True(New SaleAndReturnDAL().Add(objSale, Utility.Utility.EnumActions.Save, ""))

        Dim dtPosted As DataTable = PointOfSaleData.Rows("SELECT h.field_name, t.amount FROM tblAccountTransactions t INNER JOIN tblDefAccountHeads h ON t.account_id = h.account_id WHERE t.shop_id = " & objSale.Shop.ShopID & " AND t.sale_id = " & objSale.SaleID & " AND t.pos_code = '" & objSale.UserInfo.POSCode & "'")
        Assert.Equal(1, dtPosted.Rows.Count)
        Assert.Equal(strAccount, dtPosted.Rows(0)("field_name"))
        Assert.Equal(dblAmount, CDbl(dtPosted.Rows(0)("amount")))
        Assert.Equal(blnCreditSale, Not IsDBNull(PointOfSaleData.Row("SELECT isCreditSale FROM tblSales WHERE shop_id = " & objSale.Shop.ShopID & " AND sale_id = " & objSale.SaleID)(0)))
    End Sub

    ''' <summary>
    ''' The sale screen's product box (standard barcodes) takes an item's code as the SKU list joins it
    ''' for a line item with sizes and colours (product number, size code, colour code), and a plain
    ''' product number as it is.
    ''' </summary>
    <Fact>
    Public Sub ProductBoxTakesTheCodeOfASizeAndColourItem()
        PointOfSaleData.LoadConfiguration()
        Dim ucCode As New Zenbevel.uiCtrlProductCode
        ucCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Dim txtCode As System.Windows.Forms.MaskedTextBox = TestHelpers.Ctl(Of System.Windows.Forms.MaskedTextBox)(ucCode, "txtProductCode")
        txtCode.Text = "000123-007-001"
        Assert.Equal("000123-007-001", txtCode.Text)
        txtCode.Text = "000123"
        Assert.Equal("000123", txtCode.Text)
    End Sub

    ''' <summary>
    ''' A credit sale to a customer is owed by that customer: the invoice names the customer and its shop
    ''' (the customer ledger reads them), and the outstanding the sale screen shows grows by its total.
    ''' </summary>
    <Fact>
    Public Sub CreditSaleIsOwedByItsCustomer()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Customer", "Income")
        Dim intShop As Integer = PointOfSaleData.ShopID()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShop, True)
        Dim lngBefore As Long = SaleAndReturnDAL.GetCustomerCurrentOutStanding(intShop, objCustomer.MemberID)
        Dim objSale As SaleAndReturn = SaveCreditSale(PointOfSaleData.NewPOSCode(), objCustomer, 2, 175)

        Dim drSale As DataRow = PointOfSaleData.Row("SELECT member_id, MemberShopID, isCreditSale FROM tblSales WHERE shop_id = " & intShop & " AND sale_id = " & objSale.SaleID)
        Assert.Equal(objCustomer.MemberID, CInt(drSale("member_id")))
        Assert.Equal(intShop, CInt(drSale("MemberShopID")))
        Assert.Equal(lngBefore + 350, SaleAndReturnDAL.GetCustomerCurrentOutStanding(intShop, objCustomer.MemberID))
    End Sub

    ''' <summary>
    ''' A cash bill whose cash falls short of its total is refused: a bill of 6000 scanned into the
    ''' sale screen (F3), cash 5000, Ctrl+S shows the screen's message and saves no sale.
    ''' </summary>
    <Fact>
    Public Sub ShortCashBillIsRefusedOnSave()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim objBill As SaleAndReturn = CashInvoice(PointOfSaleData.NewPOSCode(), PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 6000)), 1, 6000)
        Assert.True(New NonPaymentTillDAL().Add(objBill, Utility.Utility.EnumActions.Save, ""))
        PointOfSaleData.SignInAtTill(objBill.Shop.ShopID)
        Dim strTill As String = "shop_id = " & objBill.Shop.ShopID & " AND pos_code = 'POS1'"
        Dim intBefore As Integer = CInt(PointOfSaleData.Row("SELECT COUNT(*) FROM tblSales WHERE " & strTill)(0))
        Using frm As New Zenbevel.frmSaleAndReturn
            frm.Show()
            PointOfSaleData.ScanBill(frm, objBill.SaleID)
            TestHelpers.Ctl(Of System.Windows.Forms.TextBox)(frm, "txtCash").Text = "5000"
            ProductForms.SendKeyDown(frm, System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        End Using
        Assert.Contains("Invoice amount less than total.", MessageBoxes.Seen)
        Assert.Equal(intBefore, CInt(PointOfSaleData.Row("SELECT COUNT(*) FROM tblSales WHERE " & strTill)(0)))
    End Sub

    ''' <summary>
    ''' The till's last invoice (Ctrl+L) opens as a saved sale that can be edited: its cash changed,
    ''' Ctrl+U updates the sale.
    ''' </summary>
    <Fact>
    Public Sub LastInvoiceIsUpdatedWithCtrlU()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim objSale As SaleAndReturn = CashInvoice("POS1", PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 200)), 1, 200)
        Assert.True(New SaleAndReturnDAL().Add(objSale, Utility.Utility.EnumActions.Save, ""))
        PointOfSaleData.SignInAtTill(objSale.Shop.ShopID)
        Using frm As New Zenbevel.frmSaleAndReturn
            frm.Show()
            ProductForms.SendKeyDown(frm, System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
            TestHelpers.Ctl(Of System.Windows.Forms.TextBox)(frm, "txtCash").Text = "500"
            ProductForms.SendKeyDown(frm, System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U)
        End Using
        Assert.Equal(500.0, CDbl(PointOfSaleData.Row("SELECT cust_cash FROM tblSales WHERE shop_id = " & objSale.Shop.ShopID & " AND sale_id = " & objSale.SaleID)(0)))
    End Sub

    ''' <summary>
    ''' A sale updated on the sale screen (Ctrl+U) keeps its cash record at its new total, so POS Cash
    ''' Flow's system cash agrees with the sales; deleted (Ctrl+D), its cash record goes with it.
    ''' </summary>
    <Fact>
    Public Sub UpdatedSaleRewritesItsCashRecordAndDeletedSaleRemovesIt()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 1200))
        Dim strPOS As String = PointOfSaleData.NewPOSCode()
        Dim objSale As SaleAndReturn = CashInvoice(strPOS, intItem, 5, 1200)
        Assert.True(New SaleAndReturnDAL().Add(objSale, Utility.Utility.EnumActions.Save, ""))
        Dim strRecord As String = "SELECT amount FROM tblAccountTransactions WHERE shop_id = " & objSale.Shop.ShopID & " AND sale_id = " & objSale.SaleID

        Dim objUpdated As SaleAndReturn = CashInvoice(strPOS, intItem, 6, 1200)
        objUpdated.SaleID = objSale.SaleID
        Assert.True(New SaleAndReturnDAL().Add(objUpdated, Utility.Utility.EnumActions.Update, ""))
        Assert.Equal(7200.0, CDbl(PointOfSaleData.Row(strRecord)(0)))

        Assert.True(New SaleAndReturnDAL().Add(objUpdated, Utility.Utility.EnumActions.Delete, ""))
        Assert.Null(PointOfSaleData.Row(strRecord))
    End Sub

    ''' <summary>
    ''' A credit sale loaded again (Ctrl+L) is found with its customer in the customer code box, and
    ''' updated (Ctrl+U) stays hers: the invoice keeps her and she still owes its total.
    ''' </summary>
    <Fact>
    Public Sub LastCreditInvoiceKeepsItsCustomerWhenUpdated()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Customer", "Income")
        Dim intShop As Integer = PointOfSaleData.ShopID()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShop, True)
        Dim lngBefore As Long = SaleAndReturnDAL.GetCustomerCurrentOutStanding(intShop, objCustomer.MemberID)
        Dim objSale As SaleAndReturn = SaveCreditSale("POS1", objCustomer, 1, 400)
        PointOfSaleData.SignInAtTill(intShop)
        Using frm As New Zenbevel.frmSaleAndReturn
            frm.Show()
            ProductForms.SendKeyDown(frm, System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
            ProductForms.SendKeyDown(frm, System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U)
        End Using
        Assert.Equal(objCustomer.MemberID, CInt(PointOfSaleData.Row("SELECT member_id FROM tblSales WHERE shop_id = " & intShop & " AND sale_id = " & objSale.SaleID)(0)))
        Assert.Equal(lngBefore + 400, SaleAndReturnDAL.GetCustomerCurrentOutStanding(intShop, objCustomer.MemberID))
    End Sub

    ''' <summary>
    ''' A cash sale, as the sale screen sets it (Cash), to a customer of the selling shop dated on or before
    ''' her last closing is refused by the screen's save check with the closing message.
    ''' </summary>
    <Fact>
    Public Sub CashSaleDatedOnItsCustomersClosingIsRefused()
        PointOfSaleData.LoadConfiguration()
        Dim intShop As Integer = CustomerData.NewShop()
        ' A credit customer's opening balance is her first closing, dated yesterday.
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShop, True)
        Dim objSale As SaleAndReturn = CashInvoice(PointOfSaleData.NewPOSCode(), PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100)), 1, 100)
        objSale.Shop.ShopID = intShop
        objSale.Customer.MemberID = objCustomer.MemberID
        objSale.CustomerShopID = intShop
        objSale.SaleDateTime = Date.Today.AddDays(-1).AddHours(10)
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() New SaleAndReturnDAL().IsValidateForSave(objSale))
        Assert.Equal("Transaction Failed! Cusomer closing exists after the transaction date.", ex.Message)
    End Sub

    ''' <summary>
    ''' A sale put on hold for the first time is held with its VAT, as an update of the held sale
    ''' keeps it.
    ''' </summary>
    <Fact>
    Public Sub NewHeldSaleKeepsItsVat()
        PointOfSaleData.LoadConfiguration()
        Dim objSale As SaleAndReturn = CashInvoice(PointOfSaleData.NewPOSCode(), PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 400)), 1, 400)
        objSale.VATAmount = 60
        Assert.True(New SaleAndReturnDAL().AddToHold(objSale, Utility.Utility.EnumActions.Save))
        Assert.Equal(60.0, CDbl(PointOfSaleData.Row("SELECT vat FROM tblSalesHolding WHERE shop_id = " & objSale.Shop.ShopID & " AND sale_id = " & objSale.HoldingSaleID)(0)))
    End Sub

    ''' <summary>
    ''' A second invoice printed in the same session (the sale screen's print through report
    ''' services) is prepared like the first: its settings replace the earlier invoice's.
    ''' </summary>
    <Fact>
    Public Sub SecondInvoicePrintedInASessionIsPrepared()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        Dim strPOS As String = PointOfSaleData.NewPOSCode()
        Dim objFirst As SaleAndReturn = CashInvoice(strPOS, intItem, 1, 100)
        Assert.True(New SaleAndReturnDAL().Add(objFirst, Utility.Utility.EnumActions.Save, ""))
        Dim objSecond As SaleAndReturn = CashInvoice(strPOS, intItem, 2, 100)
        Assert.True(New SaleAndReturnDAL().Add(objSecond, Utility.Utility.EnumActions.Save, ""))
        Try
            SaleAndReturnDAL.proPrintInvoiceNew(objFirst, True, False, False)
            SaleAndReturnDAL.proPrintInvoiceNew(objSecond, True, False, False)
            Dim htParams As Hashtable = Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ReportParamHashTable)
            Assert.Equal(objSecond.SaleID, CInt(htParams("@SalesIds")))
        Finally
            Utility.Utility.gObjMyAppHashTable.Remove(Utility.Utility.EnumHashTableKeyConstants.ReportParamHashTable)
            Utility.Utility.gObjMyAppHashTable.Remove(Utility.Utility.EnumHashTableKeyConstants.ReportOptionHashTable)
        End Try
    End Sub

    ''' <summary>
    ''' An invoice printed through report services (SQLReportUtils.PrintInvoice), here the till's
    ''' second, goes to the printer with the lines of its sale.
    ''' </summary>
    <Fact>
    Public Sub InvoicePrintedThroughReportServicesCarriesItsSaleLines()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Cash Sales", "Income")
        MessageBoxes.Start()
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 320)
        Dim intItem As Integer = PurchasingData.ProductItemID(objProduct)
        Assert.True(New SaleAndReturnDAL().Add(CashInvoice("POS1", intItem, 1, 320), Utility.Utility.EnumActions.Save, ""))
        Dim objSale As SaleAndReturn = CashInvoice("POS1", intItem, 3, 320)
        Assert.True(New SaleAndReturnDAL().Add(objSale, Utility.Utility.EnumActions.Save, ""))
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), TestHelpers.Unique("invoice"))
        Dim strPrintDir As String = Environment.GetEnvironmentVariable("ZENBEVEL_PRINT_DIR")
        Environment.SetEnvironmentVariable("ZENBEVEL_PRINT_DIR", strFolder)
        Try
            Using objReportUtils As New Zenbevel.SQLReportUtils
                objReportUtils.PrintInvoice(objSale.Shop.ShopID, objSale.SaleID)
            End Using
        Finally
            Environment.SetEnvironmentVariable("ZENBEVEL_PRINT_DIR", strPrintDir)
        End Try
        Assert.Empty(MessageBoxes.Seen)
        Assert.Contains(objProduct.ItemName, IO.File.ReadAllText(IO.Directory.GetFiles(strFolder).Single()))
    End Sub

    ''' <summary>Saves a credit sale of a new product to the customer at the test shop's till.</summary>
    Private Shared Function SaveCreditSale(ByVal strPOS As String, ByVal objCustomer As Customer, ByVal dblQty As Double, ByVal dblRate As Double) As SaleAndReturn
        Dim objSale As SaleAndReturn = CashInvoice(strPOS, PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), dblRate)), dblQty, dblRate)
        objSale.TransactionType = Utility.Utility.EnumSaleTransactionType.Credit
        objSale.CashAmount = 0
        objSale.Customer.MemberID = objCustomer.MemberID
        objSale.Customer.MemberName = objCustomer.MemberName
        objSale.CustomerShopID = objSale.Shop.ShopID
        Assert.True(New SaleAndReturnDAL().Add(objSale, Utility.Utility.EnumActions.Save, ""))
        Return objSale
    End Function

End Class
