Imports System.Reflection
Imports System.Windows.Forms
Imports DAL
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Model

' The matrix screens of purchasing, driven as a user would after signing in: frmGRNMatrix receives
' an order of the PO matrix, frmPurchaseReturnMatrix sends part of a note back. Both take a
' product's line item and each size cell's SKU from the lists the sign-in loads.
Public Class PurchaseMatrixTests

    <Fact>
    Public Sub MatrixNoteOfAnOrderRaisesTheStock()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        ' The GRN matrix offers the orders the PO matrix saves.
        Dim objPO As PurchaseOrder = PurchasingData.NewOrder(objSupplier, intItem, 12, 30)
        objPO.po_type = "PurchaseSS"
        Assert.True(New PurchaseOrderDAL().Add(objPO))
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmGRNMatrix
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "cboSupplier").SelectedValue = objSupplier.SupplierID
            Dim cboPO As MultiColumnCombo = TestHelpers.Ctl(Of MultiColumnCombo)(frm, "cboPO")
            ' The order's number typed in the order box; leaving the box brings its lines in.
            cboPO.Text = objPO.po_no.ToString
            GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cboPO, New Object() {EventArgs.Empty})
            Dim grd As GridEX = TestHelpers.Ctl(Of GridEX)(frm, "grdDtlRecords")
            Assert.Equal(1, grd.RowCount)
            Assert.Equal(12.0, CDbl(grd.GetRow(0).Cells("Total Quantity").Value))
            frm.Save()
        End Using
        Assert.Empty(ProductForms.Messages)
        Assert.Equal(12.0, StockAuditData.Stock(PurchasingData.ShopID, intItem))
    End Sub

    <Fact>
    Public Sub MatrixReturnOfANoteLowersTheStockAndIsListed()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 5, 20, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Assert.True(New GRNDAL().Add(objSI))
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmPurchaseReturnMatrix
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "cboSupplier").SelectedValue = objSupplier.SupplierID
            ' Choosing the note brings its line in, its quantity in the size's column.
            TestHelpers.Ctl(Of MultiColumnCombo)(frm, "cboPurchaseInv").Value = objSI.invoice_id
            Dim grd As GridEX = TestHelpers.Ctl(Of GridEX)(frm, "grdDtlRecords")
            Assert.Equal(1, grd.RowCount)
            ' 2 of the 5 go back, as editing the size cell leaves the line and the return amount.
            Dim dtLines As DataTable = CType(grd.DataSource, DataTable)
            dtLines.Rows(0)(dtLines.Columns("Total Quantity").Ordinal - 1) = 2
            dtLines.Rows(0)("Total Quantity") = 2
            dtLines.Rows(0)("Total Amount") = 40
            TestHelpers.Ctl(Of TextBox)(frm, "txtReturnAmount").Text = "40"
            frm.Save()
            ' The Records tab lists the return.
            Dim grdAll As GridEX = TestHelpers.Ctl(Of GridEX)(frm, "grdAllRecords")
            Assert.Single(CType(grdAll.DataSource, DataTable).Select("invoice_id = " & objSI.invoice_id))
        End Using
        Assert.Empty(ProductForms.Messages)
        Assert.Equal(3.0, StockAuditData.Stock(PurchasingData.ShopID, intItem))
    End Sub

    ''' <summary>
    ''' The PO matrix prints an order of two articles as one line each with its own total, with the
    ''' second article's row selected in the matrix.
    ''' </summary>
    <Fact>
    Public Sub MatrixOrderPrintsEachArticleWithItsTotal()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim intItemA As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 50, TestHelpers.Unique("A")))
        Dim intItemB As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 50, TestHelpers.Unique("B")))
        Dim objPO As PurchaseOrder = PurchasingData.NewOrder(objSupplier, intItemA, 12, 30)
        Dim objLineB As PurchaseOrderDetail = PurchasingData.NewOrder(objSupplier, intItemB, 5, 30).PurchaseOrderDetail(0)
        objPO.PurchaseOrderDetail.Add(objLineB)
        objPO.po_type = "PurchaseSS"
        Assert.True(New PurchaseOrderDAL().Add(objPO))
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmPOMatrix
            frm.Show()
            Dim grdAll As GridEX = TestHelpers.Ctl(Of GridEX)(frm, "grdAll")
            grdAll.MoveTo(grdAll.GetRows().First(Function(row) CInt(row.Cells(0).Value) = objPO.po_id))
            ' The newest order is already the current row: its selection shows it as a click would.
            GetType(Zenbevel.frmPOMatrix).GetMethod("grdAll_SelectionChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {grdAll, EventArgs.Empty})
            Dim grdResults As GridEX = TestHelpers.Ctl(Of GridEX)(frm, "grdResults")
            Assert.Equal(2, grdResults.RowCount)
            grdResults.Row = 1
            ProductForms.Messages.Clear()
            ' The print button is enabled but its tab is not shown, so its click is called.
            Assert.True(TestHelpers.Ctl(Of Button)(frm, "btnPrintCR").Enabled)
            GetType(Zenbevel.frmPOMatrix).GetMethod("btnPrintCR_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {Nothing, EventArgs.Empty})
            Assert.Empty(ProductForms.Messages)
            TestHelpers.ShownReportText()
        End Using
        Dim dtPrinted As DataTable = PointOfSaleData.Rows("SELECT Article_Code, QtyTotal FROM tblTempPO WHERE Pos_Code = '" & Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.POSCode & "' ORDER BY Article_Code")
        Assert.Equal(2, dtPrinted.Rows.Count)
        Assert.Equal(12.0, CDbl(dtPrinted.Rows(0)("QtyTotal")))
        Assert.Equal(5.0, CDbl(dtPrinted.Rows(1)("QtyTotal")))
    End Sub

End Class
