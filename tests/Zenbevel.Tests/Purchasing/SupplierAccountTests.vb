Imports DAL
Imports Model

' The supplier account the purchasing jobs keep: a credit note edited on frmGRN (GRNDAL.Update)
' carries its new total to the ledger, and a payment saved as frmSupplierPayments' FillModel
' builds it is read back by the payment summary and the payments list of that screen.
Public Class SupplierAccountTests

    ''' <summary>
    ''' Loads the purchasing lists, signs in as admin and stores that user in the global user info
    ''' before the SKU and account head lists are loaded; the user is returned so each model's User
    ''' can carry it.
    ''' </summary>
    Private Shared Function SignedIn() As SecurityUser
        PurchasingData.LoadLists()
        Dim objUser As SecurityUser = New SecurityUserDAL().FindValidUser("admin", "admin")
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = objUser
        ' The lists the sign-in loads that the note's edit reads: the prices of the SKUs and the
        ' account heads (the 'Vendor Purchase' head of the cash account).
        Zenbevel.ModUtlGlobalFunctions.AddSKUListToHashTable()
        Zenbevel.ModAccountHeadLists.AddAccountHeadListToHashTable()
        Return objUser
    End Function

    ''' <summary>
    ''' Sums every ledger row of one transaction and type. The result is an Object because no
    ''' matching rows gives DBNull, which the cash case checks. Both values are joined into the SQL
    ''' text.
    ''' </summary>
    Private Shared Function LedgerAmount(ByVal intTransactionID As Integer, ByVal strType As String) As Object
        Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, _
            "SELECT SUM(amount) FROM tblSupplierAccounts WHERE transaction_id = " & intTransactionID & " AND transaction_type = '" & strType & "'")
    End Function

    <Fact>
    Public Sub EditedCreditNoteCarriesItsNewTotalToTheLedger()
        Dim objUser As SecurityUser = SignedIn()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        ' Credit mode puts the note on the supplier's ledger: 5 packs at 20 post 100 as Purchase.
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 5, 20, Utility.EnumSaleTransactionType.Credit.ToString, Date.Today.AddDays(-1))
        objSI.User = objUser
        Assert.True(New GRNDAL().Add(objSI))
        Assert.Equal(100.0, CDbl(LedgerAmount(objSI.invoice_id, "Purchase")))

        ' The line goes from 5 to 8 packs; the note and the ledger follow.
        objSI.ProInv.transfer_quantity = 8
        ' Purchase quantity and both totals follow the new quantity, as NewGRN set them together:
        ' 8 at 20 gives 160.
        objSI.ProInv.Purchase_qty = 8
        objSI.invoice_amount = 160
        objSI.total_amount = 160
        Assert.True(New GRNDAL().Update(objSI, Utility.EnumSaleTransactionType.Credit.ToString))
        Assert.Equal(160.0, CDbl(LedgerAmount(objSI.invoice_id, "Purchase")))

        ' Paid in cash instead, the note leaves the supplier's account.
        objSI.payment_mode = Utility.EnumSaleTransactionType.Cash.ToString
        ' The second argument stays Credit, the mode the saved note had, while payment_mode now
        ' says Cash; the note's ledger rows go, so the sum is DBNull.
        Assert.True(New GRNDAL().Update(objSI, Utility.EnumSaleTransactionType.Credit.ToString))
        Assert.True(IsDBNull(LedgerAmount(objSI.invoice_id, "Purchase")))
    End Sub

    <Fact>
    Public Sub PaymentIsReadBackByTheSummaryAndTheList()
        Dim objUser As SecurityUser = SignedIn()
        ' Opening balance 2000 and one cash payment of 750, with no closing saved, so the summary
        ' opens at the supplier's own 2000.
        Dim objSupplier As Supplier = PurchasingData.NewSupplier(2000)
        Dim objPayment As New SupplierPayments
        With objPayment
            .Supplier = objSupplier
            .PaymentDate = Date.Today
            .PaymentAmount = 750
            .PaymentMode = New SupplierPaymentMode
            .PaymentMode.ID = 1
            .PaymentMode.Name = "Cash"
            .Invoice = New Invoice
            .Shop = New Shop
            .Shop.ShopID = PurchasingData.ShopID
            .User = objUser
            .ActivityLog = New ActivityLog
            .ActivityLog.LogGroup = "Purchase"
            .ActivityLog.UserID = 1
            .ActivityLog.ScreenTitle = "Purchasing tests"
            .ActivityLog.ShopID = -1
            ' The ledger entry repeats the 750 as a Payment and shares the payment's Shop and
            ' ActivityLog objects.
            .SupplierLedger = New SupplierLedger
            .SupplierLedger.Shop = .Shop
            .SupplierLedger.Supplier = objSupplier
            .SupplierLedger.Amount = 750
            .SupplierLedger.TransactionDate = Now
            .SupplierLedger.TransactionType = Utility.EnumTransactionType.Payment.ToString
            .SupplierLedger.ActivityLog = .ActivityLog
        End With
        Assert.True(New SupplierPaymentDAL().Add(objPayment))

        ' The closing date found here is passed to both reads, so the summary and the list start
        ' from the same point.
        Dim dtClosing As Date = New SupplierPaymentDAL().GetPurchaseLastClosingDate(objSupplier.SupplierID)
        Dim objSummary As SupplierPayments = New SupplierPaymentDAL().GetPaymentDetail(objSupplier.SupplierID, dtClosing)
        Assert.Equal(2000.0, objSummary.OpeningBalance)
        Assert.Equal(750.0, objSummary.PaidAmount)
        Dim dtPayments As DataTable = New SupplierPaymentDAL().GetAll(objSupplier.SupplierID, 0, dtClosing)
        Assert.Equal(1, dtPayments.Rows.Count)
        ' The screen reads the list's cheque bounce flag as a Boolean: a cash payment is not bounced.
        Assert.Equal(0, CInt(dtPayments.Rows(0)("cheque_bounce_status")))
    End Sub

    <Fact>
    Public Sub PurchaseReturnIsCountedByThePaymentSummary()
        SignedIn()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        ' A credit note of 10 at 20 makes the 200 of purchases the summary reports.
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 10, 20, Utility.EnumSaleTransactionType.Credit.ToString, Date.Today.AddDays(-1))
        Assert.True(New GRNDAL().Add(objSI))

        ' 3 of the note's 10 go back, as frmPurchaseReturn's FillModel and FillDetail build a new return.
        Dim objReturn As New SuppPurchaseReturn
        With objReturn
            .shop_id = PurchasingData.ShopID
            .return_id = 0
            .invoice_id = objSI.invoice_id
            ' The return draws from the Return batch series, not the Purchase one, and its line
            ' copies the header's batch number and type.
            .return_batchno = CommonDAL.GetNextBatchNo(PurchasingData.ShopID, Utility.EnumTransactionType.Return, Nothing)
            .return_no = TestHelpers.Unique("R")
            .return_date = Now
            .prev_return_date = Date.Today
            ' The return is stored negative: 3 pieces at unit price 20 make -60, matching the -3
            ' on the line.
            .return_amount = -60
            .supplier_id = objSupplier.SupplierID
            .batch_type = Utility.EnumTransactionType.Return.ToString
            .comments = ""
            .ActivityLog.ShopID = PurchasingData.ShopID
            .ActivityLog.ScreenTitle = "Purchasing tests"
            .ActivityLog.LogGroup = "Purchase"
            .ActivityLog.UserID = 1
            .ProInv = New ProductionInventory
            .ProInv.transaction_date = .return_date
            .ProInv.shop_id = PurchasingData.ShopID
            .ProInv.Product_Item_ID = intItem
            .ProInv.transfer_quantity = -3
            .ProInv.comments = ""
            .ProInv.Batch_No = .return_batchno
            .ProInv.batch_type = .batch_type
            .ProInv.Product_Unit_Price = 20
            .ProInv.product_ref_no = ""
            .ProInv.Purchase_factor = 1
            ' Price 50 is the same 50 passed to ProductData.NewProduct for this product.
            .ProInv.price = 50
            .ProInv.RowState = "New"
            .lstProInventory.Add(.ProInv)
        End With
        Assert.True(New PurchaseReturnDAL().Add(objReturn))

        Dim dtClosing As Date = New SupplierPaymentDAL().GetPurchaseLastClosingDate(objSupplier.SupplierID)
        Dim objSummary As SupplierPayments = New SupplierPaymentDAL().GetPaymentDetail(objSupplier.SupplierID, dtClosing)
        ' Purchases count the whole note, 10 at 20, whatever has gone back.
        Assert.Equal(200.0, objSummary.TotalPurchases)
        ' The screen shows the returns with the sign turned: 60 less to pay.
        Assert.Equal(-60.0, objSummary.TotalReturns)
    End Sub

    <Fact>
    Public Sub PaymentSummaryStartsFromTheLatestClosing()
        Dim objUser As SecurityUser = SignedIn()
        ' The supplier opens at 2000 thirty days back; the closing of 1500 ten days back is the
        ' later of the two.
        Dim objSupplier As Supplier = PurchasingData.NewSupplier(2000)

        ' A closing after the opening, as frmSuppAccountClosing saves it.
        Dim objClosing As New SupplierAccountClosing
        With objClosing
            .Supplier = objSupplier
            ' Today minus 10 days at 23:59 lies 20 days after the opening set by NewSupplierModel
            ' and before now.
            .ClosingDate = Date.Today.AddDays(-10).AddHours(23).AddMinutes(59)
            .ClosingBalance = 1500
            .User = objUser
            .ActivityLog = New ActivityLog
            .ActivityLog.ShopID = -1
            .ActivityLog.ScreenTitle = "Purchasing tests"
            .ActivityLog.LogGroup = "Purchase"
            .ActivityLog.UserID = 1
        End With
        Assert.True(New SupplierAccountClosingDAL().Add(objClosing))

        Dim dtClosing As Date = New SupplierPaymentDAL().GetPurchaseLastClosingDate(objSupplier.SupplierID)
        ' The latest closing date comes back exactly, time included, and the summary read from it
        ' opens at the closing's 1500, not the supplier's 2000.
        Assert.Equal(objClosing.ClosingDate, dtClosing)
        Assert.Equal(1500.0, New SupplierPaymentDAL().GetPaymentDetail(objSupplier.SupplierID, dtClosing).OpeningBalance)
    End Sub

End Class
