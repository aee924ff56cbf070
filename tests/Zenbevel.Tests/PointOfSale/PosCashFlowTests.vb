Imports System.Windows.Forms
Imports DAL
Imports Model

' POS cash flow (frmPOSCashFlow): the shift closing its Save hands to POSCashFlowManagementDAL, the
' Delete of the latest shift, and a new shift entered on the screen for another date.
Public Class PosCashFlowTests

    ''' <summary>A shift as frmPOSCashFlow.Save fills it from the note counts and the cash submitted.</summary>
    Private Function Shift(ByVal strPOS As String, ByVal dtDate As Date, ByVal int1000 As Integer, ByVal int100 As Integer, ByVal dblOther As Double, ByVal dblSubmitted As Double) As ModelDailyCashFlow
        Dim objModel As New ModelDailyCashFlow
        With objModel
            .Shop.ShopID = PointOfSaleData.ShopID()
            .PosMsg = "Test"
            .PhysicalCash1000 = int1000
            .PhysicalCash100 = int100
            .PhysicalCashOther = dblOther
            .UpdatedOn = dtDate
            .TransactionDate = dtDate
            .SDRDate = dtDate
            .POSCode = strPOS
            ' As funGetPOSCode: the till's highest shift id plus one, 1 for its first shift.
            Dim objNext As Object = PointOfSaleData.Row("SELECT MAX(SDR_ID) + 1 FROM tblPosCashFlowReport WHERE Shop_id = " & .Shop.ShopID & " AND Pos_Name = '" & strPOS & "'")(0)
            .SDRID = If(IsDBNull(objNext), "1", Format(objNext, "00000"))
            .ShiftName = .SDRID & "_" & strPOS
            .SumbittedCash = dblSubmitted
            .UserName = "admin"
            .ActivityLog.UserID = 1
            .PhysicalCashTotal = int1000 * 1000 + int100 * 100 + dblOther
        End With
        Return objModel
    End Function

    Private Function Balance(ByVal strPOS As String, ByVal strSDRID As String) As DataRow
        Return PointOfSaleData.Row("SELECT Opening_Balance, System_cash, Physical_Cash, Cash_Difference, closing_balance FROM tblPosOpeningBalance WHERE Pos_name = '" & strPOS & "' AND Pos_Ref_no = '" & strSDRID & "'")
    End Function

    <Fact>
    Public Sub ShiftClosingKeepsCountedCashAndCarriesTheBalanceOn()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Head Office", "Liability")
        Dim strPOS As String = PointOfSaleData.NewPOSCode()
        Dim dtFirst As Date = Date.Today.AddHours(9)
        Dim objFirst As ModelDailyCashFlow = Shift(strPOS, dtFirst, 2, 3, 45, 2000)
        Assert.True(New POSCashFlowManagementDAL().InsertData(objFirst))

        ' 2 x 1000 + 3 x 100 + 45 = 2345 counted; 2000 goes to head office, 345 stays in the till.
        Dim drFirst As DataRow = Balance(strPOS, objFirst.SDRID)
        Assert.Equal(0.0, CDbl(drFirst("System_cash")))
        Assert.Equal(2345.0, CDbl(drFirst("Physical_Cash")))
        Assert.Equal(2345.0, CDbl(drFirst("Cash_Difference")))
        Assert.Equal(345.0, CDbl(drFirst("closing_balance")))
        Assert.Equal(-2000.0, CDbl(PointOfSaleData.Row("SELECT amount FROM tblAccountTransactions WHERE pos_code = '" & strPOS & "' AND credit_for = 'POS CASH'")(0)))

        ' The next shift opens with the 345 left, so that is its system cash.
        Dim objSecond As ModelDailyCashFlow = Shift(strPOS, dtFirst.AddHours(4), 0, 3, 0, 0)
        Assert.True(New POSCashFlowManagementDAL().InsertData(objSecond))
        Dim drSecond As DataRow = Balance(strPOS, objSecond.SDRID)
        Assert.Equal(345.0, CDbl(drSecond("Opening_Balance")))
        Assert.Equal(345.0, CDbl(drSecond("System_cash")))
        Assert.Equal(-45.0, CDbl(drSecond("Cash_Difference")))
        Assert.Equal(300.0, CDbl(drSecond("closing_balance")))
    End Sub

    <Fact>
    Public Sub DeletingAShiftRemovesItsBalanceAndSubmittedCash()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Head Office", "Liability")
        Dim strPOS As String = PointOfSaleData.NewPOSCode()
        Dim objShift As ModelDailyCashFlow = Shift(strPOS, Date.Today.AddHours(10), 1, 0, 0, 500)
        Assert.True(New POSCashFlowManagementDAL().InsertData(objShift))

        Call New POSCashFlowManagementDAL().DeleteData(objShift)

        Assert.Equal(0, PointOfSaleData.Rows("SELECT SDR_ID FROM tblPosCashFlowReport WHERE POS_name = '" & strPOS & "'").Rows.Count)
        Assert.Null(Balance(strPOS, objShift.SDRID))
        Assert.Equal(0, PointOfSaleData.Rows("SELECT amount FROM tblAccountTransactions WHERE pos_code = '" & strPOS & "'").Rows.Count)
    End Sub

    ''' <summary>
    ''' The cash a shift submits raises the shop's Head Office balance; deleting the shift takes it
    ''' off again.
    ''' </summary>
    <Fact>
    Public Sub DeletingAShiftTakesItsCashOffTheHeadOfficeBalance()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Head Office", "Liability")
        Dim strBalance As String = "SELECT Accumulative_balance FROM tblAccountShopBAB WHERE shop_id = " & PointOfSaleData.ShopID() & " AND account_id = (SELECT account_id FROM tblDefAccountHeads WHERE field_name = 'Head Office')"
        Dim dblBefore As Double = CDbl(PointOfSaleData.Row(strBalance)(0))
        Dim objShift As ModelDailyCashFlow = Shift(PointOfSaleData.NewPOSCode(), Date.Today.AddHours(11), 1, 0, 0, 700)
        Assert.True(New POSCashFlowManagementDAL().InsertData(objShift))
        Assert.Equal(dblBefore + 700, CDbl(PointOfSaleData.Row(strBalance)(0)))

        Call New POSCashFlowManagementDAL().DeleteData(objShift)
        Assert.Equal(dblBefore, CDbl(PointOfSaleData.Row(strBalance)(0)))
    End Sub

    ''' <summary>
    ''' A new shift entered for another date keeps that date when the date box is left (its list is
    ''' refreshed for the date) and is saved with it.
    ''' </summary>
    <Fact>
    Public Sub NewShiftForAnotherDateIsSavedWithThatDate()
        PointOfSaleData.LoadConfiguration()
        PointOfSaleData.EnsureAccountHead("Head Office", "Liability")
        PointOfSaleData.SignInAtTill(PointOfSaleData.ShopID())
        Dim strPOS As String = PointOfSaleData.NewPOSCode()
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.POSCode = strPOS
        ' A saved shift of the till, listed, which the list refreshed for the new date would show.
        Assert.True(New POSCashFlowManagementDAL().InsertData(Shift(strPOS, Date.Today.AddDays(-2).AddHours(9), 1, 0, 0, 0)))
        Dim dtOther As Date = Date.Today.AddDays(-1).AddHours(18)
        Using frm As New Zenbevel.frmPOSCashFlow
            frm.Show()
            TestHelpers.Ctl(Of Button)(frm, "btnNew").PerformClick()
            Dim dtpDate As DateTimePicker = TestHelpers.Ctl(Of DateTimePicker)(frm, "dtSDRDate")
            dtpDate.Value = dtOther
            GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dtpDate, New Object() {EventArgs.Empty})
            TestHelpers.Ctl(Of TextBox)(frm, "txtPhysicalCashOthher").Text = "50"
            TestHelpers.Ctl(Of Button)(frm, "btnSave").PerformClick()
        End Using
        Assert.Equal(dtOther, CDate(PointOfSaleData.Row("SELECT MAX(SDR_Date) FROM tblPosCashFlowReport WHERE POS_name = '" & strPOS & "'")(0)))
    End Sub

End Class
