Imports DAL

' The dispatch job of the STR process screen (frmSTRProcess.UpdateSTRByLogedUser): the dispatch
' shop's quantities of an STR go to STRProcessDAL.DispatchUpdate in "Dispatch" mode, which marks the
' STR dispatched and takes the quantities out of the shop's stock.
' The shop's adjustment of a dispatched STR ("Adjustment-Dispatch") takes its quantities out too.
' Its print of an STR with discounts shows the STR's items.
' The warehouse stock transfer report (D-28) nets the dispatched STRs of a shop of what they sent on.
Public Class STRDispatchTests

    ''' <summary>The dispatch rows of an STR as the screen builds them: every line at dblQty.</summary>
    Private Shared Function DispatchRows(ByVal intSTR As Integer, ByVal dblQty As Double) As List(Of Model.STRProcess)
        Dim lstSTR As New List(Of Model.STRProcess)
        For Each drItem As DataRow In StockTransferData.Rows("SELECT str_item_id, product_item_id FROM tblStrItems WHERE str_id = " & intSTR).Rows
            Dim objRow As New Model.STRProcess
            With objRow
                .ProductItemId = drItem("product_item_id").ToString
                .STRID = drItem("str_item_id").ToString
                .CartoonNumber = ""
                .DispatchQty = dblQty
                .DispatchShopId = StockTransferData.Warehouse.ToString
                .ReceiveShopId = StockTransferData.Shop.ToString
                .CurrentUserID = 1
                .StrMasterID = intSTR.ToString
                .DispatchedDate = Date.Today
                .DispatchStatus = "Dispatched"
                .DeliveryMode = ""
                .RefNumber = ""
            End With
            lstSTR.Add(objRow)
        Next
        Return lstSTR
    End Function

    Private Shared Function NewSTR(ByRef intItem As Integer) As Integer
        Dim strBatch As String = ""
        intItem = StockTransferData.ReceivedItem(30, strBatch)
        Assert.True(New strBeforeGeneration().Add(StockTransferData.OneToMany(New Integer() {intItem}, New Double() {10})))
        Return CInt(StockTransferData.Scalar("SELECT str_id FROM tblStrs WHERE str_master_id = " & StockTransferData.LastMasterSTR()))
    End Function

    <Fact>
    Public Sub DispatchMarksTheSTRAndTakesTheStockOut()
        Dim intItem As Integer
        Dim intSTR As Integer = NewSTR(intItem)
        Assert.Equal(30.0, StockTransferData.Stock(StockTransferData.Warehouse, intItem))

        Call New STRProcessDAL().DispatchUpdate(DispatchRows(intSTR, 8), "Dispatch", StockTransferData.Warehouse, Date.Today)

        Assert.Equal("Dispatched", StockTransferData.Scalar("SELECT dispatch_status FROM tblStrs WHERE str_id = " & intSTR).ToString)
        Assert.Equal(8.0, CDbl(StockTransferData.Scalar("SELECT dispatch_quantity FROM tblStrItems WHERE str_id = " & intSTR)))
        Assert.Equal(22.0, StockTransferData.Stock(StockTransferData.Warehouse, intItem))
    End Sub

    ''' <summary>
    ''' The dispatch shop's adjustment of a dispatched STR (the screen's "Adjustment-Dispatch" for a
    ''' shop user) takes its quantities out of the shop's stock as well, and marks the STR adjusted.
    ''' </summary>
    <Fact>
    Public Sub AdjustmentDispatchTakesTheStockOut()
        Dim intItem As Integer
        Dim intSTR As Integer = NewSTR(intItem)
        Call New STRProcessDAL().DispatchUpdate(DispatchRows(intSTR, 8), "Dispatch", StockTransferData.Warehouse, Date.Today)

        Call New STRProcessDAL().DispatchUpdate(DispatchRows(intSTR, 2), "Adjustment-Dispatch", 0, Date.Today)

        Assert.Equal("Inventory Adjusted", StockTransferData.Scalar("SELECT dispatch_status FROM tblStrs WHERE str_id = " & intSTR).ToString)
        Assert.Equal(20.0, StockTransferData.Stock(StockTransferData.Warehouse, intItem))
    End Sub

    ''' <summary>The warehouse user opens the screen ready to dispatch: Update (dispatch, receipt) answers.</summary>
    <Fact>
    Public Sub ScreenOpensWithTheDispatchButtonOn()
        StockAuditData.SignIn("wh", StockTransferData.Warehouse)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmSTRProcess
            frm.Show()
            Assert.True(TestHelpers.Ctl(Of System.Windows.Forms.Button)(frm, "btnUpdate").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DispatchBeforeTheShopsLastClosedAuditIsRefusedUnlessAllowed()
        Dim intItem As Integer
        Dim intSTR As Integer = NewSTR(intItem)
        ' An audit closed tomorrow, with the setting AllowTransBeforePhysical off for this test.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblPhysicalInventoryChecks (shop_id, check_date, status, user_id) VALUES (" & StockTransferData.Warehouse & ", '" & Date.Today.AddDays(1).ToString("yyyy-MM-dd") & "', 'Close', 1)")
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblRCMSConfiguration SET config_value = 'False' WHERE config_name = 'AllowTransBeforePhysical'")
        Try
            Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New STRProcessDAL().DispatchUpdate(DispatchRows(intSTR, 8), "Dispatch", StockTransferData.Warehouse, Date.Today))
            Assert.Equal("Transaction before the Physical Audit date is not allowed", ex.Message)
        Finally
            SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblRCMSConfiguration SET config_value = 'True' WHERE config_name = 'AllowTransBeforePhysical'")
            SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "DELETE FROM tblPhysicalInventoryChecks WHERE shop_id = " & StockTransferData.Warehouse & " AND check_date > '" & Date.Today.ToString("yyyy-MM-dd") & "'")
        End Try
        Assert.Equal("Awaited", StockTransferData.Scalar("SELECT dispatch_status FROM tblStrs WHERE str_id = " & intSTR).ToString)
        Assert.Equal(30.0, StockTransferData.Stock(StockTransferData.Warehouse, intItem))
    End Sub

    ''' <summary>
    ''' The STR print with discounts (btnSTRDiscount, crptStDiscount): the STR chosen in the list
    ''' shows its items, as Print_Report writes them into tblTempSTRInvoice.
    ''' </summary>
    <Fact>
    Public Sub DiscountPrintShowsTheChosenSTRsItems()
        Dim intItem As Integer
        Dim intSTR As Integer = NewSTR(intItem)
        Dim strNumber As String = StockTransferData.Scalar("SELECT str_number FROM tblStrs WHERE str_id = " & intSTR).ToString
        StockAuditData.SignIn("wh", StockTransferData.Warehouse)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"

        Dim strText As String
        Try
            Using frm As New Zenbevel.frmSTRProcess
                frm.Show()
                Dim grdSTRs As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
                grdSTRs.MoveTo(grdSTRs.GetRows().First(Function(row) CInt(row.Cells(0).Value) = intSTR))
                TestHelpers.Ctl(Of System.Windows.Forms.Button)(frm, "btnSTRDiscount").PerformClick()
                strText = TestHelpers.ShownReportText()
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try

        ' The STR's one item: its 10 ordered in the first size, 10 in all.
        Assert.Contains("[Table STR Invoice] 1 rows", strText)
        Assert.Matches("(?m)^" & strNumber & ",[^,]*,[^,]*,[^,]*,10,(,0,){15}10,", strText)
    End Sub

    ''' <summary>
    ''' The STR print with discounts of an STR with two like item lines of 10 (same product and
    ''' size) shows the product once with the 20 of both lines.
    ''' </summary>
    <Fact>
    Public Sub DiscountPrintAddsUpTwoLikeItemLines()
        Dim intItem As Integer
        Dim intSTR As Integer = NewSTR(intItem)
        Dim strNumber As String = StockTransferData.Scalar("SELECT str_number FROM tblStrs WHERE str_id = " & intSTR).ToString
        Dim strColumns As String = "Product_Item_ID, str_id, dispatch_quantity, receive_quantity, Receive_Shop_ID, Dispatch_Shop_ID, str_quantity, product_price, net_dispatch_qty, carton_no, cost_price"
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblStrItems (" & strColumns & ") SELECT " & strColumns & " FROM tblStrItems WHERE str_id = " & intSTR)
        StockAuditData.SignIn("wh", StockTransferData.Warehouse)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"

        Dim strText As String
        Try
            Using frm As New Zenbevel.frmSTRProcess
                frm.Show()
                Dim grdSTRs As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
                grdSTRs.MoveTo(grdSTRs.GetRows().First(Function(row) CInt(row.Cells(0).Value) = intSTR))
                TestHelpers.Ctl(Of System.Windows.Forms.Button)(frm, "btnSTRDiscount").PerformClick()
                strText = TestHelpers.ShownReportText()
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try

        Assert.Contains("[Table STR Invoice] 1 rows", strText)
        Assert.Matches("(?m)^" & strNumber & ",[^,]*,[^,]*,[^,]*,20,(,0,){15}20,", strText)
    End Sub

    ''' <summary>
    ''' The STR print (btnPrintSTR) of an STR with two like item lines (same product, carton and
    ''' quantities) shows both lines.
    ''' </summary>
    <Fact>
    Public Sub STRPrintShowsEachOfTwoLikeItemLines()
        Dim intItem As Integer
        Dim intSTR As Integer = NewSTR(intItem)
        Dim strColumns As String = "Product_Item_ID, str_id, dispatch_quantity, receive_quantity, Receive_Shop_ID, Dispatch_Shop_ID, str_quantity, product_price, net_dispatch_qty, carton_no, cost_price"
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblStrItems (" & strColumns & ") SELECT " & strColumns & " FROM tblStrItems WHERE str_id = " & intSTR)
        StockAuditData.SignIn("wh", StockTransferData.Warehouse)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()

        Dim strText As String
        Using frm As New Zenbevel.frmSTRProcess
            frm.Show()
            Dim grdSTRs As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            grdSTRs.MoveTo(grdSTRs.GetRows().First(Function(row) CInt(row.Cells(0).Value) = intSTR))
            TestHelpers.Ctl(Of System.Windows.Forms.Button)(frm, "btnPrintSTR").PerformClick()
            strText = TestHelpers.ShownReportText()
        End Using

        Assert.Matches("\] 2 rows", strText)
    End Sub

    ''' <summary>A dispatched STR of today from the shop with one line of the item; its id.</summary>
    Private Shared Function DispatchedSTR(ByVal intFromShop As Integer, ByVal intItem As Integer, ByVal dblQty As Double) As Integer
        Dim intSTR As Integer = CInt(StockTransferData.Scalar("INSERT INTO tblStrs (str_number, dispatch_shop_id, dispatch_status, receive_shop_id, dispatch_date) VALUES ('" & TestHelpers.Unique("ST") & "', " & intFromShop & ", 'Dispatched', " & StockTransferData.Shop & ", '" & Date.Today.ToString("yyyy-MM-dd") & "') SELECT SCOPE_IDENTITY()"))
        StockTransferData.Scalar("INSERT INTO tblStrItems (str_id, Product_Item_ID, dispatch_quantity, cost_price, product_price) VALUES (" & intSTR & ", " & intItem & ", " & dblQty & ", 60, 100)")
        Return intSTR
    End Function

    ''' <summary>
    ''' The warehouse stock transfer report (D-28) of an STR of 10 sent on by two STRs of 3 from two
    ''' shops: its row nets 10 - 3 - 3 = 4 and values the 10 dispatched once.
    ''' </summary>
    <Fact>
    Public Sub TransferReportCountsAnSTRSentOnFromTwoShopsOnce()
        Dim intShop As Integer = StockAuditData.NewShop()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        Dim intParent As Integer = DispatchedSTR(intShop, intItem, 10)
        For Each intFrom As Integer In {StockTransferData.Warehouse, StockTransferData.Shop}
            StockTransferData.Scalar("INSERT INTO tblStrChain (str_id, next_str_id) VALUES (" & intParent & ", " & DispatchedSTR(intFrom, intItem, 3) & ")")
        Next
        StockAuditData.SignIn("admin", intShop)
        Using frm As New Zenbevel.frmWareHouseStcokTransferReport
            frm.Show()
            Dim lstShops As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
            lstShops.SelectItemsByIDs(intShop.ToString)
            TestHelpers.Ctl(Of System.Windows.Forms.Button)(frm, "btnFill").PerformClick()
            Dim dtReport As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            Dim drItem() As DataRow = dtReport.Select("Product_Item_ID = " & intItem)
            Assert.Equal(1, drItem.Length)
            Assert.Equal(4.0, CDbl(drItem(0)("Qty")))
            Assert.Equal(600.0, CDbl(drItem(0)("Cost Value")))
        End Using
    End Sub

End Class
