Imports System.Windows.Forms
Imports DAL
Imports Janus.Windows.GridEX
Imports Model

' The physical audit of frmPhysicalAudit: the count its grid saves (IsValidate hands the model to
' PhysicalAuditDAL.IsValidateForSave, Save to Add), the open count read back
' (GetExistingPhysicalInventory), its implementation into the shop's stock (IsValidForImplementation
' and Add with ImplementPhysicalAudit), and frmPhysicalAuditReversal's reversal of it.
Public Class PhysicalAuditTests

    <Fact>
    Public Sub CountIsSavedOpenThenImplementedIntoShopStock()
        Dim objShop As New StockAuditShop
        objShop.SaveCount(8, 5)
        Assert.Equal("Open", objShop.Statuses())

        ' Reopening the screen shows the count with the system quantity it was taken against.
        Dim dtOpen As DataTable = New PhysicalAuditDAL().GetExistingPhysicalInventory(objShop.ShopID, Date.Today)
        Dim drA As DataRow = dtOpen.Select("Product_Item_ID = " & objShop.ItemA)(0)
        Assert.Equal(10.0, CDbl(drA("System Qty")))
        Assert.Equal(8.0, CDbl(drA("Physical Qty")))
        Assert.Equal(-2.0, CDbl(drA("Qty Difference")))
        Assert.Equal(-200.0, CDbl(drA("Amount")))
        ' A saved count does not touch the stock.
        Assert.Equal(10.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemA))

        objShop.Implement()
        Assert.Equal("Close", objShop.Statuses())
        Assert.Equal(8.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemA))
        Assert.Equal(5.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemB))
        ' The shortage is booked as physical audit wastage of the shop.
        Dim dtWastage As DataTable = New DALReports().GetDataTable("SELECT d.Product_Item_ID, d.Qty FROM tblShopWastageDetails d INNER JOIN tblDefWastages w ON w.wastage_id = d.wastage_id WHERE w.field_name = 'PhyInv Wastage' AND d.Shop_ID = " & objShop.ShopID, Nothing, CommandType.Text)
        Assert.Equal(1, dtWastage.Rows.Count)
        Assert.Equal(objShop.ItemA, CInt(dtWastage.Rows(0)("Product_Item_ID")))
        Assert.Equal(2.0, CDbl(dtWastage.Rows(0)("Qty")))
    End Sub

    ' Implement Audit on a count that was never saved: Add inserts the count and implements it in
    ' the same call.
    <Fact>
    Public Sub CountImplementedWithoutASaveBeforeAdjustsTheStock()
        Dim objShop As New StockAuditShop
        Dim objCounted As New Dictionary(Of Integer, Double)
        objCounted(objShop.ItemA) = 8
        objCounted(objShop.ItemB) = 5
        Dim objModel As PhysicalInventoryChecks = StockAuditData.Count(objShop.ShopID, objShop.LineItem, Date.Today, objCounted, True)
        Assert.True(New PhysicalAuditDAL().IsValidForImplementation(objModel))
        Assert.True(New PhysicalAuditDAL().Add(objModel))
        Assert.Equal("Close", objShop.Statuses())
        Assert.Equal(8.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemA))
        Assert.Equal(5.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemB))
    End Sub

    ' The screen as the head office staff (ho, the group type that takes audits in this edition)
    ' use it: the line item's stock loaded (Load Inv), the counts typed into the grid, Save, then
    ' Implement Audit.
    <Fact>
    Public Sub HeadOfficeStaffSaveACountOnTheScreenAndImplementIt()
        Dim objShop As New StockAuditShop
        StockAuditData.SignIn("ho", objShop.ShopID)
        Using frm As New Zenbevel.frmPhysicalAudit
            frm.Show()
            Dim btnSave As Button = Ctl(Of Button)(frm, "btnSave")
            Assert.True(btnSave.Enabled)
            For Each grdRow As GridEXRow In Ctl(Of GridEX)(frm, "grdLineItems").GetRows()
                grdRow.IsChecked = (CInt(grdRow.Cells(1).Value) = objShop.LineItem.LineItemID)
            Next
            Ctl(Of Button)(frm, "btnFillAllProducts").PerformClick()
            Dim grdCount As GridEX = Ctl(Of GridEX)(frm, "grdAllRecords")
            Dim dgvCount As DataGridView = CType(grdCount.Controls(0), DataGridView)
            Dim intQty As Integer = dgvCount.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = "Physical Qty").Index
            For intRow As Integer = 0 To grdCount.RowCount - 1
                grdCount.Row = intRow
                Dim intItem As Integer = CInt(grdCount.GetValue("Product_Item_ID"))
                dgvCount.CurrentCell = dgvCount.Rows(intRow).Cells(intQty)
                dgvCount.BeginEdit(True)
                dgvCount.EditingControl.Text = If(intItem = objShop.ItemA, "8", "5")
                dgvCount.EndEdit()
            Next
            btnSave.PerformClick()
            Assert.Equal("Open", objShop.Statuses())
            Assert.Equal(10.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemA))

            Ctl(Of Button)(frm, "btnImplementAudit").PerformClick()
            Assert.Equal("Close", objShop.Statuses())
            Assert.Equal(8.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemA))
            Assert.Equal(5.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemB))
        End Using
    End Sub

    ' Reindex Shop with the password the ReindexPassword setting holds, changed from the shipped
    ' one: the shop's stock is set back to the system quantities of the loaded count. Mono's
    ' ConfigurationManager reloads no section (RefreshSection does nothing), so the value is changed
    ' in the configuration it has loaded.
    <Fact>
    Public Sub ReindexTakesThePasswordOfItsSetting()
        Dim objShop As New StockAuditShop
        StockAuditData.SignIn("ho", objShop.ShopID)
        Dim objSystem As Object = GetType(System.Configuration.ConfigurationManager).GetField("configSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Dim objSettings As System.Configuration.KeyValueConfigurationCollection = CType(objSystem.GetType().GetProperty("Configuration", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(objSystem), System.Configuration.Configuration).AppSettings.Settings
        Dim strShipped As String = objSettings("ReindexPassword").Value
        objSettings("ReindexPassword").Value = "Changed#1"
        Try
            Using frm As New Zenbevel.frmPhysicalAudit
                frm.Show()
                For Each grdRow As GridEXRow In Ctl(Of GridEX)(frm, "grdLineItems").GetRows()
                    grdRow.IsChecked = (CInt(grdRow.Cells(1).Value) = objShop.LineItem.LineItemID)
                Next
                Ctl(Of Button)(frm, "btnFillAllProducts").PerformClick()
                SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblShopProductInventory SET quantity = 3 WHERE shop_id = " & objShop.ShopID & " AND product_item_id = " & objShop.ItemA)
                Ctl(Of GroupBox)(frm, "grpBoxReIndex").Visible = True
                Ctl(Of TextBox)(frm, "txtPassword").Text = "Changed#1"
                Ctl(Of Button)(frm, "btnReIndex").PerformClick()
                Assert.Equal(10.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemA))
            End Using
        Finally
            objSettings("ReindexPassword").Value = strShipped
        End Try
    End Sub

    ' RevertLastPhysicalAudit updates tblShopProductInventory FROM an aliased reference to itself
    ' (UPDATE tblShopProductInventory ... FROM tblShopProductInventory shop_inv, ...), which SQL
    ' Server takes as the same rows; the SQL Server stand-in joins the table to itself instead and
    ' rewrites every shop's stock, so this waits for the stand-in.
    <Fact>
    Public Sub ReversalPutsTheStockBackAndReopensTheCount()
        Dim objShop As New StockAuditShop
        objShop.SaveCount(8, 5)
        ' Nothing to reverse while a count is open.
        Assert.False(New PhysicalAuditReversalDAL().IsValidForReversal(objShop.ShopID))
        objShop.Implement()

        Dim dtAudits As DataTable = New PhysicalAuditReversalDAL().FillPhysicalAudits(objShop.ShopID)
        Assert.Equal(1, dtAudits.Rows.Count)
        Assert.True(New PhysicalAuditReversalDAL().IsValidForReversal(objShop.ShopID))
        Assert.True(New PhysicalAuditReversalDAL().RevertLastPhysicalAudit(objShop.ShopID, CDate(dtAudits.Rows(0)(0))))

        Assert.Equal(10.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemA))
        Assert.Equal("Open", objShop.Statuses())
        Assert.Equal(0, New DALReports().GetDataTable("SELECT * FROM tblShopWastageDetails WHERE Shop_ID = " & objShop.ShopID, Nothing, CommandType.Text).Rows.Count)
    End Sub

    ' A reversal whose stock restore changes no rows (the date given is not that of the shop's
    ' implemented count) reports failure and changes nothing: the count stays closed.
    <Fact>
    Public Sub ReversalThatRestoresNoStockLeavesTheCountClosed()
        Dim objShop As New StockAuditShop
        objShop.SaveCount(8, 5)
        objShop.Implement()

        Dim dtAudits As DataTable = New PhysicalAuditReversalDAL().FillPhysicalAudits(objShop.ShopID)
        Assert.False(New PhysicalAuditReversalDAL().RevertLastPhysicalAudit(objShop.ShopID, CDate(dtAudits.Rows(0)(0)).AddDays(-1)))

        Assert.Equal("Close", objShop.Statuses())
        Assert.Equal(8.0, StockAuditData.Stock(objShop.ShopID, objShop.ItemA))
        Assert.True(New PhysicalAuditReversalDAL().IsValidForReversal(objShop.ShopID))
    End Sub

    <Fact>
    Public Sub NoCountOnOrBeforeTheLastImplementedOne()
        Dim objShop As New StockAuditShop
        objShop.SaveCount(8, 5)
        objShop.Implement()
        Dim objNext As PhysicalInventoryChecks = StockAuditData.Count(objShop.ShopID, objShop.LineItem, Date.Today, New Dictionary(Of Integer, Double))
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New PhysicalAuditDAL().IsValidateForSave(objNext))
        Assert.StartsWith("Physical Audit  Date must be greater than last physical date", ex.Message)
        ' The next day is allowed.
        objNext.CheckDate = objNext.CheckDate.AddDays(1)
        Assert.True(New PhysicalAuditDAL().IsValidateForSave(objNext))
    End Sub

End Class
