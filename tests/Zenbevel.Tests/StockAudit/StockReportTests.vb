Imports DAL
Imports Model

' The closing stock the inventory reports read after an implemented count: the bin card's opening
' row (AtsInventorySnapshotDal.GetRecords, sp_stock) and the inventory matrix snapshot's and
' multi-store stock master's closing balances (SP_Get_ItemClosingBalance_MultipleShops).
Public Class StockReportTests

    <Fact>
    Public Sub ClosingStockAfterACountIsTheCountedQuantity()
        Dim objShop As New StockAuditShop
        objShop.SaveCount(8, 5)
        objShop.Implement()

        Dim dtStock As DataTable = New AtsInventorySnapshotDal().GetRecords(Date.Today, objShop.ShopID, " tblProductItem.Product_Item_ID=" & objShop.ItemA & "  AND tblDefProductPrice.end_date Is Null ", "Old", False)
        Assert.Equal(1, dtStock.Rows.Count)
        Assert.Equal(8.0, CDbl(dtStock.Rows(0)("ClosingStock")))
        ' The bin card titles the report with the product's code and name.
        Assert.Equal(dtStock.Rows(0)("Product_number").ToString, dtStock.Rows(0)("product_code").ToString)

        Dim dtClosing As DataTable = New DALReports().GetDataTable("Exec SP_Get_ItemClosingBalance_MultipleShops '" & Format(Date.Today, "yyyy-MM-dd") & "', '" & objShop.ShopID & "', 1, 'All'", Nothing, CommandType.Text)
        Dim drA As DataRow = dtClosing.Select("Product_Item_ID = " & objShop.ItemA)(0)
        Assert.Equal(8.0, CDbl(drA("ClosingQty")))
        Assert.Equal(objShop.ShopID, CInt(drA("ShopID")))
        Assert.Equal(dtStock.Rows(0)("Product_number").ToString, drA("Product_Number").ToString)
    End Sub

End Class
