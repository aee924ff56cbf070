Imports DAL
Imports Model

' Shop opening balances of credit cards and franchises
' (frmShopOpenningBalanceForCreditCardAndFrenchise, ShopCreditCardFranchiseOpenningDAL): the amounts
' go on the shop's latest daily report and its closing; a company owned shop (ownership 2) gets no
' franchise payable.
Public Class OpeningBalanceTests

    ''' <summary>A daily report of the shop with its closing (as the daily POS closing leaves them).</summary>
    Private Function DailyReport(ByVal intShopID As Integer, ByVal dtWhen As Date) As Integer
        ' Inserts a daily report with Physical_Cash_5 at 0, then a closing row tied to it by
        ' sdr_ref_id with a zero franchise payable, so a test can see which report the amounts
        ' went on.
        Dim intSDR As Integer = CInt(ShopAccountData.Scalar("INSERT INTO tblShopDailyReport (Shop_ID, SDR_Date, Updated_On, Physical_Cash_5) VALUES (" & intShopID & ", '" & Format(dtWhen, "yyyy-MM-dd HH:mm:ss") & "', '" & Format(dtWhen, "yyyy-MM-dd HH:mm:ss") & "', 0) SELECT SCOPE_IDENTITY()"))
        ShopAccountData.Scalar("INSERT INTO tblDefShopOpenBalance (shop_id, dated, transaction_time, closing_balance, sdr_ref_id, Frenchise_Closing_PayableTo_HO) VALUES (" & intShopID & ", '" & Format(dtWhen, "yyyy-MM-dd HH:mm:ss") & "', '" & Format(dtWhen, "yyyy-MM-dd HH:mm:ss") & "', 0, " & intSDR & ", 0)")
        Return intSDR
    End Function

    ''' <summary>A shop's row as FillModel takes it from the grid.</summary>
    Private Function Opening(ByVal intShopID As Integer, ByVal strOwnership As String, ByVal dblCard As Double, ByVal dblFranchise As Double) As ShopCreditCardFranchiseOpenning
        ' Fills the shop, its ownership as text and the two amounts, and logs the activity against
        ' the shop.
        Dim objModel As New ShopCreditCardFranchiseOpenning
        objModel.ShopID = intShopID
        objModel.OwnerShop = strOwnership
        objModel.CreditCard = dblCard
        objModel.Frenchise = dblFranchise
        ShopAccountData.Logged(objModel.ActivityLog, intShopID)
        Return objModel
    End Function

    <Fact>
    Public Sub AmountsGoOnTheShopsLatestDailyReport()
        Dim intShopID As Integer = ShopAccountData.NewShop(1)
        ' Two reports a day apart; only the later one may receive the amounts.
        Dim intOld As Integer = DailyReport(intShopID, Date.Today.AddDays(-2))
        Dim intLatest As Integer = DailyReport(intShopID, Date.Today.AddDays(-1))

        ' The card amount 1500 goes to Physical_Cash_5 of the latest report and the franchise
        ' amount 250 to the payable of that report's closing.
        Assert.True(New ShopCreditCardFranchiseOpenningDAL().Add(New List(Of ShopCreditCardFranchiseOpenning) From {Opening(intShopID, "1", 1500, 250)}))

        Assert.Equal(1500D, CDec(ShopAccountData.Row("SELECT Physical_Cash_5 FROM tblShopDailyReport WHERE SDR_ID = " & intLatest)(0)))
        Assert.Equal(250D, CDec(ShopAccountData.Row("SELECT Frenchise_Closing_PayableTo_HO FROM tblDefShopOpenBalance WHERE sdr_ref_id = " & intLatest)(0)))
        ' The older report keeps its 0, so Add writes to one report per shop.
        Assert.Equal(0D, CDec(ShopAccountData.Row("SELECT Physical_Cash_5 FROM tblShopDailyReport WHERE SDR_ID = " & intOld)(0)))
    End Sub

    <Fact>
    Public Sub CompanyOwnedShopGetsNoFranchisePayableAndShopWithoutReportIsSkipped()
        ' A company owned shop with a report, and a franchise shop with none.
        Dim intOwn As Integer = ShopAccountData.NewShop(2)
        Dim intSDR As Integer = DailyReport(intOwn, Date.Today.AddDays(-1))
        Dim intNoReport As Integer = ShopAccountData.NewShop(1)

        ' Add still returns True when one shop in the list has no daily report.
        Assert.True(New ShopCreditCardFranchiseOpenningDAL().Add(New List(Of ShopCreditCardFranchiseOpenning) From {Opening(intOwn, "2", 700, 90), Opening(intNoReport, "1", 5, 5)}))

        Assert.Equal(700D, CDec(ShopAccountData.Row("SELECT Physical_Cash_5 FROM tblShopDailyReport WHERE SDR_ID = " & intSDR)(0)))
        ' The 90 franchise amount is not written for ownership 2: the payable stays at the 0
        ' DailyReport set.
        Assert.Equal(0D, CDec(ShopAccountData.Row("SELECT Frenchise_Closing_PayableTo_HO FROM tblDefShopOpenBalance WHERE sdr_ref_id = " & intSDR)(0)))
        ' No daily report is created for the shop that had none; that entry is passed over.
        Assert.Null(ShopAccountData.Row("SELECT SDR_ID FROM tblShopDailyReport WHERE Shop_ID = " & intNoReport))
    End Sub

    ''' <summary>
    ''' A shop's credit card cell cleared on the screen and only its franchise amount entered: the
    ''' amount is saved.
    ''' </summary>
    <Fact>
    Public Sub FranchiseAmountIsSavedWithTheCardCellCleared()
        Dim intShopID As Integer = ShopAccountData.NewShop(1)
        Dim intSDR As Integer = DailyReport(intShopID, Date.Today.AddDays(-1))
        ShopAccountForms.SignIn(intShopID)
        Using frm As New Zenbevel.frmShopOpenningBalanceForCreditCardAndFrenchise
            frm.Show()
            ' The form shows each shop as a grid row; the test edits the bound DataTable as a user
            ' would edit the cells.
            Dim dtShops As DataTable = CType(Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            Dim drShop As DataRow = dtShops.Select("ShopID = " & intShopID)(0)
            ' A DBNull card cell must not stop the row's franchise amount from being saved.
            drShop("CC") = DBNull.Value
            drShop("Franchise") = 300
            ' Saving through the form covers reading the grid cells into the model, not just the
            ' DAL.
            Ctl(Of System.Windows.Forms.Button)(frm, "btnSave").PerformClick()
        End Using
        Assert.Equal(300D, CDec(ShopAccountData.Row("SELECT Frenchise_Closing_PayableTo_HO FROM tblDefShopOpenBalance WHERE sdr_ref_id = " & intSDR)(0)))
    End Sub

End Class
