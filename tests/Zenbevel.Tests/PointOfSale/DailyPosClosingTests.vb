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
        ' A fixed time gives the closing a known SDRDate, while the message below gets a random
        ' suffix so the query can find this exact closing again.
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
            ' The figures agree with each other: counted minus submitted is 2400 − 2000 = 400, and
            ' counted minus system is 2400 − 2350 = 50; each is checked to land in its own column.
            .ClosingBalance = 400
            .CashDifference = 50
        End With
        Call New ShopDailyPOSClosing().InsertData(objClosing)

        ' The balance row is linked to its daily report through sdr_ref_id and the shop, and that
        ' report is found by Franchise_Msg, which holds the closing's Message.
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
        ' The staff sign in at the shared shop used by the stock-transfer tests, so closings of
        ' other tests may be there too.
        StockAuditData.SignIn("shop", StockTransferData.Shop)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strMessages As New List(Of String)
        ' The loop runs for 2 and then 1 hours ago, so strMessages(0) is the older closing and
        ' strMessages(1) the newer one.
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
            ' The screen opens on a new closing; Cancel drops it so the record buttons move
            ' through the saved closings.
            Ctl(Of Button)(frm, "btnCancel").PerformClick()
            Dim txtMessage As TextBox = Ctl(Of TextBox)(frm, "txtMessage")
            ' Saved closings are listed newest first, so First shows the closing from one hour ago
            ' and Next the one from two hours ago; this holds only while these two are the shop's
            ' latest.
            Ctl(Of Button)(frm, "btnFirst").PerformClick()
            Assert.Equal(strMessages(1), txtMessage.Text)
            Ctl(Of Button)(frm, "btnNext").PerformClick()
            Assert.Equal(strMessages(0), txtMessage.Text)
        End Using
    End Sub

    ' The closing report (Report) lists the expenses booked at the shop's tills since the closing
    ' before: none for a closing with no till shift in its window, and each till's own for a
    ' closing after two tills paid the same expense head the same amount.
    <Fact>
    Public Sub ClosingReportListsTheExpensesOfEachTill()
        ' A new shop keeps the closing windows free of other tests' till shifts and expenses.
        Dim intShop As Integer = ShopAccountData.NewShop()
        Dim objHead As AccountHead = ShopAccountData.NewHead("Expense", intShop)
        PointOfSaleData.EnsureAccountHead("Head Office", "Liability")
        Dim dtNow As Date = Date.Now
        ' The first closing, five hours ago, comes before any till activity.
        Dim strFirst As String = Closing(intShop, dtNow.AddHours(-5))
        For Each strPOS As String In New String() {"POS1", "POS2"}
            ' Each till pays the same expense head −50 four hours ago, and the entry is then
            ' tagged with that till's code directly in the table.
            Dim objEntry As ShopAccountTransaction = ShopAccountData.AddEntry(intShop, objHead.AccountID, -50, dtNow.AddHours(-4))
            ShopAccountData.Scalar("UPDATE tblAccountTransactions SET pos_code = '" & strPOS & "' WHERE account_record_id = " & objEntry.AccountRecordID)
            ' Each till's shift closes three hours ago, and ShiftName joins "1_" with the till
            ' code, for example "1_POS1".
            Dim objShift As New ModelDailyCashFlow
            With objShift
                .Shop.ShopID = intShop
                .PosMsg = "Test"
                .SDRDate = dtNow.AddHours(-3)
                .UpdatedOn = .SDRDate
                .TransactionDate = .SDRDate
                .POSCode = strPOS
                .SDRID = "1"
                .ShiftName = "1_" & strPOS
                .UserName = "admin"
                .ActivityLog.UserID = 1
            End With
            Assert.True(New POSCashFlowManagementDAL().InsertData(objShift))
        Next
        ' The second closing, two hours ago, has a window going back to the first closing at five
        ' hours ago, so both tills' shifts and entries fall inside it.
        Dim strSecond As String = Closing(intShop, dtNow.AddHours(-2))

        StockAuditData.SignIn("admin", intShop)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmShopDailyPOSClosing
            frm.Show()
            Ctl(Of Zenbevel.uiListControl)(frm, "UilstShop").SelectItemsByIDs(CStr(intShop))
            Dim grdClosings As Janus.Windows.GridEX.GridEX = Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            ' The first closing (newest first, so the second row).
            grdClosings.Row = 1
            Assert.Equal(strFirst, Ctl(Of TextBox)(frm, "txtMessage").Text)
            Ctl(Of Button)(frm, "btnReport").PerformClick()
            ' The report opens a viewer, and the newest one is disposed at once; vwExpense is read
            ' afterwards because it holds what the last report was built from.
            Application.OpenForms.OfType(Of Zenbevel.rptViewer)().Last().Dispose()
            ' No till shift falls before the first closing, so its report finds no expenses.
            Assert.Equal(0, PointOfSaleData.Rows("SELECT field_name, TotAmount FROM vwExpense").Rows.Count)

            grdClosings.Row = 0
            Assert.Equal(strSecond, Ctl(Of TextBox)(frm, "txtMessage").Text)
            Ctl(Of Button)(frm, "btnReport").PerformClick()
            Application.OpenForms.OfType(Of Zenbevel.rptViewer)().Last().Dispose()
            Dim dtExpenses As DataTable = PointOfSaleData.Rows("SELECT field_name, TotAmount FROM vwExpense")
            ' One row per till, both under the same head, with amounts summing to 100 from two
            ' entries of −50.
            Assert.Equal(2, dtExpenses.Rows.Count)
            Assert.All(dtExpenses.Rows.Cast(Of DataRow), Sub(dr) Assert.Equal(objHead.AccountName, dr("field_name")))
            Assert.Equal(100.0, dtExpenses.Rows.Cast(Of DataRow).Sum(Function(dr) CDbl(dr("TotAmount"))))
        End Using
    End Sub

    ''' <summary>A closing of the shop at dtClosing, as InsertData saves it; returns its message.</summary>
    Private Function Closing(ByVal intShop As Integer, ByVal dtClosing As Date) As String
        ' The shift name is fixed and the message is unique, so callers can tell closings apart
        ' only by the returned message.
        Dim objClosing As New ModelPOSClosing
        With objClosing
            .Shop.ShopID = intShop
            .SDRDate = dtClosing
            .UpdatedOn = dtClosing
            .TransactionDate = dtClosing
            .Message = TestHelpers.Unique("Test closing ")
            .ShiftName = "00001"
            .ActivityLog.UserID = 1
        End With
        Call New ShopDailyPOSClosing().InsertData(objClosing)
        Return objClosing.Message
    End Function

End Class
