Imports DAL
Imports Model

' The attribute definition screens (frmDefLineItem, frmDefCategory, frmDefSubCategory,
' frmDefProdcutVariable3): the DAL calls they make to save, check and delete.
Public Class DefinitionTests

    <Fact>
    Public Sub LineItemIsSavedWithItsDefaultSizeAndColour()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim dtSizes As DataTable = New SizeDAL().GetAll()
        Dim dtColours As DataTable = New CombinationDAL().GetAll()
        ' frmDefProduct takes a product of a line item without size and colour to its READONLY
        ' size and colour.
        Assert.Equal(1, dtSizes.Select("[Line Item ID] = " & objLineItem.LineItemID & " AND [Read Only] = 'READONLY'").Length)
        Assert.Equal(1, dtColours.Select("[Line Item ID] = " & objLineItem.LineItemID & " AND [Read Only] = 'READONLY'").Length)
    End Sub

    <Fact>
    Public Sub CategoryIsSavedUnderItsLineItem()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objCategory As Category = NewCategory(objLineItem.LineItemID, TestHelpers.Unique("Cat "))
        Assert.True(New CategoryDAL().Add(objCategory))
        Dim drRows() As DataRow = New CategoryDAL().GetAll().Select("[Category ID] = " & objCategory.CategoryID)
        Assert.Single(drRows)
        Assert.Equal(objLineItem.LineItemID, CInt(drRows(0)("Line Item ID")))
        Assert.Equal(objCategory.CategoryName, drRows(0)("Category Name").ToString())
    End Sub

    <Fact>
    Public Sub CategoryNameIsUniqueWithinItsLineItemOnly()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim strName As String = TestHelpers.Unique("Cat ")
        Assert.True(New CategoryDAL().Add(NewCategory(objLineItem.LineItemID, strName)))
        Assert.ThrowsAny(Of Exception)(Function() New CategoryDAL().IsValidateForSave(NewCategory(objLineItem.LineItemID, strName)))
        Assert.True(New CategoryDAL().IsValidateForSave(NewCategory(ProductData.NewLineItem().LineItemID, strName)))
    End Sub

    <Fact>
    Public Sub CategoryWithSubCategoriesCannotBeDeleted()
        Dim objCategory As Category = NewCategory(ProductData.NewLineItem().LineItemID, TestHelpers.Unique("Cat "))
        Assert.True(New CategoryDAL().Add(objCategory))
        Assert.True(New CategoryDAL().IsValidateForDelete(objCategory))

        Dim objSubCategory As New SubCategory
        With objSubCategory
            .Line_item_Id = objCategory.CategoryID
            .Field_Name = TestHelpers.Unique("Sub ")
            .Field_Code = TestHelpers.Unique("S")
            .Comments = ""
        End With
        Assert.True(New SubCategoryDAL().Add(ProductData.Logged(objSubCategory, objSubCategory.ActivityLog)))
        Assert.ThrowsAny(Of Exception)(Function() New CategoryDAL().IsValidateForDelete(objCategory))
    End Sub

    <Fact>
    Public Sub LifeTypeCodeIsUnique()
        ProductData.LoadConfiguration()
        Dim objLifeType As ProductVariable3 = NewLifeType(TestHelpers.Unique("Life "), TestHelpers.Unique("LT"))
        Assert.True(New ProductVariable3DAL().Add(objLifeType))
        Assert.ThrowsAny(Of Exception)(Function() New ProductVariable3DAL().IsValidateForSave(NewLifeType(TestHelpers.Unique("Life "), objLifeType.Field_Code)))
        Assert.Single(New ProductVariable3DAL().GetAll().Select("[ProductVariable3 ID] = " & objLifeType.Product_Life_Type_ID))
    End Sub

    Private Function NewCategory(ByVal intLineItemID As Integer, ByVal strName As String) As Category
        Dim objCategory As New Category
        With objCategory
            .LineItemID = intLineItemID
            .CategoryName = strName
            .CategoryCode = TestHelpers.Unique("C")
            .Comments = ""
        End With
        Return ProductData.Logged(objCategory, objCategory.ActivityLog)
    End Function

    Private Function NewLifeType(ByVal strName As String, ByVal strCode As String) As ProductVariable3
        Dim objLifeType As New ProductVariable3
        With objLifeType
            .Field_Name = strName
            .Field_Code = strCode
            .Comments = ""
        End With
        Return ProductData.Logged(objLifeType, objLifeType.ActivityLog)
    End Function

End Class
