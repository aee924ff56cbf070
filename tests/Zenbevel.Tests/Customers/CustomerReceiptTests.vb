Imports DAL
Imports Model

' Customer receipts and payments (frmCustomerReceipt, CustomerReceiptDAL, CustomerPaymentDAL): a credit
' customer's receipt is kept as a CustReceipt and lowers what the customer owes since the last
' closing (in the till's balance too), a payment to him is a CustPayment and raises it; a customer with no opening
' balance, a receipt number used twice in the shop and a receipt dated before the last closing are
' refused.
Public Class CustomerReceiptTests

    ''' <summary>
    ''' A receipt of 300 against a 1000 opening balance is checked in two stores: the
    ''' tblMemberReceipts row typed CustReceipt, and a 'Customer Sales' account transaction whose
    ''' entity_id is the receipt's ID.
    ''' </summary>
    <Fact>
    Public Sub ReceiptLowersWhatTheCustomerOwes()
        ' Configuration is reloaded first so the test starts from the stored settings, whatever an
        ' earlier test switched on with SetSetting.
        CustomerData.LoadConfiguration()
        Dim objCustomer As Customer = CustomerData.NewCustomer(CustomerData.NewShop(), True, 1000)
        Dim objReceipt As CustomerReceipt = CustomerData.NewReceipt(objCustomer, 300)

        Dim drReceipt As DataRow = CustomerData.Row("SELECT transaction_type, amount FROM tblMemberReceipts WHERE member_receipt_id = " & objReceipt.CustomerReceiptID)
        Assert.Equal("CustReceipt", drReceipt("transaction_type"))
        Assert.Equal(300D, CDec(drReceipt("amount")))
        Assert.Equal(300D, CDec(CustomerData.Row("SELECT amount FROM tblAccountTransactions WHERE credit_for = 'Customer Sales' AND entity_id = " & objReceipt.CustomerReceiptID)(0)))

        ' A zero-amount receipt model only carries the customer here;
        ' CalculateSalesAgainstCustomer fills its totals: closing 1000, received 300, no sales.
        Dim objAccount As CustomerReceipt = CustomerData.ReceiptModel(objCustomer, 0)
        Assert.True(New CustomerReceiptDAL().CalculateSalesAgainstCustomer(objAccount))
        Assert.Equal(1000, objAccount.LastClosingAmount)
        Assert.Equal(300, objAccount.ReceiveAmount)
        Assert.Equal(0, objAccount.SaleAmount)
    End Sub

    <Fact>
    Public Sub PaymentToTheCustomerRaisesWhatIsOwed()
        CustomerData.LoadConfiguration()
        Dim objCustomer As Customer = CustomerData.NewCustomer(CustomerData.NewShop(), True, 1000)
        ' A payment goes into the same tblMemberReceipts table as a receipt; only its
        ' transaction_type tells them apart.
        Dim objPayment As CustomerPayment = CustomerData.NewPayment(objCustomer, 120)
        Assert.Equal("CustPayment", CustomerData.Row("SELECT transaction_type FROM tblMemberReceipts WHERE member_receipt_id = " & objPayment.CustomerPaymentID)(0))

        ' The 120 appears as PaidAmount and leaves ReceiveAmount at zero, so payments and receipts
        ' are summed apart.
        Dim objAccount As CustomerReceipt = CustomerData.ReceiptModel(objCustomer, 0)
        Assert.True(New CustomerReceiptDAL().CalculateSalesAgainstCustomer(objAccount))
        Assert.Equal(120, objAccount.PaidAmount)
        Assert.Equal(0, objAccount.ReceiveAmount)
    End Sub

    <Fact>
    Public Sub TillShowsWhatTheCustomerOwesAfterReceiptsAndPayments()
        CustomerData.LoadConfiguration()
        Dim objCustomer As Customer = CustomerData.NewCustomer(CustomerData.NewShop(), True, 1000)
        CustomerData.NewReceipt(objCustomer, 300)
        ' Outstanding is the last closing less receipts plus payments: 1000 - 300 = 700, and after
        ' the payment of 50 it is 750, returned as a Long.
        Assert.Equal(700L, SaleAndReturnDAL.GetCustomerCurrentOutStanding(objCustomer.Shop.ShopID, objCustomer.MemberID))
        CustomerData.NewPayment(objCustomer, 50)
        Assert.Equal(750L, SaleAndReturnDAL.GetCustomerCurrentOutStanding(objCustomer.Shop.ShopID, objCustomer.MemberID))
    End Sub

    <Fact>
    Public Sub CustomerWithoutOpeningBalanceIsRefused()
        CustomerData.LoadConfiguration()
        ' Passing False gives a cash customer, who gets no tblMemberClosing row, so there is no
        ' opening balance to receive against.
        Dim objCustomer As Customer = CustomerData.NewCustomer(CustomerData.NewShop(), False)
        ' IsValidateForSave signals a refusal by throwing, not by returning False; ThrowsAny
        ' accepts any exception type, so only the message is checked.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New CustomerReceiptDAL().IsValidateForSave(CustomerData.ReceiptModel(objCustomer, 100), objCustomer.Shop.ShopID))
        Assert.Equal("Define Customer Opening Balance First", ex.Message)
    End Sub

    <Fact>
    Public Sub ReceiptNumberUsedTwiceInTheShopIsRefused()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objFirst As Customer = CustomerData.NewCustomer(intShopID, True, 500)
        CustomerData.NewReceipt(objFirst, 100, "R-1")
        Dim objSecond As Customer = CustomerData.NewCustomer(intShopID, True, 500)
        ' The second customer reuses R-1 in the same shop and is refused, so the number must be
        ' unique per shop, not per customer.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New CustomerReceiptDAL().IsValidateForSave(CustomerData.ReceiptModel(objSecond, 50, "R-1"), intShopID))
        Assert.Equal("Receipt No already exists against Customer", ex.Message)
        ' Another shop may use the same number.
        CustomerData.NewReceipt(CustomerData.NewCustomer(CustomerData.NewShop(), True, 500), 50, "R-1")
    End Sub

    <Fact>
    Public Sub ReceiptOnOrBeforeTheLastClosingIsRefused()
        CustomerData.LoadConfiguration()
        Dim objCustomer As Customer = CustomerData.NewCustomer(CustomerData.NewShop(), True, 1000)
        Dim objReceipt As CustomerReceipt = CustomerData.ReceiptModel(objCustomer, 100)
        ' The opening date is the customer's last closing; one hour before it falls on or before
        ' that closing.
        objReceipt.TransactionDate = objCustomer.OpeningDate.AddHours(-1)
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New CustomerReceiptDAL().IsValidateForSave(objReceipt, objCustomer.Shop.ShopID))
        ' Only the start of the message is compared.
        Assert.StartsWith("Receipt date must be greater than Last Closing of Customer", ex.Message)
    End Sub

End Class
