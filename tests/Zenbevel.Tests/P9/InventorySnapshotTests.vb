Imports System.Windows.Forms

' The inventory snapshot (frmAtsInventorySnapshot, D-26): the chosen shop's closing stock of the
' chosen line items at the end of the snapshot date, from sp_stock, in the columns its grid reads
' by position (code, name, size, colour, stock, rate, amount, the attributes, cost rate and value).
Public Class P9InventorySnapshotTests

    <Fact>
    Public Sub SnapshotShowsTheShopsClosingStockInTheGridsColumns()
        Dim intShopID As Integer = P8Data.NewShop()
        Dim intLineItem As Integer
        Dim intItem As Integer = P8Data.NewItem(intLineItem)
        P8Data.AddSale(intShopID, intItem, Date.Today.AddHours(10), 3, 100)
        P8Forms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Using frm As New Zenbevel.frmAtsInventorySnapshot
            frm.Show()
            Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
            CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(intLineItem.ToString)
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo").ListItem.SelectedValue = intShopID
            P8Forms.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(P8Forms.Messages)
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            Assert.Equal(1, grd.RowCount)
            Assert.Equal("Line Item", grd.RootTable.Columns(7).Key)
            Assert.Equal("CostValue", grd.RootTable.Columns(22).Key)
            Assert.Equal(-3D, CDec(grd.GetRow(0).Cells(4).Value))
            Assert.Equal(CDec(grd.GetRow(0).Cells(4).Value) * CDec(grd.GetRow(0).Cells(5).Value), CDec(grd.GetRow(0).Cells(6).Value))
        End Using
    End Sub

End Class
