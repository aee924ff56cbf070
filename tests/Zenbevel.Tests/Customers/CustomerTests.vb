Imports DAL
Imports Model

' Customers (frmCustomerInfo, CustomerDAL): a credit customer is saved with the opening balance as
' its first closing and the shop's next number taken; the card number the customer lists carry is
' the one a typed code is looked up by; per line item discounts of a customer type are read from its
' comments; a new customer's membership fee is booked to the account of its payment; a card renewed
' with no renewal date given is renewed as of now.
Public Class CustomerTests

    <Fact>
    Public Sub CreditCustomerIsSavedWithItsOpeningBalanceAndTheNextNumber()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, True, 750)
        Assert.Equal(1, objCustomer.MemberNo)
        Assert.Equal(2, New CustomerDAL().GetNextNo(intShopID))

        Dim drCustomer As DataRow = CustomerData.Row("SELECT member_name, allow_credit, gender, card_duplicate_no FROM tblMemberInfo WHERE member_id = " & objCustomer.MemberID)
        Assert.Equal(objCustomer.MemberName, drCustomer("member_name"))
        Assert.True(CBool(drCustomer("allow_credit")))
        Assert.Equal("Male", drCustomer("gender"))
        Assert.Equal(750D, CDec(CustomerData.Row("SELECT closing_balance FROM tblMemberClosing WHERE member_id = " & objCustomer.MemberID)(0)))
        ' A cash customer has no opening closing.
        Dim objCash As Customer = CustomerData.NewCustomer(intShopID, False)
        Assert.Null(CustomerData.Row("SELECT closing_balance FROM tblMemberClosing WHERE member_id = " & objCash.MemberID))
    End Sub

    <Fact>
    Public Sub CustomerListCarriesTheCardNumberTypedCodesAreLookedUpBy()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, True, 100)
        Dim strShopCode As String = CStr(CustomerData.Row("SELECT ShopMembershipCode FROM tblDefShops WHERE shop_id = " & intShopID)(0))
        Dim strExpected As String = Right("000" & strShopCode, 3) & "-000001-1-01"

        Dim drListed() As DataRow = New CustomerDAL().GetCustomerHelpList().Select("[Customer ID] = " & objCustomer.MemberID)
        Assert.Single(drListed)
        Assert.Equal(strExpected, drListed(0)("Customer No"))
        ' The code box turns a typed "000001-01" into the full number of that form and looks it up in this list.
        Assert.Matches("^\d{3}-000001-\d+-01$", New CustomerDAL().GetPrevCustomerCode("000001-01"))
    End Sub

    <Fact>
    Public Sub LineItemDiscountsKeptInTheTypesCommentsAreSplitPerLineItem()
        CustomerData.LoadConfiguration()
        CustomerData.SetSetting("Multiple_Customer_Disc", "True")
        Try
            Dim intTypeID As Integer = CustomerData.NewType(0)
            CustomerData.Scalar("UPDATE tblDefMemberTypes SET comments = '3,10|7,5.5' WHERE member_type_id = " & intTypeID & " SELECT 1")
            Dim drDiscounts() As DataRow = New CustomerTypeDAL().GetLineItemDiscount().Select("[Customer Type ID] = " & intTypeID, "[Line Item Id]")
            Assert.Equal(2, drDiscounts.Length)
            Assert.Equal(3, CInt(drDiscounts(0)("Line Item Id")))
            Assert.Equal(10D, CDec(drDiscounts(0)("Discount Percentage")))
            Assert.Equal(7, CInt(drDiscounts(1)("Line Item Id")))
            Assert.Equal(5.5D, CDec(drDiscounts(1)("Discount Percentage")))
        Finally
            CustomerData.LoadConfiguration()
        End Try
    End Sub

    ''' <summary>
    ''' A new customer's membership fee, paid as the customer screen passes its payment option (CASH or
    ''' CREDIT_CARD), is booked to Membership Cash or to the card account.
    ''' </summary>
    <Theory>
    <InlineData(Utility.Utility.EnumPaymentMode.CASH, "Membership Cash")>
    <InlineData(Utility.Utility.EnumPaymentMode.CREDIT_CARD, "Credit Card")>
    Public Sub MembershipFeeIsBookedToTheAccountOfItsPayment(ByVal enmPayment As Utility.Utility.EnumPaymentMode, ByVal strAccount As String)
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        CustomerData.NewCustomer(intShopID, False, 0, enmPayment)
        Assert.Equal(strAccount, CustomerData.Row("SELECT h.field_name FROM tblAccountTransactions t INNER JOIN tblDefAccountHeads h ON t.account_id = h.account_id WHERE t.shop_id = " & intShopID)(0))
    End Sub

    ''' <summary>
    ''' With the loyalty club on, a card renewed with no renewal date given (the customer screen gives
    ''' none) is renewed as of now, when a new customer is saved and when a customer is updated.
    ''' </summary>
    <Fact>
    Public Sub CardRenewedWithNoDateGivenIsRenewedNow()
        CustomerData.LoadConfiguration()
        CustomerData.SetSetting("MemberClubPointSystemAvailable", "True")
        Try
            Dim intShopID As Integer = CustomerData.NewShop()
            Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, False, 0, 0, True)
            Assert.Equal(Date.Today, CDate(CustomerData.Row("SELECT Renewal_Date FROM tblDefMemberCardRenewal WHERE Customer_id = " & objCustomer.MemberID)(0)).Date)

            ' The update renews the card in the renewal row kept under the customer's member_id.
            CustomerData.Scalar("INSERT INTO tblDefMemberCardRenewal (member_id, shop_id) VALUES (" & objCustomer.MemberID & ", " & intShopID & ") SELECT 1")
            Assert.True(New CustomerDAL().Update(objCustomer))
            Assert.Equal(Date.Today, CDate(CustomerData.Row("SELECT Renewal_Date FROM tblDefMemberCardRenewal WHERE member_id = " & objCustomer.MemberID)(0)).Date)
            Assert.Equal(1, CInt(CustomerData.Row("SELECT card_duplicate_no FROM tblMemberInfo WHERE member_id = " & objCustomer.MemberID)(0)))
        Finally
            CustomerData.LoadConfiguration()
        End Try
    End Sub

End Class
