Imports DAL
Imports Model

' The daily reconciliation screen (frmATSDailyWiseReconciliation) reads the shop's day from
' ATSDailyWiseReconciliationDal.GetRecords by column position: the shop id and name, then opening,
' production, STRs in and out, sales, returns and closing stock, each as quantity, cost value and
' retail value.
Public Class ReconciliationTests

    <Fact>
    Public Sub ShopDayGivesOpeningAndClosingStockInTheScreensColumns()
        ' Received two days ago: 10 of A (retail 100) and 5 of B (retail 60).
        Dim objShop As New StockAuditShop
        Dim dt As DataTable = New ATSDailyWiseReconciliationDal().GetRecords(Date.Today.AddHours(23).AddMinutes(59), objShop.ShopID.ToString, " tblDefProducts.line_item_id = " & objShop.LineItem.LineItemID & " ")

        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(23, dt.Columns.Count)
        Dim dr As DataRow = dt.Rows(0)
        Assert.Equal(objShop.ShopID, CInt(dr(0)))
        Assert.Equal(15.0, CDbl(dr(2)))
        Assert.Equal(1300.0, CDbl(dr(4)))
        Assert.Equal(0.0, CDbl(dr(5)))
        Assert.Equal(15.0, CDbl(dr(20)))
        Assert.Equal(1300.0, CDbl(dr(22)))
    End Sub

End Class
