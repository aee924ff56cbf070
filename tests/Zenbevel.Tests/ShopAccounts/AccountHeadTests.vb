Imports DAL
Imports Model

' Account heads (frmDefAccountHeads, AccountHeadDAL): a head is saved and listed, names and codes
' stay unique, a head with entries is kept, and the system heads the data layer looks up are there.
Public Class AccountHeadTests

    <Fact>
    Public Sub HeadIsSavedAndListedWithItsType()
        ShopAccountData.LoadConfiguration()
        Dim objHead As AccountHead = ShopAccountData.HeadModel(TestHelpers.Unique("Test head "), "Expense")
        Assert.True(New AccountHeadDAL().IsValidateForSave(objHead))
        Assert.True(New AccountHeadDAL().Add(objHead))

        Dim drHead() As DataRow = New AccountHeadDAL().GetAll().Select("[Account ID] = " & objHead.AccountID)
        Assert.Single(drHead)
        Assert.Equal(objHead.AccountName, drHead(0)("Account Name"))
        Assert.Equal("Expense", drHead(0)("Account Type"))
    End Sub

    <Fact>
    Public Sub SecondHeadOfTheSameNameOrCodeIsRefused()
        Dim objHead As AccountHead = ShopAccountData.NewHead("Income", ShopAccountData.NewShop())

        Dim objSameName As AccountHead = ShopAccountData.HeadModel(objHead.AccountName, "Income")
        objSameName.AccountCode = TestHelpers.Unique("C")
        Assert.Equal(Utility.Utility.gstrMsgDuplicateName, Assert.Throws(Of Exception)(Function() New AccountHeadDAL().IsValidateForSave(objSameName)).Message)

        Dim objSameCode As AccountHead = ShopAccountData.HeadModel(TestHelpers.Unique("Test head "), "Income")
        objSameCode.AccountCode = objHead.AccountCode
        Assert.Equal(Utility.Utility.gstrMsgDuplicateCode, Assert.Throws(Of Exception)(Function() New AccountHeadDAL().IsValidateForSave(objSameCode)).Message)

        ' Its own row is no duplicate of itself when it is updated.
        Assert.True(New AccountHeadDAL().IsValidateForSave(objHead))
    End Sub

    <Fact>
    Public Sub HeadWithEntriesIsKeptAndOneWithoutGoesWithItsShopLinks()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        Dim objUsed As AccountHead = ShopAccountData.NewHead("Expense", intShopID)
        ShopAccountData.AddEntry(intShopID, objUsed.AccountID, -40)
        Assert.Throws(Of Exception)(Function() New AccountHeadDAL().IsValidateForDelete(objUsed))

        Dim objUnused As AccountHead = ShopAccountData.NewHead("Expense", intShopID)
        objUnused.ShopID = -1
        Assert.True(New AccountHeadDAL().IsValidateForDelete(objUnused))
        Assert.True(New AccountHeadDAL().Deleted(objUnused))
        Assert.Null(ShopAccountData.Row("SELECT account_id FROM tblDefAccountHeads WHERE account_id = " & objUnused.AccountID))
        Assert.Null(ShopAccountData.Row("SELECT account_id FROM tblAccountShopBAB WHERE account_id = " & objUnused.AccountID))
    End Sub

    <Fact>
    Public Sub SystemHeadsTheDataLayerLooksUpAreThere()
        ' The goods receipt notes find their cash purchase head by code, the cash screens by name.
        Dim dtHeads As DataTable = New AccountHeadDAL().GetAll()
        Assert.Single(dtHeads.Select("[Account Code] = 'Vendor Purchase'"))
        For Each strName As String In New String() {"Cash Sales", "Credit Card", "Head Office", "Bank Account", "Customer Claims"}
            Assert.Single(dtHeads.Select("[Account Name] = '" & strName & "' AND [Read Only] = 'ReadOnly'"))
        Next
    End Sub

End Class
