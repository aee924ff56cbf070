Imports DAL
Imports Model

' Warehouse transfers (frmWarehouseTransfer): a product line shows the stock received at the shop
' by goods receipt notes as its warehouse quantity, and a saved transfer moves that quantity on to
' the shop's own quantity. The shop is one of its own (StockAuditData), as the notes are matched to the
' shop's supplier invoices by batch number.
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
            .ActivityLog.ScreenTitle = "P4 tests"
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

End Class
