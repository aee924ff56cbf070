Imports System.Windows.Forms
Imports DAL

' The receipt job of the STR process screen (STRProcessDAL.DispatchUpdate in "Receive" mode), the
' STR help of the sale screen's STR loader (frmSTRHelp, the STRs a shop received) and the pending
' STR list (frmPendingSTRs) that the physical audit shows when PhysicalAuditDAL.IsValidForImplementation
' finds STRs the shop dispatched that are still open.
' Head office's adjustment tab of an STR received short queues its new STR lines (Set Shop).
Public Class STRReceiptTests

    ''' <summary>A new STR of 10 from the warehouse to the shop, dispatched at 8; its str_id.</summary>
    Private Shared Function DispatchedSTR(ByRef intItem As Integer) As Integer
        Dim strBatch As String = ""
        intItem = StockTransferData.ReceivedItem(30, strBatch)
        Assert.True(New strBeforeGeneration().Add(StockTransferData.OneToMany(New Integer() {intItem}, New Double() {10})))
        Dim intSTR As Integer = CInt(StockTransferData.Scalar("SELECT str_id FROM tblStrs WHERE str_master_id = " & StockTransferData.LastMasterSTR()))
        Call New STRProcessDAL().DispatchUpdate(Rows(intSTR, "Dispatched", 0), "Dispatch", StockTransferData.Warehouse, Date.Today)
        Return intSTR
    End Function

    ''' <summary>The STR's lines as the screen hands them over: dispatched 8, received dblReceived.</summary>
    Private Shared Function Rows(ByVal intSTR As Integer, ByVal strStatus As String, ByVal dblReceived As Double) As List(Of Model.STRProcess)
        Dim lstSTR As New List(Of Model.STRProcess)
        For Each drItem As DataRow In StockTransferData.Rows("SELECT str_item_id, product_item_id FROM tblStrItems WHERE str_id = " & intSTR).Rows
            Dim objRow As New Model.STRProcess
            With objRow
                .ProductItemId = drItem("product_item_id").ToString
                .STRID = drItem("str_item_id").ToString
                .CartoonNumber = ""
                .DispatchQty = 8
                .ReceiveQty = dblReceived
                .DispatchShopId = StockTransferData.Warehouse.ToString
                .ReceiveShopId = StockTransferData.Shop.ToString
                .CurrentUserID = 1
                .StrMasterID = intSTR.ToString
                .DispatchedDate = Date.Today
                .ReceiveDate = Date.Today
                .DispatchStatus = strStatus
                .ReceiptStatus = strStatus
                .DeliveryMode = ""
                .RefNumber = ""
            End With
            lstSTR.Add(objRow)
        Next
        Return lstSTR
    End Function

    <Fact>
    Public Sub ReceiptShortOfTheDispatchBooksWhatCameAndLeavesAnAdjustmentRow()
        Dim intItem As Integer
        Dim intSTR As Integer = DispatchedSTR(intItem)

        Call New STRProcessDAL().DispatchUpdate(Rows(intSTR, "Received", 6), "Receive", StockTransferData.Shop, Date.Today)

        Assert.Equal(6.0, StockTransferData.Stock(StockTransferData.Shop, intItem))
        Assert.Equal(22.0, StockTransferData.Stock(StockTransferData.Warehouse, intItem))
        Assert.Equal("Received|Adjustment", StockTransferData.Scalar("SELECT receive_status + '|' + str_status FROM tblStrs WHERE str_id = " & intSTR).ToString)
        Dim intLine As Integer = CInt(StockTransferData.Scalar("SELECT str_item_id FROM tblStrItems WHERE str_id = " & intSTR))
        Assert.Equal(6.0, CDbl(StockTransferData.Scalar("SELECT receive_quantity FROM tblStrItems WHERE str_item_id = " & intLine)))
        Dim dtAdjustment As DataTable = StockTransferData.Rows("SELECT dispatch_shop_id, receive_shop_id FROM tblStrItemAdjustment WHERE str_item_id = " & intLine)
        Assert.Equal(1, dtAdjustment.Rows.Count)
        Assert.Equal(StockTransferData.Warehouse, CInt(dtAdjustment.Rows(0)("dispatch_shop_id")))
        Assert.Equal(StockTransferData.Shop, CInt(dtAdjustment.Rows(0)("receive_shop_id")))
    End Sub

    ''' <summary>
    ''' Receipts dated before the shop's last closed audit, as AllowTransBeforePhysical allows them,
    ''' go to the shop's STR wastage: the first adds its row, the second of the same item adds to it.
    ''' </summary>
    <Fact>
    Public Sub ReceiptsBeforeTheShopsLastClosedAuditAddUpInItsWastage()
        Dim intItem As Integer
        Dim intFirst As Integer = DispatchedSTR(intItem)
        Assert.True(New strBeforeGeneration().Add(StockTransferData.OneToMany(New Integer() {intItem}, New Double() {10})))
        Dim intSecond As Integer = CInt(StockTransferData.Scalar("SELECT str_id FROM tblStrs WHERE str_master_id = " & StockTransferData.LastMasterSTR()))
        Call New STRProcessDAL().DispatchUpdate(Rows(intSecond, "Dispatched", 0), "Dispatch", StockTransferData.Warehouse, Date.Today)
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblPhysicalInventoryChecks (shop_id, check_date, status, user_id) VALUES (" & StockTransferData.Shop & ", '" & Date.Today.AddDays(1).ToString("yyyy-MM-dd") & "', 'Close', 1)")
        Try
            Call New STRProcessDAL().DispatchUpdate(Rows(intFirst, "Received", 8), "Receive", StockTransferData.Shop, Date.Today)
            Call New STRProcessDAL().DispatchUpdate(Rows(intSecond, "Received", 8), "Receive", StockTransferData.Shop, Date.Today)
        Finally
            SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "DELETE FROM tblPhysicalInventoryChecks WHERE shop_id = " & StockTransferData.Shop & " AND check_date > '" & Date.Today.ToString("yyyy-MM-dd") & "'")
        End Try
        Assert.Equal("Received", StockTransferData.Scalar("SELECT receive_status FROM tblStrs WHERE str_id = " & intSecond).ToString)
        Assert.Equal(16.0, CDbl(StockTransferData.Scalar("SELECT qty FROM tblShopWastage WHERE shop_id = " & StockTransferData.Shop & " AND product_item_id = " & intItem)))
    End Sub

    ''' <summary>
    ''' Head office's Set Shop on the adjustment tab of an STR received short that itself came
    ''' from an adjustment (a tblStrChain row names it next), with AllowNewSTRInAdjustment off as
    ''' shipped: the screen says no further STR is allowed and queues no new STR line.
    ''' </summary>
    <Fact>
    Public Sub SetShopOnAnSTRFromAnAdjustmentQueuesNoNewSTR()
        Dim intItem As Integer
        Dim intParent As Integer = DispatchedSTR(intItem)
        Dim intSTR As Integer = DispatchedSTR(intItem)
        Call New STRProcessDAL().DispatchUpdate(Rows(intSTR, "Received", 6), "Receive", StockTransferData.Shop, Date.Today)
        StockTransferData.Scalar("INSERT INTO tblStrChain (str_id, next_str_id) VALUES (" & intParent & ", " & intSTR & ")")
        StockAuditData.SignIn("admin", StockTransferData.Warehouse)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()

        Using frm As New Zenbevel.frmSTRProcess
            frm.Show()
            Dim ddlStatus As ComboBox = Ctl(Of ComboBox)(frm, "ddlSTRStatusFilter")
            ddlStatus.SelectedIndex = ddlStatus.FindStringExact("Adjustment")
            Ctl(Of Button)(frm, "btnSearch").PerformClick()
            Dim grdSTRs As Janus.Windows.GridEX.GridEX = Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            grdSTRs.MoveTo(grdSTRs.GetRows().First(Function(row) CInt(row.Cells(0).Value) = intSTR))
            Ctl(Of Button)(frm, "btnUpdate").PerformClick()
            ' The 2 not received go to the shop as a new STR.
            Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdSTRAdjustment").GetRow().Cells(10).Value = 2
            Ctl(Of ListBox)(frm, "lstReceivingShops").SelectedIndex = 0
            Ctl(Of Button)(frm, "btnSetShop").PerformClick()

            Assert.Contains(Zenbevel.ModUtlGlobalFunctions.GetMessageString("gMsgSTRFurtherNotAllowed"), MessageBoxes.Seen)
            Assert.Equal(0, Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdNewSTR").RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub STRHelpListsTheTransfersTheShopReceived()
        Dim intItem As Integer
        Dim intSTR As Integer = DispatchedSTR(intItem)
        Call New STRProcessDAL().DispatchUpdate(Rows(intSTR, "Received", 8), "Receive", StockTransferData.Shop, Date.Today)
        Assert.Equal("Close", StockTransferData.Scalar("SELECT str_status FROM tblStrs WHERE str_id = " & intSTR).ToString)
        Assert.Equal(0, CInt(StockTransferData.Scalar("SELECT COUNT(*) FROM tblStrItemAdjustment a INNER JOIN tblStrItems i ON i.str_item_id = a.str_item_id WHERE i.str_id = " & intSTR)))
        Dim strNumber As String = StockTransferData.Scalar("SELECT str_number FROM tblStrs WHERE str_id = " & intSTR).ToString

        ProductForms.SignIn()
        Using frmHelp As New Zenbevel.frmSTRHelp
            frmHelp.ShopID = StockTransferData.Shop
            frmHelp.Show()
            ' Receipts are dated at midnight and the pickers start at the current time.
            Ctl(Of DateTimePicker)(frmHelp, "dtpStart").Value = Date.Today.AddDays(-1)
            Ctl(Of Button)(frmHelp, "btnSearch").PerformClick()
            Dim dtFound As DataTable = CType(Ctl(Of Janus.Windows.GridEX.GridEX)(frmHelp, "grdHelp").DataSource, DataTable)
            ' STR numbers repeat across masters, so the STR is one of the rows of its number.
            Assert.Contains("Close", dtFound.Select("[STR No] = '" & strNumber & "'").Select(Function(dr) dr("STR Status").ToString))
        End Using
    End Sub

    <Fact>
    Public Sub AuditOfTheDispatchShopListsItsOpenSTRsAsPending()
        Dim intItem As Integer
        Dim intSTR As Integer = DispatchedSTR(intItem)
        Dim strNumber As String = StockTransferData.Scalar("SELECT str_number FROM tblStrs WHERE str_id = " & intSTR).ToString
        Dim objCheck As New Model.PhysicalInventoryChecks
        objCheck.ShopID = StockTransferData.Warehouse
        objCheck.CheckDate = Date.Today.AddDays(1).AddSeconds(-1)

        Assert.False(New PhysicalAuditDAL().IsValidForImplementation(objCheck))
        Assert.NotEmpty(objCheck.STRsCollection.Select("str_number = '" & strNumber & "' AND dispatch_status = 'Dispatched' AND str_status = 'Open'"))

        ProductForms.SignIn()
        Using frmPending As New Zenbevel.frmPendingSTRs
            frmPending.STRsCollection = objCheck.STRsCollection
            frmPending.Show()
            Dim grdSTRs As Janus.Windows.GridEX.GridEX = Ctl(Of Janus.Windows.GridEX.GridEX)(frmPending, "grdAllRecords")
            Assert.Equal("STR No.", grdSTRs.RootTable.Columns(0).Caption)
            Assert.Equal(objCheck.STRsCollection.Rows.Count, CType(grdSTRs.DataSource, DataTable).Rows.Count)
        End Using
    End Sub

End Class
