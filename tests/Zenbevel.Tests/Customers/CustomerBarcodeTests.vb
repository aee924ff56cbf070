Imports DAL
Imports Model

' Customer barcodes (frmCustomerSKUCode, CustomerSKUCodeDAL): the SKUs of the chosen line items are
' listed with their current price, and the customer's own barcodes typed against them are kept.
Public Class CustomerBarcodeTests

    <Fact>
    Public Sub CustomerBarcodesTypedAgainstTheItemsAreKept()
        ProductData.LoadConfiguration()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ProductData.NewProduct(objLineItem, 80)
        Dim strCriteria As String = "tblDefLineItems.line_item_id IN (" & objLineItem.LineItemID & ") AND tblDefProductPrice.end_date IS NULL"
        Dim dtSKUs As DataTable = New CustomerSKUCodeDAL().GetSKUs(strCriteria)
        Assert.NotEmpty(dtSKUs.Rows)

        Dim lstItems As New List(Of ProductItem)
        For Each drSKU As DataRow In dtSKUs.Rows
            Dim objItem As New ProductItem
            objItem.ProductItemID = CInt(drSKU("Product Item ID"))
            objItem.CustomerSKUCode = "CB-" & objItem.ProductItemID
            lstItems.Add(objItem)
        Next
        Assert.True(New CustomerSKUCodeDAL().UpdateCustomerSKUCode(lstItems))

        For Each drSKU As DataRow In New CustomerSKUCodeDAL().GetSKUs(strCriteria).Rows
            Assert.Equal("CB-" & CInt(drSKU("Product Item ID")), drSKU("Customer SKU Code"))
        Next
    End Sub

End Class
