Imports DAL
Imports Model

' Warehouse transfers (frmWarehouseTransfer): a product line shows the stock received at the shop
' by goods receipt notes as its warehouse quantity, and a saved transfer moves that quantity on to
' the shop's own quantity. The shop is one of its own (StockAuditData), as the notes are matched to the
' shop's supplier invoices by batch number.
' The screen's Delete on the Records tab deletes the transfer selected there.
Public Class WarehouseTransferTests

    Private ReadOnly intShop As Integer = StockAuditData.NewShop()

    Private Function Line(ByVal intItem As Integer) As DataRow
        Return New WarehouseTransferDAL().GetDetail(intShop, intItem).Rows(0)
    End Function

    <Fact>
    Public Sub ReceivedStockIsTheWarehouseQuantityAndATransferMovesItToTheShop()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        StockAuditData.Receive(intShop, intItem, 40, 20, 100, Date.Today.AddDays(-1))
        Dim drLine As DataRow = Line(intItem)
        Assert.Equal(40.0, CDbl(drLine("WH Qty")))
        Assert.Equal(0.0, CDbl(drLine("Shop Qty")))

        ' As FillModel and FillModelDetail fill it from the screen's grid.
        Dim objWT As New WarehouseTransfer
        With objWT
            .WarehouseTransferNo = WarehouseTransferDAL.GetTransferNo
            .WarehouseTransferDate = Date.Now
            .Comments = ""
            .ShopID = intShop
            .ActivityLog.ShopID = intShop
            .ActivityLog.ScreenTitle = "Stock transfer tests"
            .ActivityLog.LogGroup = "Shop Activities"
            .ActivityLog.UserID = 1
            Dim objDetail As New WarehouseTransferDetail
            objDetail.shop_ID = intShop
            objDetail.Product_Item_ID = intItem
            objDetail.ProductRate = CDbl(drLine("Product Rate"))
            objDetail.TransferQty = 15
            objDetail.WarehouseQty = 40
            objDetail.ShopQty = 0
            objDetail.RowState = "Add"
            .TransferDetailList.Add(objDetail)
        End With
        Assert.True(New WarehouseTransferDAL().Add(objWT))

        drLine = Line(intItem)
        Assert.Equal(25.0, CDbl(drLine("WH Qty")))
        Assert.Equal(15.0, CDbl(drLine("Shop Qty")))
    End Sub

    ''' <summary>A saved transfer of dblQty of the item to the shop, as the screen's Save makes it; its ID.</summary>
    Private Function NewTransfer(ByVal intItem As Integer, ByVal dblQty As Double) As Integer
        Dim objWT As New WarehouseTransfer
        With objWT
            .WarehouseTransferNo = WarehouseTransferDAL.GetTransferNo
            .WarehouseTransferDate = Date.Now
            .Comments = ""
            .ShopID = intShop
            .ActivityLog.ShopID = intShop
            .ActivityLog.ScreenTitle = "Stock transfer tests"
            .ActivityLog.LogGroup = "Shop Activities"
            .ActivityLog.UserID = 1
            Dim objDetail As New WarehouseTransferDetail
            objDetail.shop_ID = intShop
            objDetail.Product_Item_ID = intItem
            objDetail.ProductRate = 100
            objDetail.TransferQty = dblQty
            objDetail.WarehouseQty = 40
            objDetail.ShopQty = 0
            objDetail.RowState = "Add"
            .TransferDetailList.Add(objDetail)
        End With
        Assert.True(New WarehouseTransferDAL().Add(objWT))
        Return objWT.WarehouseTransferID
    End Function

    <Fact>
    Public Sub DeleteOnTheRecordsTabDeletesTheTransferSelectedThere()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        StockAuditData.Receive(intShop, intItem, 40, 20, 100, Date.Today.AddDays(-1))
        Dim intShown As Integer = NewTransfer(intItem, 5)
        Dim intSelected As Integer = NewTransfer(intItem, 7)
        StockAuditData.SignIn("shop", intShop)
        Using frm As New Zenbevel.frmWarehouseTransfer
            frm.Show()
            Dim grdAll As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecord")
            ' The first transfer is opened from the list (double click), then on the Records tab the
            ' second is selected and Delete pressed.
            grdAll.MoveTo(grdAll.GetRows().First(Function(row) CInt(row.Cells(2).Value) = intShown))
            ConfigurationScreenTests.Click(frm, "grdAllRecord_DoubleClick")
            TestHelpers.Ctl(Of System.Windows.Forms.TabControl)(frm, "TabTransfer").SelectedIndex = 1
            grdAll.MoveTo(grdAll.GetRows().First(Function(row) CInt(row.Cells(2).Value) = intSelected))
            frm.Delete()
        End Using
        Dim strCount As String = "SELECT COUNT(*) FROM tblWarehouseTransfer WHERE shop_id = " & intShop & " AND warehouse_transfer_id = "
        Assert.Equal(0, CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strCount & intSelected)))
        Assert.Equal(1, CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strCount & intShown)))
    End Sub

    ' Transfers saved until one is numbered 10 or more: the next transfer number is the one after it
    ' (11 after 10), as transfer numbers are whole numbers, not text in which 9 is the highest.
    <Fact>
    Public Sub TransferAfterTheTenthTakesTheNextNumber()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 100))
        StockAuditData.Receive(intShop, intItem, 40, 20, 100, Date.Today.AddDays(-1))
        Dim dblLast As Double
        Do
            dblLast = WarehouseTransferDAL.GetTransferNo
            NewTransfer(intItem, 1)
        Loop While dblLast < 10
        Assert.Equal(dblLast + 1, WarehouseTransferDAL.GetTransferNo)
    End Sub

End Class
