Imports System.Windows.Forms
Imports DAL
Imports Model

' The closing stock the inventory reports read after an implemented count: the bin card's opening
' row (AtsInventorySnapshotDal.GetRecords, sp_stock) and the inventory matrix snapshot's and
' multi-store stock master's closing balances (SP_Get_ItemClosingBalance_MultipleShops); and the
' shop audit report (frmShopAuditing, B-01) printed for a row of its grid.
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

    ''' <summary>
    ''' The shop audit report printed for the item's row with the date filter on lists the shop's
    ''' sales of the item in the range and counts them in its stock out.
    ''' </summary>
    <Fact>
    Public Sub ShopAuditPrintedWithTheDateFilterListsTheSalesInTheRange()
        Dim objLineItem As LineItem = Nothing
        Dim intShopID As Integer = StockAuditData.NewShop()
        Dim intItem As Integer = StockAuditData.NewItem(objLineItem, 100)
        StockAuditData.Receive(intShopID, intItem, 10, 50, 100, Date.Today.AddDays(-2))
        Dim intSaleID As Integer = ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 3, 100)
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"
        Dim strText As String
        Try
            Using frm As New Zenbevel.frmShopAuditing
                frm.Show()
                Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
                CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(objLineItem.LineItemID.ToString)
                TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo").ListItem.SelectedValue = intShopID
                TestHelpers.Ctl(Of CheckBox)(frm, "chkApplyDate").Checked = True
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today.AddDays(-1)
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today
                TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
                Assert.Equal(1, TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").RowCount)
                TestHelpers.Ctl(Of Button)(frm, "btnPrint").PerformClick()
                Using frmViewer As Form = Application.OpenForms.OfType(Of Zenbevel.ShopAuditingViewer)().Last()
                    Dim objDocument As Object = TestHelpers.Ctl(Of Object)(frmViewer, "CR").ReportDocument
                    strText = CStr(objDocument.GetType().Assembly.GetType("CrystalDecisions.ReportText").GetMethod("ToText").Invoke(Nothing, New Object() {objDocument}))
                End Using
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try
        Assert.Empty(ShopAccountForms.Messages)
        Assert.Contains("[Table Stock Out Sales] 1 rows", strText)
        Assert.Contains(intItem & "," & intShopID & "," & Format(Date.Today, "yyyy-MM-dd") & " 10:00:00," & intSaleID & ",3.00", strText)
        ' The stock balance's stock in (no transfers received) and stock out (the sale).
        Assert.Contains("Product_Item_ID,StockIn,StockOut" & Environment.NewLine & intItem & ",0.00,3.00", strText)
    End Sub

End Class
