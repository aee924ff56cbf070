Imports DAL
Imports Model

' Shop accounting transactions (frmShopAccountingTransaction, ShopAccountTransactionDAL): an entry
' is listed in the till's cash details, the screen offers the shop's own heads only, entries made
' by a sale or claim cannot be deleted, and updates and deletes act on the chosen entry.
Public Class ShopAccountTransactionTests

    <Fact>
    Public Sub EntryIsListedInTheShopsCashDetails()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objHead As AccountHead = ShopAccountData.NewHead("Income", intShopID)
        ' An entry of 275 made now, with a comment, on till POS1 through AddEntry.
        Dim objEntry As ShopAccountTransaction = ShopAccountData.AddEntry(intShopID, objHead.AccountID, 275, Date.Now, "Test entry")

        ' Cash details are asked for the shop and till POS1, the till the entry was saved on.
        Dim dtDetails As DataTable = New ShopAccountTransactionDAL().GetCashTransDetails(Date.Now, intShopID, False, "POS1")
        ' Picks the entry by the record id that Add filled.
        Dim drEntry() As DataRow = dtDetails.Select("account_record_id = " & objEntry.AccountRecordID)
        Assert.Single(drEntry)
        ' Charge To shows the head's name, and the amount keeps its sign as +275.
        Assert.Equal(objHead.AccountName, drEntry(0)("Charge To"))
        Assert.Equal(275D, CDec(drEntry(0)("Amount")))
        ' GetAccountType returns the head's type as it was saved.
        Assert.Equal("Income", New ShopAccountTransactionDAL().GetAccountType(objHead.AccountID))
    End Sub

    <Fact>
    Public Sub ScreenOffersTheShopsHeadsButNotTheSalesOnes()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objHead As AccountHead = ShopAccountData.NewHead("Expense", intShopID)
        ' Links two system heads as well as the shop's own expense head.
        ShopAccountData.Link(intShopID, ShopAccountData.HeadID("Head Office"))
        ShopAccountData.Link(intShopID, ShopAccountData.HeadID("Cash Sales"))

        Dim dtAccounts As DataTable = New ShopAccountTransactionDAL().GetShopAccounts(intShopID)
        Assert.Single(dtAccounts.Select("account_id = " & objHead.AccountID))
        Assert.Single(dtAccounts.Select("Account_Name = 'Head Office'"))
        ' Cash Sales is linked to the shop but left out of the list the screen offers.
        Assert.Empty(dtAccounts.Select("Account_Name = 'Cash Sales'"))
        ' Two rows: the test's own head and Head Office.
        Assert.Equal(2, dtAccounts.Rows.Count)
    End Sub

    <Fact>
    Public Sub EntryMadeBySaleOrClaimCannotBeDeleted()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objHead As AccountHead = ShopAccountData.NewHead("Income", intShopID)
        Dim objPlain As ShopAccountTransaction = ShopAccountData.AddEntry(intShopID, objHead.AccountID, 10)
        Dim objClaim As ShopAccountTransaction = ShopAccountData.AddEntry(intShopID, objHead.AccountID, 20)
        Dim objSale As ShopAccountTransaction = ShopAccountData.AddEntry(intShopID, objHead.AccountID, 30)
        ' A claim reference goes on one entry and a sale reference on another, set directly in the
        ' table.
        ShopAccountData.Scalar("UPDATE tblAccountTransactions SET erf_id = 7 WHERE account_record_id = " & objClaim.AccountRecordID)
        ShopAccountData.Scalar("UPDATE tblAccountTransactions SET sale_id = 9 WHERE account_record_id = " & objSale.AccountRecordID)

        ' Only the entry with neither an erf_id nor a sale_id may be deleted.
        Assert.True(New ShopAccountTransactionDAL().IsValidForDeletion(objPlain.AccountRecordID))
        Assert.False(New ShopAccountTransactionDAL().IsValidForDeletion(objClaim.AccountRecordID))
        Assert.False(New ShopAccountTransactionDAL().IsValidForDeletion(objSale.AccountRecordID))
    End Sub

    <Fact>
    Public Sub UpdateAndDeleteActOnTheChosenEntryOfTheShop()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objHead As AccountHead = ShopAccountData.NewHead("Expense", intShopID)
        Dim objEntry As ShopAccountTransaction = ShopAccountData.AddEntry(intShopID, objHead.AccountID, -60)
        Dim objOther As ShopAccountTransaction = ShopAccountData.AddEntry(intShopID, objHead.AccountID, -5)

        ' Changes the amount and comments on the same model, with the record id unchanged.
        objEntry.Amount = -75
        objEntry.Comments = "corrected"
        Assert.True(New ShopAccountTransactionDAL().Update(objEntry))
        Dim drEntry As DataRow = ShopAccountData.Row("SELECT amount, comments FROM tblAccountTransactions WHERE account_record_id = " & objEntry.AccountRecordID)
        Assert.Equal(-75D, CDec(drEntry("amount")))
        Assert.Equal("corrected", drEntry("comments"))

        ' Delete removes that entry only. The other entry of the same shop and head stays.
        Assert.True(New ShopAccountTransactionDAL().Deleted(objEntry))
        Assert.Null(ShopAccountData.Row("SELECT account_record_id FROM tblAccountTransactions WHERE account_record_id = " & objEntry.AccountRecordID))
        Assert.NotNull(ShopAccountData.Row("SELECT account_record_id FROM tblAccountTransactions WHERE account_record_id = " & objOther.AccountRecordID))
    End Sub

End Class
