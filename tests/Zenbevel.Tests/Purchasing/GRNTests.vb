Imports DAL
Imports Model

' The goods receipt job of frmGRN: IsValidate hands the note to GRNDAL.IsValidateForSave and Save
' to GRNDAL.Add; the list (GetAllRecords) and the detail (ShowDetail) read it back through
' GRNDAL.GetAll and GRNDAL.RetrieveRecord.
Public Class GRNTests

    <Fact>
    Public Sub CashNoteIsSavedWithItsLineAndListed()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        ' The arguments are supplier, item, a quantity of 5 at a rate of 20, cash, and yesterday's
        ' date.
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 5, 20, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Dim objGRNDAL As New GRNDAL
        ' IsValidateForSave runs before Add, in the order frmGRN uses.
        Assert.True(objGRNDAL.IsValidateForSave(objSI))
        Assert.True(objGRNDAL.Add(objSI))

        ' The list is filtered to this note's invoice ID, so it holds one row however many notes
        ' exist.
        Dim dtList As DataTable = objGRNDAL.GetAll(" WHERE tblSupplierInvoice.invoice_id = " & objSI.invoice_id)
        Assert.Equal(1, dtList.Rows.Count)
        Assert.Equal(objSI.invoice_no, dtList.Rows(0)("Invoice No").ToString)
        ' The amount is quantity times rate: 5 × 20 = 100.
        Assert.Equal(100.0, CDbl(dtList.Rows(0)("Amount")))
        Assert.Equal(objSupplier.SupplierName, dtList.Rows(0)("SupplierName").ToString)

        ' The note takes the next purchase batch of the shop, and its line is the stock received.
        Assert.Equal(5.0, CDbl(dtList.Rows(0)("Qty")))
        ' The note's lines are read by its batch number and shop, through the reader that purchase
        ' returns use.
        Dim dtLines As DataTable = New PurchaseReturnDAL().GetDetail(objSI.batch_no.ToString, PurchasingData.ShopID)
        Assert.Equal(1, dtLines.Rows.Count)
        Assert.Equal(intItem, CInt(dtLines.Rows(0)("Product_Item_ID")))
        ' The "Return Qty" column holds the quantity received on the note, 5.
        Assert.Equal(5.0, CDbl(dtLines.Rows(0)("Return Qty")))
        Assert.Equal(20.0, CDbl(dtLines.Rows(0)("Rate")))
        Dim objNext As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 1, 20, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Assert.True(objGRNDAL.Add(objNext))
        ' The next note on the same shop gets a larger batch number than the first.
        Assert.True(objNext.batch_no > objSI.batch_no)
    End Sub

    <Fact>
    Public Sub OrderWithAnInactiveItemStillBringsItsOtherLines()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' This product is ordered and made inactive only afterwards.
        Dim objInactive As Product = ProductData.NewProduct(objLineItem, 50)
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 50))
        ' An order of two lines; the first line's product is made inactive after ordering.
        Dim objPO As PurchaseOrder = PurchasingData.NewOrder(objSupplier, PurchasingData.ProductItemID(objInactive), 4, 30)
        ' The second order is built only for its detail line, which is then added to the first
        ' order.
        Dim objSecond As PurchaseOrder = PurchasingData.NewOrder(objSupplier, intItem, 12, 30)
        ' The first order now has two lines: 4 of the product to be made inactive and 12 of the
        ' active one.
        objPO.PurchaseOrderDetail.Add(objSecond.PODetail)
        Assert.True(New PurchaseOrderDAL().Add(objPO))
        ' The supplier is new, so the open orders filtered to it hold only this order.
        Dim dvOpen As New DataView(New GRNDAL().GetPO(), "supplier_id = " & objSupplier.SupplierID, "", DataViewRowState.CurrentRows)
        Dim intPOID As Integer = CInt(dvOpen(0)("po_id"))
        ' The status changes after the order is saved, so the order still holds the line for the
        ' inactive product.
        Call New DALReports().ExecuteQuery("UPDATE tblDefProducts SET status = 0 WHERE product_id = " & objInactive.ProductID)
        ProductForms.SignInWithLists()

        ' frmGRN and frmGRNMatrix load the order's lines; the active product's line is brought in.
        Dim dtLines As DataTable = New GRNDAL().GetDetail(0, Date.Today, 2, PurchasingData.ShopID, intPOID, "")
        ' Only the active product's line comes back; the inactive one's line is left out, not the
        ' whole order.
        Assert.Equal(1, dtLines.Rows.Count)
        Assert.Equal(intItem, CInt(dtLines.Rows(0)("Product_Item_ID")))
        dtLines = New GRNDAL().GetDetail(objLineItem.LineItemID, 0, Date.Today, 2, PurchasingData.ShopID, intPOID, "")
        Assert.Equal(1, dtLines.Rows.Count)
        ' The total is 12, the active line alone; the inactive line's 4 is not counted.
        Assert.Equal(12.0, CDbl(dtLines.Rows(0)("Total Quantity")))
    End Sub

End Class

