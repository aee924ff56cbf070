Imports System.Windows.Forms
Imports DAL
Imports Model

' The shop's daily POS closing (frmShopDailyPOSClosing, and frmPOSCashFlow.Save for shops that
' close automatically): the closing ShopDailyPOSClosing.InsertData writes, whose note slots carry
' the balances.
Public Class DailyPosClosingTests

    <Fact>
    Public Sub ClosingStoresItsBalancesInTheirColumns()
        PointOfSaleData.LoadConfiguration()
        Dim dtClosing As Date = New Date(2025, 3, 1, 22, 0, 0)
        Dim objClosing As New ModelPOSClosing
        With objClosing
            .Shop.ShopID = PointOfSaleData.ShopID()
            .SDRDate = dtClosing
            .UpdatedOn = dtClosing
            .TransactionDate = dtClosing
            .Message = "Test closing " & Guid.NewGuid().ToString("N").Substring(0, 6)
            .ShiftName = "00001"
            .ActivityLog.UserID = 1
            ' As frmPOSCashFlow.Save fills it: 10 the opening balance, Other the counted cash, 100
            ' the cash submitted, 1000 the system cash.
            .PhysicalCash10 = 150
            .PhysicalCashOther = 2400
            .PhysicalCash100 = 2000
            .PhysicalCash1000 = 2350
            .ClosingBalance = 400
            .CashDifference = 50
        End With
        Call New ShopDailyPOSClosing().InsertData(objClosing)

        Dim drBalance As DataRow = PointOfSaleData.Row("SELECT b.opening_balance, b.Physical_Cash, b.Cash_Submitted, b.System_Cash, b.closing_balance, b.cash_difference FROM tblDefShopOpenBalance b INNER JOIN tblShopDailyReport r ON r.SDR_ID = b.sdr_ref_id AND r.Shop_ID = b.shop_id WHERE r.Franchise_Msg = '" & objClosing.Message & "'")
        Assert.Equal(150.0, CDbl(drBalance("opening_balance")))
        Assert.Equal(2400.0, CDbl(drBalance("Physical_Cash")))
        Assert.Equal(2000.0, CDbl(drBalance("Cash_Submitted")))
        Assert.Equal(2350.0, CDbl(drBalance("System_Cash")))
        Assert.Equal(400.0, CDbl(drBalance("closing_balance")))
        Assert.Equal(50.0, CDbl(drBalance("cash_difference")))
    End Sub

    ' Shop staff leave the new closing with Cancel and move through the shop's saved closings
    ' (newest first) with the record buttons.
    <Fact>
    Public Sub ShopStaffMoveThroughClosingsWithTheRecordButtons()
        StockAuditData.SignIn("shop", StockTransferData.Shop)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strMessages As New List(Of String)
        For intHour As Integer = 2 To 1 Step -1
            Dim objClosing As New ModelPOSClosing
            With objClosing
                .Shop.ShopID = StockTransferData.Shop
                .SDRDate = Date.Now.AddHours(-intHour)
                .UpdatedOn = .SDRDate
                .TransactionDate = .SDRDate
                .Message = TestHelpers.Unique("Test closing ")
                .ShiftName = "00001"
                .ActivityLog.UserID = 1
            End With
            Call New ShopDailyPOSClosing().InsertData(objClosing)
            strMessages.Add(objClosing.Message)
        Next
        Using frm As New Zenbevel.frmShopDailyPOSClosing
            frm.Show()
            Ctl(Of Button)(frm, "btnCancel").PerformClick()
            Dim txtMessage As TextBox = Ctl(Of TextBox)(frm, "txtMessage")
            Ctl(Of Button)(frm, "btnFirst").PerformClick()
            Assert.Equal(strMessages(1), txtMessage.Text)
            Ctl(Of Button)(frm, "btnNext").PerformClick()
            Assert.Equal(strMessages(0), txtMessage.Text)
        End Using
    End Sub

End Class
