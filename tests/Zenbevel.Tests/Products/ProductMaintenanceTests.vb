Imports DAL
Imports Model

' Product upkeep screens: moving products between line items (frmProductsShifting) and the list of
' items without a price (frmUndefinedPrice), through the DAL calls they make.
Public Class ProductMaintenanceTests

    <Fact>
    Public Sub ShiftedProductTakesTheTargetLineAndItsDefaultSizeAndColour()
        Dim objSource As LineItem = ProductData.NewLineItem()
        Dim objTarget As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = ProductData.NewProduct(objSource, 30)
        ' The product ID is passed as a string, and the shift goes from the product's own line
        ' item to a second fresh one.
        Assert.True(New ProductShiftingDAL().Update(CStr(objProduct.ProductID), objSource.LineItemID, objTarget.LineItemID))

        ' Joining the item to its size and colour shows which line item each belongs to.
        ' NewProduct chose the source line's first size and colour, so the shift must replace them
        ' with the target line's own.
        Dim drItem As DataRow = New DALReports().ReturnDataRow("SELECT p.line_item_id, i.Size_ID, s.line_item_id AS size_line, c.line_item_id AS colour_line FROM tblDefProducts p INNER JOIN tblProductItem i ON i.Product_ID = p.product_id INNER JOIN tblDefSizes s ON s.size_id = i.Size_ID INNER JOIN tblDefCombinitions c ON c.combinition_id = i.Combinition_id WHERE p.product_id = " & objProduct.ProductID)
        Assert.Equal(objTarget.LineItemID, CInt(drItem("line_item_id")))
        Assert.Equal(objTarget.LineItemID, CInt(drItem("size_line")))
        Assert.Equal(objTarget.LineItemID, CInt(drItem("colour_line")))
    End Sub

    <Fact>
    Public Sub ShiftIgnoresProductsOfOtherLines()
        Dim objSource As LineItem = ProductData.NewLineItem()
        ' The product is made under a different line item than objSource, so shifting from
        ' objSource must leave it alone even though Update still returns True.
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 30)
        Assert.True(New ProductShiftingDAL().Update(CStr(objProduct.ProductID), objSource.LineItemID, ProductData.NewLineItem().LineItemID))
        Assert.Equal(objProduct.LineItemID, CInt(New DALReports().ReturnDataRow("SELECT line_item_id FROM tblDefProducts WHERE product_id = " & objProduct.ProductID)(0)))
    End Sub

    <Fact>
    Public Sub ItemWithoutPriceIsListedAsUndefined()
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 30)
        ' A newly defined product already has a price from NewProduct, so the undefined-price list
        ' must not contain its number.
        Assert.Empty(New UndefinedPriceDAL().GetUndefinedPrice().Select("[Product Number] = '" & objProduct.ProductNumber & "'"))
        ' Removing every price row of the product's items leaves the item without a price.
        Call New DALReports().ExecuteQuery("DELETE FROM tblDefProductPrice WHERE product_item_id IN (SELECT Product_Item_ID FROM tblProductItem WHERE Product_ID = " & objProduct.ProductID & ")")
        ' With its prices gone, the product must now appear exactly once.
        Assert.Single(New UndefinedPriceDAL().GetUndefinedPrice().Select("[Product Number] = '" & objProduct.ProductNumber & "'"))
    End Sub

End Class