' The checks frmGRN's IsValidate leaves to the data layer before a note is saved or deleted, and
' the supplier checks of frmDefSupplier.
Public Class GRNRuleTests

    <Fact>
    Public Sub InvoiceNumberCannotRepeatForTheSameSupplier()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        Dim objFirst As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 1, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Assert.True(New GRNDAL().Add(objFirst))
        ' The second note reuses the first note's invoice number for the same supplier.
        Dim objSecond As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 2, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1), objFirst.invoice_no)
        ' Validation reports a failure by throwing, not by returning False, so the message is
        ' checked on the exception.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New GRNDAL().IsValidateForSave(objSecond))
        Assert.Equal("Invoice No. can not be duplicated against supplier", ex.Message)
        ' Another supplier may use the same number.
        Dim objOther As SupplierInvoice = PurchasingData.NewGRN(PurchasingData.NewSupplier(), intItem, 2, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1), objFirst.invoice_no)
        ' A new supplier with the same invoice number passes validation.
        Assert.True(New GRNDAL().IsValidateForSave(objOther))
    End Sub

    <Fact>
    Public Sub NoteCannotBeDatedOnOrBeforeTheSupplierOpening()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        ' The note is dated exactly on the supplier's opening date, the boundary that must be
        ' refused.
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 1, 10, Utility.EnumSaleTransactionType.Cash.ToString, objSupplier.OpeningDate.Date)
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New GRNDAL().IsValidateForSave(objSI))
        ' A date on the opening day fails with the closing-date message.
        Assert.Equal("Invoice date can't be less than or equal to supplier last closing date", ex.Message)
    End Sub

    <Fact>
    Public Sub SavedNoteCanBeDeletedAndLeavesTheList()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 3, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Dim objGRNDAL As New GRNDAL
        Assert.True(objGRNDAL.Add(objSI))
        ' IsValidateForDelete runs before Deleted, in the order frmGRN uses.
        Assert.True(objGRNDAL.IsValidateForDelete(objSI))
        Assert.True(objGRNDAL.Deleted(objSI))
        Assert.Equal(0, objGRNDAL.GetAll(" WHERE tblSupplierInvoice.invoice_id = " & objSI.invoice_id).Rows.Count)
        ' Deleting the note also removes its lines under its batch number.
        Assert.Equal(0, New PurchaseReturnDAL().GetDetail(objSI.batch_no.ToString, PurchasingData.ShopID).Rows.Count)
    End Sub

    <Fact>
    Public Sub SupplierNameMustBeUnique()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim objCopy As Supplier = PurchasingData.NewSupplierModel()
        ' The copy takes a name that a saved supplier already has.
        objCopy.SupplierName = objSupplier.SupplierName
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New SupplierDAL().IsValidateForSave(objCopy))
        ' Validation throws with the shared duplicate-name message.
        Assert.Equal(Utility.Utility.gstrMsgDuplicateName, ex.Message)
    End Sub

    ''' <summary>
    ''' The purchase detail report (frmRptPurchaseDetail), item wise, with a supplier chosen lists
    ''' only that supplier's notes.
    ''' </summary>
    <Fact>
    Public Sub ItemWisePurchaseDetailShowsOnlyTheChosenSupplier()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 50))
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim objOther As Supplier = PurchasingData.NewSupplier()
        ' Both suppliers receive the same item yesterday, 2 and 3 units, so the item-wise report
        ' has rows of both to filter.
        Assert.True(New GRNDAL().Add(PurchasingData.NewGRN(objSupplier, intItem, 2, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))))
        Assert.True(New GRNDAL().Add(PurchasingData.NewGRN(objOther, intItem, 3, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))))
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmRptPurchaseDetail
            frm.Show()
            Dim ctlCriteria As Zenbevel.uiCtrlReportCriteria = TestHelpers.Ctl(Of Zenbevel.uiCtrlReportCriteria)(frm, "ctrlProductSelection")
            ' The line item list sits inside the criteria control and is reached by reflection.
            CType(ctlCriteria.GetType().GetProperty("lstLineItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(ctlCriteria, Nothing), Zenbevel.uiListControl).SelectItemsByIDs(objLineItem.LineItemID.ToString)
            Dim lst As Zenbevel.uiListControl = TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo")
            ' All shops are deselected first, so only the shop holding the notes is chosen.
            lst.DeSelect()
            lst.SelectItemsByIDs(PurchasingData.ShopID.ToString)
            ' Cash is ticked because both notes are cash.
            TestHelpers.Ctl(Of Windows.Forms.CheckBox)(frm, "chkCash").Checked = True
            TestHelpers.Ctl(Of Windows.Forms.RadioButton)(frm, "optItem").Checked = True
            Dim cbo As Windows.Forms.ComboBox = TestHelpers.Ctl(Of Windows.Forms.ComboBox)(frm, "cboSupplier")
            ' FindStringExact gives the index of the item whose text matches the supplier name
            ' exactly.
            cbo.SelectedIndex = cbo.FindStringExact(objSupplier.SupplierName)
            ' Messages are cleared so only what the report itself raises is checked.
            ProductForms.Messages.Clear()
            TestHelpers.Ctl(Of Windows.Forms.Button)(frm, "btnGenerateReport").PerformClick()
            Assert.Empty(ProductForms.Messages)
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            ' At least one row must come back, or the loop below would check nothing.
            Assert.NotEqual(0, grd.RowCount)
            For Each objRow As Janus.Windows.GridEX.GridEXRow In grd.GetRows()
                ' Every row must name the chosen supplier, so the other supplier's 3 units are
                ' absent.
                Assert.Equal(objSupplier.SupplierName, objRow.Cells("Supplier").Value.ToString)
            Next
        End Using
    End Sub

End Class
