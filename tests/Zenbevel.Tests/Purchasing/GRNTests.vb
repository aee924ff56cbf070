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
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 5, 20, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Dim objGRNDAL As New GRNDAL
        Assert.True(objGRNDAL.IsValidateForSave(objSI))
        Assert.True(objGRNDAL.Add(objSI))

        Dim dtList As DataTable = objGRNDAL.GetAll(" WHERE tblSupplierInvoice.invoice_id = " & objSI.invoice_id)
        Assert.Equal(1, dtList.Rows.Count)
        Assert.Equal(objSI.invoice_no, dtList.Rows(0)("Invoice No").ToString)
        Assert.Equal(100.0, CDbl(dtList.Rows(0)("Amount")))
        Assert.Equal(objSupplier.SupplierName, dtList.Rows(0)("SupplierName").ToString)

        ' The note takes the next purchase batch of the shop, and its line is the stock received.
        Assert.Equal(5.0, CDbl(dtList.Rows(0)("Qty")))
        Dim dtLines As DataTable = New PurchaseReturnDAL().GetDetail(objSI.batch_no.ToString, PurchasingData.ShopID)
        Assert.Equal(1, dtLines.Rows.Count)
        Assert.Equal(intItem, CInt(dtLines.Rows(0)("Product_Item_ID")))
        Assert.Equal(5.0, CDbl(dtLines.Rows(0)("Return Qty")))
        Assert.Equal(20.0, CDbl(dtLines.Rows(0)("Rate")))
        Dim objNext As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 1, 20, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Assert.True(objGRNDAL.Add(objNext))
        Assert.True(objNext.batch_no > objSI.batch_no)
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
        Dim objSecond As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 2, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1), objFirst.invoice_no)
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New GRNDAL().IsValidateForSave(objSecond))
        Assert.Equal("Invoice No. can not be duplicated against supplier", ex.Message)
        ' Another supplier may use the same number.
        Dim objOther As SupplierInvoice = PurchasingData.NewGRN(PurchasingData.NewSupplier(), intItem, 2, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1), objFirst.invoice_no)
        Assert.True(New GRNDAL().IsValidateForSave(objOther))
    End Sub

    <Fact>
    Public Sub NoteCannotBeDatedOnOrBeforeTheSupplierOpening()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 1, 10, Utility.EnumSaleTransactionType.Cash.ToString, objSupplier.OpeningDate.Date)
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New GRNDAL().IsValidateForSave(objSI))
        Assert.Equal("Invoice date can't be less than or equal to supplier last closing date", ex.Message)
    End Sub

    <Fact>
    Public Sub SavedNoteCanBeDeletedAndLeavesTheList()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(objSupplier, intItem, 3, 10, Utility.EnumSaleTransactionType.Cash.ToString, Date.Today.AddDays(-1))
        Dim objGRNDAL As New GRNDAL
        Assert.True(objGRNDAL.Add(objSI))
        Assert.True(objGRNDAL.IsValidateForDelete(objSI))
        Assert.True(objGRNDAL.Deleted(objSI))
        Assert.Equal(0, objGRNDAL.GetAll(" WHERE tblSupplierInvoice.invoice_id = " & objSI.invoice_id).Rows.Count)
        Assert.Equal(0, New PurchaseReturnDAL().GetDetail(objSI.batch_no.ToString, PurchasingData.ShopID).Rows.Count)
    End Sub

    <Fact>
    Public Sub SupplierNameMustBeUnique()
        Dim objSupplier As Supplier = PurchasingData.NewSupplier()
        Dim objCopy As Supplier = PurchasingData.NewSupplierModel()
        objCopy.SupplierName = objSupplier.SupplierName
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New SupplierDAL().IsValidateForSave(objCopy))
        Assert.Equal(Utility.Utility.gstrMsgDuplicateName, ex.Message)
    End Sub

End Class
