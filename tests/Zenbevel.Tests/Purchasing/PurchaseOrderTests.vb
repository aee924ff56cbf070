Imports DAL
Imports Model

' The purchase order job of frmPurchaseOrder (FillNewModel and PurchaseOrderDAL.Add), and the open
' orders the goods receipt screen offers (frmGRN.FillPO reads GRNDAL.GetPO).
Public Class PurchaseOrderTests

    <Fact>
    Public Sub SavedOrderIsOfferedToTheGoodsReceiptUntilClosed()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        Dim objPO As PurchaseOrder = PurchasingData.NewOrder(objSupplier, intItem, 12, 30)
        Call New PurchaseOrderDAL().IsValidateForSave(objPO)
        Assert.True(New PurchaseOrderDAL().Add(objPO))
        ' The order screen's list shows it, open, for its supplier.
        Dim dtList As DataTable = New PurchaseOrderDAL().GetAll("and tblPurchaseOrders.supplier_id = " & objSupplier.SupplierID & " ")
        Assert.Equal(1, dtList.Rows.Count)
        Assert.Equal("Open", dtList.Rows(0)("PO Status").ToString)

        Dim dvOpen As DataView = New DataView(New GRNDAL().GetPO(), "supplier_id = " & objSupplier.SupplierID, "", DataViewRowState.CurrentRows)
        Assert.Equal(1, dvOpen.Count)
        Dim intPOID As Integer = CInt(dvOpen(0)("po_id"))
        ' The note made from the order brings its line, all of it still to receive.
        Assert.Equal(1, New GRNDAL().GetNoOfSKUs(PurchasingData.ShopID, objSupplier.SupplierID, intPOID))

        Assert.True(New PurchaseOrderDAL().ChangePOStatus(intPOID, "2", PurchasingData.ShopID))
        dvOpen = New DataView(New GRNDAL().GetPO(), "supplier_id = " & objSupplier.SupplierID, "", DataViewRowState.CurrentRows)
        Assert.Equal(0, dvOpen.Count)
    End Sub

    ''' <summary>The in-transit report (frmPoIntransit through PoIntransitDal): what an open order still awaits.</summary>
    <Fact>
    Public Sub OpenOrderIsInTransitUntilReceived()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 50)
        Dim intItem As Integer = PurchasingData.ProductItemID(objProduct)
        Dim objPO As PurchaseOrder = PurchasingData.NewOrder(objSupplier, intItem, 12, 30)
        Assert.True(New PurchaseOrderDAL().Add(objPO))
        Dim dvOpen As New DataView(New GRNDAL().GetPO(), "supplier_id = " & objSupplier.SupplierID, "", DataViewRowState.CurrentRows)
        Dim intPOID As Integer = CInt(dvOpen(0)("po_id"))
        ' The criteria the report control builds: the products chosen, at their current price.
        Dim strCriteria As String = " tblDefProducts.product_id = " & objProduct.ProductID & " AND tblDefProductPrice.end_date Is Null"

        Dim dtTransit As DataTable = New PoIntransitDal().GetRecords("No", PurchasingData.ShopID, strCriteria)
        Assert.Equal(1, dtTransit.Rows.Count)
        Assert.Equal(12.0, CDbl(dtTransit.Rows(0)("Po InTransit")))
        Assert.Equal(360.0, CDbl(dtTransit.Rows(0)("Amount")))

        ' A note made from the order receives 5 of the 12; the order stays open with 7 to come.
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 5, 30, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        objSI.po_id = intPOID
        Assert.True(New GRNDAL().Add(objSI))
        dtTransit = New PoIntransitDal().GetRecords("No", PurchasingData.ShopID, strCriteria)
        Assert.Equal(7.0, CDbl(dtTransit.Rows(0)("Po InTransit")))
        Assert.Equal(5.0, CDbl(dtTransit.Rows(0)("Receive Qty")))
    End Sub

    ''' <summary>
    ''' The order screen's second print layout (btnPrintPONew, crptPurchaseOrderNew): the order
    ''' chosen in the list shows its lines, as proPOPrint writes them into tblTempPO for the till.
    ''' </summary>
    <Fact>
    Public Sub NewLayoutPrintShowsTheChosenOrdersLines()
        Dim objSupplier As Supplier = PurchasingData.NewSupplierModel()
        objSupplier.ContactPerson = "Contact " & objSupplier.SupplierCode
        Assert.True(New SupplierDAL().Add(objSupplier))
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 50)
        Assert.True(New PurchaseOrderDAL().Add(PurchasingData.NewOrder(objSupplier, PurchasingData.ProductItemID(objProduct), 12, 30)))
        ProductForms.SignInWithLists()
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"

        Dim strText As String
        Try
            Using frm As New Zenbevel.frmPurchaseOrder
                frm.Show()
                ' The order is picked in the list and opened, as a double-click on it does.
                Dim grdOrders As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
                grdOrders.MoveTo(grdOrders.GetRows().First(Function(row) CInt(row.Cells(5).Value) = objSupplier.SupplierID))
                GetType(Zenbevel.frmPurchaseOrder).GetMethod("grdAllRecords_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {grdOrders, EventArgs.Empty})
                TestHelpers.Ctl(Of Windows.Forms.Button)(frm, "btnPrintPONew").PerformClick()
                strText = TestHelpers.ShownReportText()
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try

        Assert.Empty(ProductForms.Messages)
        Assert.Contains("[Table Purchase Order] 1 rows", strText)
        Assert.Contains("," & objSupplier.SupplierName & ",", strText)
        ' The supplier's contact person stands in Contact_Person, after its (empty) tax number.
        Assert.Contains("," & objSupplier.SupplierName & ",," & objSupplier.ContactPerson & ",", strText)
        Assert.Contains(",12.00,Null,0.00,", strText)
    End Sub

    ''' <summary>
    ''' The supplier's products loaded into a new order (btn_LoadProducts, GetPoDetail) take the
    ''' last received rate as unit rate and that rate with the product's sales tax as net rate.
    ''' </summary>
    <Fact>
    Public Sub LoadedProductsNetRateAddsTheSalesTaxToTheUnitRate()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 50)
        Call New DALReports().ExecuteQuery("UPDATE tblDefProducts SET Sale_Tax = 10, supplier_id = " & objSupplier.SupplierID & " WHERE product_id = " & objProduct.ProductID)
        Assert.True(New GRNDAL().Add(PurchasingData.NewGRN(objSupplier, PurchasingData.ProductItemID(objProduct), 5, 20, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))))
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmPurchaseOrder
            frm.Show()
            TestHelpers.Ctl(Of Windows.Forms.Button)(frm, "btnNew").PerformClick()
            Dim cbo As Windows.Forms.ComboBox = TestHelpers.Ctl(Of Windows.Forms.ComboBox)(frm, "cboSupplier")
            cbo.SelectedIndex = cbo.FindStringExact(objSupplier.SupplierName)
            ProductForms.Messages.Clear()
            TestHelpers.Ctl(Of Windows.Forms.Button)(frm, "btn_LoadProducts").PerformClick()
            Assert.Empty(ProductForms.Messages)
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdDtlRecords")
            Assert.Equal(1, grd.RowCount)
            Assert.Equal(20.0, CDbl(grd.GetRow(0).Cells("Unit Rate").Value))
            Assert.Equal(22.0, CDbl(grd.GetRow(0).Cells("ProductNRate").Value), 2)
        End Using
    End Sub

End Class
