Imports System.Data.SqlClient
Imports DAL
Imports Model

' Shop account closing (frmShopAccountClosing, ShopAccountClosingDAL): the balance a new closing
' proposes, the closings listed newest first, and Delete taking back only the latest one.
Public Class ShopAccountClosingTests

    ''' <summary>A closing as frmShopAccountClosing's FillModel builds it.</summary>
    Private Function Closing(ByVal intShopID As Integer, ByVal dtWhen As Date, ByVal dblBalance As Double, ByVal dblDifference As Double) As ShopOpeningBalance
        ' Fills the fields the screen sets. Dated and TransactionTime both take the closing
        ' moment.
        Dim objClosing As New ShopOpeningBalance
        With objClosing
            .ShopID = intShopID
            .Dated = dtWhen
            .TransactionTime = dtWhen
            .ClosingBalance = dblBalance
            .CashDifference = dblDifference
            .Comments = "Test closing"
            ' The payable to head office comes from the DAL's OpeningPayableToHO, as on the
            ' screen.
            .FranchiseClosingPayableToHO = New ShopAccountClosingDAL().OpeningPayableToHO
        End With
        ' The closing's activity log gets the shop and the test's user, title and group.
        ShopAccountData.Logged(objClosing.ActivityLog, intShopID)
        Return objClosing
    End Function

    <Fact>
    Public Sub NewClosingIsLastBalancePlusEntriesSinceLessCardTakings()
        ShopAccountData.LoadConfiguration()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objIncome As AccountHead = ShopAccountData.NewHead("Income", intShopID)
        ' A closing at 18:00 yesterday of 1000 that was 25 short.
        Assert.True(New ShopAccountClosingDAL().Add(Closing(intShopID, Date.Today.AddDays(-1).AddHours(18), 1000, -25)))
        ' Entries of the last three minutes, all after that closing: income 500, head office -200
        ' and card 300.
        ShopAccountData.AddEntry(intShopID, objIncome.AccountID, 500, Date.Now.AddMinutes(-3))
        ShopAccountData.AddEntry(intShopID, ShopAccountData.HeadID("Head Office"), -200, Date.Now.AddMinutes(-2))
        ShopAccountData.AddEntry(intShopID, ShopAccountData.HeadID("Credit Card"), 300, Date.Now.AddMinutes(-1))

        Dim dtNow As Date = Date.Now
        Dim objDAL As New ShopAccountClosingDAL
        ' Yesterday's 1000 less its 25 short, plus 500 - 200 + 300 taken since, less the 300 on cards
        ' (customer receipts of the window count as well).
        Dim objBalance As ShopOpeningBalance = objDAL.GetShopClosingBalance(intShopID, dtNow)
        Assert.True(objBalance.IsValidToCloseAccount)
        ' 975 is 1000 less the 25 difference, and 600 is 500 - 200 + 300. The window's customer
        ' receipts are added as the DAL reports them, and the 300 of card takings comes off. The 2
        ' is the number of decimal places compared.
        Assert.Equal(975 + 600 + objDAL.GetCustomerBalance(intShopID, dtNow) - 300, objBalance.ClosingBalance, 2)

        ' A closing dated later than now proposes nothing.
        Assert.False(objDAL.GetShopClosingBalance(intShopID, Date.Now.AddDays(1)).IsValidToCloseAccount)
    End Sub

    ''' <summary>A customer receipt or payment the shop took two minutes ago.</summary>
    Private Sub CustomerMoney(ByVal intShopID As Integer, ByVal strType As String, ByVal dblAmount As Double)
        ' The same moment fills both transaction_time and transaction_date.
        ShopAccountData.Scalar("INSERT INTO tblMemberReceipts (shop_id, transaction_type, amount, transaction_time, transaction_date) VALUES (@Shop, @Type, @Amount, @When, @When)", _
                               New SqlParameter("@Shop", intShopID), New SqlParameter("@Type", strType), New SqlParameter("@Amount", dblAmount), New SqlParameter("@When", Date.Now.AddMinutes(-2)))
    End Sub

    <Fact>
    Public Sub CustomerMoneyTakenByOtherShopsStaysOutOfTheClosing()
        ShopAccountData.LoadConfiguration()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim intOtherShopID As Integer = ShopAccountData.NewShop()
        Dim objDAL As New ShopAccountClosingDAL
        ' A closing of 1000 with no difference, yesterday evening.
        Assert.True(objDAL.Add(Closing(intShopID, Date.Today.AddDays(-1).AddHours(18), 1000, 0)))
        ' Since then the shop took a customer receipt of 100, and the other shop one of 400 and
        ' paid out 150.
        CustomerMoney(intShopID, "CustReceipt", 100)
        CustomerMoney(intOtherShopID, "CustReceipt", 400)
        CustomerMoney(intOtherShopID, "CustPayment", 150)

        Dim objBalance As ShopOpeningBalance = objDAL.GetShopClosingBalance(intShopID, Date.Now)
        Assert.True(objBalance.IsValidToCloseAccount)
        ' 1000 + 100: only this shop's receipt counts. The other shop's 400 in and 150 out change
        ' nothing.
        Assert.Equal(1100, objBalance.ClosingBalance, 2)
    End Sub

    <Fact>
    Public Sub ClosingsAreListedNewestFirstAndDeleteTakesBackTheLatest()
        ShopAccountData.LoadConfiguration()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objDAL As New ShopAccountClosingDAL
        ' Two closings a day apart: 100, then 250.
        Assert.True(objDAL.Add(Closing(intShopID, Date.Today.AddDays(-2).AddHours(18), 100, 0)))
        Assert.True(objDAL.Add(Closing(intShopID, Date.Today.AddDays(-1).AddHours(18), 250, 0)))

        Dim dtClosings As DataTable = objDAL.GetAll(intShopID.ToString)
        Assert.Equal(2, dtClosings.Rows.Count)
        ' Newest first, so yesterday's 250 is row 0.
        Assert.Equal(250D, CDec(dtClosings.Rows(0)("Closing Balance")))

        ' Delete is given only the shop and its log, with no date, and the latest closing is the
        ' one removed.
        Dim objDelete As New ShopOpeningBalance
        objDelete.ShopID = intShopID
        ShopAccountData.Logged(objDelete.ActivityLog, intShopID)
        Assert.True(objDAL.Deleted(objDelete))
        dtClosings = objDAL.GetAll(intShopID.ToString)
        Assert.Equal(1, dtClosings.Rows.Count)
        ' Only the older closing of 100 is left.
        Assert.Equal(100D, CDec(dtClosings.Rows(0)("Closing Balance")))
    End Sub

End Class
