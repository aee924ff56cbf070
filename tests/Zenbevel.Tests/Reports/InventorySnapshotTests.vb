Imports System.Windows.Forms

' The inventory snapshot (frmAtsInventorySnapshot, D-26): the chosen shop's closing stock of the
' chosen line items at the end of the snapshot date, from sp_stock, in the columns its grid reads
' by position (code, name, size, colour, stock, rate, amount, the attributes, cost rate and value).
' Opened from its receipt-printer menu item, the screen prints the rows it shows.
Public Class InventorySnapshotTests

    ''' <summary>Generates the snapshot of the line item's stock at the shop; returns the grid.</summary>
    Private Shared Function Generate(ByVal frm As Zenbevel.frmAtsInventorySnapshot, ByVal intShopID As Integer, ByVal intLineItem As Integer) As Janus.Windows.GridEX.GridEX
        Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
        CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(intLineItem.ToString)
        TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo").ListItem.SelectedValue = intShopID
        ShopAccountForms.Messages.Clear()
        TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
        Assert.Empty(ShopAccountForms.Messages)
        Return TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
    End Function

    <Fact>
    Public Sub SnapshotShowsTheShopsClosingStockInTheGridsColumns()
        Dim intLineItem, intItem As Integer
        Dim intShopID As Integer = ShopAccountForms.SignInAtShopWithASale(intLineItem, intItem)
        Using frm As New Zenbevel.frmAtsInventorySnapshot
            frm.Show()
            Dim grd As Janus.Windows.GridEX.GridEX = Generate(frm, intShopID, intLineItem)
            Assert.Equal(1, grd.RowCount)
            Assert.Equal("Line Item", grd.RootTable.Columns(7).Key)
            Assert.Equal("CostValue", grd.RootTable.Columns(22).Key)
            Assert.Equal(-3D, CDec(grd.GetRow(0).Cells(4).Value))
            Assert.Equal(CDec(grd.GetRow(0).Cells(4).Value) * CDec(grd.GetRow(0).Cells(5).Value), CDec(grd.GetRow(0).Cells(6).Value))
        End Using
    End Sub

    <Fact>
    Public Sub SummaryWithTheCostOptionShowsNoCostColumnsToAUserWithoutCostRights()
        Dim intLineItem, intItem As Integer
        Dim intShopID As Integer = ShopAccountForms.SignInAtShopWithASale(intLineItem, intItem)
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.IsCostUser = False
        ' The summary adds up by product code, which the product screen sets to the number.
        ShopAccountData.Scalar("UPDATE tblDefProducts SET Product_code = Product_number WHERE product_id = (SELECT Product_ID FROM tblProductItem WHERE Product_Item_ID = " & intItem & ")")
        Using frm As New Zenbevel.frmAtsInventorySnapshot
            frm.Show()
            Generate(frm, intShopID, intLineItem)
            ' A saved template can check the cost option, which the screen hides from this user.
            TestHelpers.Ctl(Of RadioButton)(frm, "optCostPrice").Checked = True
            TestHelpers.Ctl(Of Button)(frm, "Button1").PerformClick()
            Dim grdSummary As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdSummary")
            Assert.Equal(1, grdSummary.RowCount)
            ' Columns 5 and 6 are the cost rate and amount.
            Assert.False(grdSummary.RootTable.Columns(5).Visible)
            Assert.False(grdSummary.RootTable.Columns(6).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ReceiptPrinterItemPrintsTheSnapshotsRows()
        Dim intLineItem, intItem As Integer
        Dim intShopID As Integer = ShopAccountForms.SignInAtShopWithASale(intLineItem, intItem)
        Dim strText As String
        Using mdi As New Zenbevel.MDIParent1
            mdi.Show()
            TestHelpers.Ctl(Of ToolStripMenuItem)(mdi, "mnuReports").DropDownItems.Cast(Of ToolStripItem)().Single(Function(objItem) objItem.Text = "D-26 Inventory Snapshot Report(For Receipt Printer)").PerformClick()
            Dim frm As Zenbevel.frmAtsInventorySnapshot = mdi.MdiChildren.OfType(Of Zenbevel.frmAtsInventorySnapshot)().Single()
            Generate(frm, intShopID, intLineItem)
            TestHelpers.Ctl(Of Button)(frm, "btnprint").PerformClick()
            strText = TestHelpers.ShownReportText()
        End Using
        Dim strCode As String = ShopAccountData.Scalar("SELECT Product_number FROM tblDefProducts INNER JOIN tblProductItem ON tblProductItem.Product_ID = tblDefProducts.Product_ID WHERE Product_Item_ID = " & intItem).ToString
        Assert.Contains("] 1 rows", strText)
        Assert.Contains(strCode & "-M-RD,Test product,Medium,Red,-3.00,100.00,-300", strText)
    End Sub

End Class
