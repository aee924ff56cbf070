Imports DAL
Imports Model

' Changing products after their definition: product numbers (frmChangeProductNo) and retail
' prices (frmProductRetailPriceChange), through the DAL calls those screens make.
Public Class ProductChangeTests

    ''' <summary>
    ''' Defines a fresh product at price 20 and renames its number with a single change to a unique
    ''' new number.
    ''' </summary>
    <Fact>
    Public Sub SingleProductNumberIsChanged()
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 20)
        Dim objChange As New ChangeProductNo
        With objChange
            .ChangeType = "Single"
            .OldProductIdFrom = objProduct.ProductNumber
            .NewProductIdFrom = TestHelpers.Unique("N")
        End With
        ' Fills the change's activity log with the test shop, screen title, log group and user 1,
        ' so the DAL can write its log entry.
        ProductData.Logged(objChange, objChange.ActivityLog)
        Assert.True(New ChangePorductNoDal().IsValidateForSave(objChange))
        Assert.True(New ChangePorductNoDal().Update(objChange))
        ' The table is read directly because the rename must reach both Product_number and
        ' Product_code, and each is checked against the new number.
        Dim drProduct As DataRow = New DALReports().ReturnDataRow("SELECT Product_number, Product_code FROM tblDefProducts WHERE product_id = " & objProduct.ProductID)
        Assert.Equal(objChange.NewProductIdFrom, drProduct("Product_number").ToString())
        Assert.Equal(objChange.NewProductIdFrom, drProduct("Product_code").ToString())
    End Sub

    <Fact>
    Public Sub NumberInUseOrMissingIsRefused()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' Both products sit under one line item, so the second product's number is a number
        ' already in use for the rename to collide with.
        Dim objFirst As Product = ProductData.NewProduct(objLineItem, 20)
        Dim objSecond As Product = ProductData.NewProduct(objLineItem, 20)
        Dim objChange As New ChangeProductNo
        objChange.ChangeType = "Single"
        objChange.OldProductIdFrom = objFirst.ProductNumber
        objChange.NewProductIdFrom = objSecond.ProductNumber
        ' Renaming the first product to the second product's number must make the validation throw
        ' rather than return False.
        Assert.ThrowsAny(Of Exception)(Function() New ChangePorductNoDal().IsValidateForSave(objChange))
        ' A unique source number that no product has, paired with a fresh target, isolates the
        ' missing-source case from the collision case.
        objChange.OldProductIdFrom = TestHelpers.Unique("missing")
        objChange.NewProductIdFrom = TestHelpers.Unique("N")
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New ChangePorductNoDal().IsValidateForSave(objChange))
        Assert.Equal("Source code does not exist", ex.Message)
    End Sub

    <Fact>
    Public Sub NewRetailPriceClosesTheCurrentOne()
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 100)
        ' Row 0 of the current price list is the price of 100 that NewProduct saved, and it
        ' supplies the item and price IDs the new price refers to.
        Dim drPrice As DataRow = New ProductDAL().GetProductPrices(objProduct.ProductID, False).Rows(0)
        Dim objPrice As New SetProductRetailPrice
        With objPrice
            .ProductItemID = CInt(drPrice("Product_Item_ID"))
            .PriceID = CInt(drPrice("Product_Price_ID"))
            .Price = 120
            .StartDate = Date.Today.AddDays(10)
            .ActivityLog = New ActivityLog
        End With
        ProductData.Logged(objPrice, objPrice.ActivityLog)
        ' The new price is passed inside a list because Add takes a list of price changes.
        Assert.True(New SetProduceRetailPriceDAL().Add(New List(Of SetProductRetailPrice) From {objPrice}))

        Dim dtCurrent As DataTable = New ProductDAL().GetProductPrices(objProduct.ProductID, False)
        ' After the add, the current list holds exactly one row, priced 120.
        Assert.Equal(1, dtCurrent.Rows.Count)
        Assert.Equal(120.0, CDbl(dtCurrent.Rows(0)("Product Price")))
        Dim dtHistory As DataTable = New ProductDAL().GetProductPrices(objProduct.ProductID, True)
        Assert.Equal(1, dtHistory.Rows.Count)
        ' The closed price ends the day before the new one starts: with a start of today plus 10,
        ' the end date is today plus 9.
        Assert.Equal(Date.Today.AddDays(9), CDate(dtHistory.Rows(0)("End Date")).Date)
    End Sub

End Class
