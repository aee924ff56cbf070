Imports DAL
Imports Model

' Assemblies on frmDefProduct's assembly tab: the parts added to the grid are saved as "Add" rows,
' the Delete link sends "Delete" rows, and the tab reloads the parts with GetAssembly.
Public Class AssemblyTests

    <Fact>
    Public Sub PartsAreAddedAndRemoved()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim intAssembly As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 100))
        Dim intPart1 As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 20))
        Dim intPart2 As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 30))

        Assert.True(New ProductDAL().SaveAssembly(New List(Of ProductAssembly) From {Part("Add", intAssembly, intPart1, 2), Part("Add", intAssembly, intPart2, 3)}))
        Dim dtParts As DataTable = New ProductDAL().GetAssembly(intAssembly)
        Assert.Equal(2, dtParts.Rows.Count)
        Assert.Equal(3.0, CDbl(dtParts.Select("ProductItemID = " & intPart2)(0)("Qty")))

        Assert.True(New ProductDAL().SaveAssembly(New List(Of ProductAssembly) From {Part("Delete", intAssembly, intPart1, 0)}))
        dtParts = New ProductDAL().GetAssembly(intAssembly)
        Assert.Equal(1, dtParts.Rows.Count)
        Assert.Equal(intPart2, CInt(dtParts.Rows(0)("ProductItemID")))
    End Sub

    <Fact>
    Public Sub NewPartCostRecostsTheAssembly()
        ' frmChangeProductCostPrice: the new average cost of an item; an assembly that uses it is
        ' costed again as the sum of its parts' costs times their quantities.
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim intAssembly As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 100))
        Dim intPart1 As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 20))
        Dim intPart2 As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 30))
        Assert.True(New ProductDAL().SaveAssembly(New List(Of ProductAssembly) From {Part("Add", intAssembly, intPart1, 2), Part("Add", intAssembly, intPart2, 3)}))

        Dim objItem As New ProductItem
        objItem.ProductItemID = intPart1
        objItem.AvgCostPrice = 7
        ProductData.Logged(objItem, objItem.ActivityLog)
        Assert.True(New ChangeProductCostPriceDAL().Update(New List(Of ProductItem) From {objItem}))
        ' Part 2 keeps its cost of 15 (half its price): 2 x 7 + 3 x 15 = 59.
        Assert.Equal(59.0, CDbl(New DALReports().ReturnDataRow("SELECT Avg_Cost_Price FROM tblProductItem WHERE Product_Item_ID = " & intAssembly)(0)))
    End Sub

    Private Function Part(ByVal strState As String, ByVal intAssembly As Integer, ByVal intPart As Integer, ByVal dblQty As Double) As ProductAssembly
        Dim objPart As New ProductAssembly
        objPart.RowState = strState
        objPart.ProductIDAssembly = intAssembly
        objPart.Product = New Product
        objPart.Product.ProductID = intPart
        objPart.Quantity = dblQty
        Return ProductData.Logged(objPart, objPart.ActivityLog)
    End Function

End Class
