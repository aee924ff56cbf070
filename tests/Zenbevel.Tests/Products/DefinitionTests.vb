Imports DAL
Imports Model

' The attribute definition screens (frmDefLineItem, frmDefCategory, frmDefSubCategory,
' frmDefProdcutVariable3): the DAL calls they make to save, check and delete, and the line
' item screen's update of a row picked in its list.
Public Class DefinitionTests

    ''' <summary>
    ''' Both checks filter the full lists by line item id and the READONLY mark, and each expects
    ''' exactly one match. An extra or missing default row fails the test.
    ''' </summary>
    <Fact>
    Public Sub LineItemIsSavedWithItsDefaultSizeAndColour()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' The lists come from SizeDAL and CombinationDAL. Their display column names contain
        ' spaces, so the Select filters bracket them.
        Dim dtSizes As DataTable = New SizeDAL().GetAll()
        Dim dtColours As DataTable = New CombinationDAL().GetAll()
        ' frmDefProduct takes a product of a line item without size and colour to its READONLY
        ' size and colour.
        Assert.Equal(1, dtSizes.Select("[Line Item ID] = " & objLineItem.LineItemID & " AND [Read Only] = 'READONLY'").Length)
        Assert.Equal(1, dtColours.Select("[Line Item ID] = " & objLineItem.LineItemID & " AND [Read Only] = 'READONLY'").Length)
    End Sub

    ''' <summary>
    ''' frmDefLineItem: a line item picked in the list and updated keeps the comments it was saved
    ''' with (the POS-based line item setting is off).
    ''' </summary>
    <Fact>
    Public Sub LineItemUpdatedOnTheScreenKeepsItsComments()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' Writes the comment straight into the table, outside the screen, so the value the update
        ' must keep is known. A unique product code is set in the same statement.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblDefLineItems SET comments = 'Kept', product_code = '" & TestHelpers.Unique("C") & "' WHERE line_item_id = " & objLineItem.LineItemID, Nothing)
        ' Signs in before the screen is created, ahead of any of its loading.
        ProductForms.SignIn()
        Using frm As New Zenbevel.frmDefLineItem
            frm.Show()
            ' Lets the shown form finish its pending loading before the grid rows are read.
            System.Windows.Forms.Application.DoEvents()
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
            ' Makes current the row whose first cell holds the line item id. If no row matches,
            ' grd.Row is left as it was and the name assertion below fails.
            For intRow As Integer = 0 To grd.RowCount - 1
                If grd.GetRow(intRow).Cells(0).Value.ToString = CStr(objLineItem.LineItemID) Then grd.Row = intRow
            Next
            ' The list's handler, which the screen attaches when it is activated, loads the row.
            frm.GetType().GetMethod("grdAllRecords_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {grd, EventArgs.Empty})
            ' The picked row's name in txtName shows that the handler loaded the row before Update
            ' is clicked.
            Assert.Equal(objLineItem.LineItemName, TestHelpers.Ctl(Of System.Windows.Forms.TextBox)(frm, "txtName").Text)
            TestHelpers.Ctl(Of System.Windows.Forms.Button)(frm, "btnUpdate").PerformClick()
        End Using
        ' The comments are read back from the table after btnUpdate, so whatever the update wrote
        ' in place of 'Kept' would show here.
        Assert.Equal("Kept", New DALReports().ReturnDataRow("SELECT comments FROM tblDefLineItems WHERE line_item_id = " & objLineItem.LineItemID)(0).ToString)
    End Sub

    <Fact>
    Public Sub CategoryIsSavedUnderItsLineItem()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objCategory As Category = NewCategory(objLineItem.LineItemID, TestHelpers.Unique("Cat "))
        Assert.True(New CategoryDAL().Add(objCategory))
        ' Filters the whole category list by the new id; Assert.Single fails on zero or duplicate
        ' rows.
        Dim drRows() As DataRow = New CategoryDAL().GetAll().Select("[Category ID] = " & objCategory.CategoryID)
        Assert.Single(drRows)
        Assert.Equal(objLineItem.LineItemID, CInt(drRows(0)("Line Item ID")))
        Assert.Equal(objCategory.CategoryName, drRows(0)("Category Name").ToString())
    End Sub

    ' GetAll given a condition lists only the categories it names.
    <Fact>
    Public Sub CategoryListTakesTheConditionGiven()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objCategory As Category = NewCategory(objLineItem.LineItemID, TestHelpers.Unique("Cat "))
        Assert.True(New CategoryDAL().Add(objCategory))
        Assert.True(New CategoryDAL().Add(NewCategory(ProductData.NewLineItem().LineItemID, TestHelpers.Unique("Cat "))))
        ' The condition string uses the table's column name (line_item_id). The returned DataTable
        ' is then filtered by its display names ([Line Item ID]).
        Dim dtCategories As DataTable = New CategoryDAL().GetAll("line_item_id = " & objLineItem.LineItemID)
        Assert.Single(dtCategories.Select("[Category ID] = " & objCategory.CategoryID))
        ' The second category, saved under another fresh line item, must be left out of the list.
        Assert.Empty(dtCategories.Select("[Line Item ID] <> " & objLineItem.LineItemID))
    End Sub

    <Fact>
    Public Sub CategoryNameIsUniqueWithinItsLineItemOnly()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim strName As String = TestHelpers.Unique("Cat ")
        Assert.True(New CategoryDAL().Add(NewCategory(objLineItem.LineItemID, strName)))
        ' A clash makes IsValidateForSave throw rather than return False, hence ThrowsAny. The
        ' same name under a fresh line item validates as True.
        Assert.ThrowsAny(Of Exception)(Function() New CategoryDAL().IsValidateForSave(NewCategory(objLineItem.LineItemID, strName)))
        Assert.True(New CategoryDAL().IsValidateForSave(NewCategory(ProductData.NewLineItem().LineItemID, strName)))
    End Sub

    <Fact>
    Public Sub CategoryWithSubCategoriesCannotBeDeleted()
        Dim objCategory As Category = NewCategory(ProductData.NewLineItem().LineItemID, TestHelpers.Unique("Cat "))
        Assert.True(New CategoryDAL().Add(objCategory))
        ' With no subcategory under it yet, the category may be deleted.
        Assert.True(New CategoryDAL().IsValidateForDelete(objCategory))

        Dim objSubCategory As New SubCategory
        With objSubCategory
            ' The subcategory is tied to its parent by putting the category id in Line_item_Id.
            .Line_item_Id = objCategory.CategoryID
            .Field_Name = TestHelpers.Unique("Sub ")
            .Field_Code = TestHelpers.Unique("S")
            .Comments = ""
        End With
        Assert.True(New SubCategoryDAL().Add(ProductData.Logged(objSubCategory, objSubCategory.ActivityLog)))
        ' Once a subcategory exists, delete validation throws instead of returning False.
        Assert.ThrowsAny(Of Exception)(Function() New CategoryDAL().IsValidateForDelete(objCategory))
    End Sub

    <Fact>
    Public Sub LifeTypeCodeIsUnique()
        ' Loads the product configuration before the ProductVariable3DAL calls.
        ProductData.LoadConfiguration()
        Dim objLifeType As ProductVariable3 = NewLifeType(TestHelpers.Unique("Life "), TestHelpers.Unique("LT"))
        Assert.True(New ProductVariable3DAL().Add(objLifeType))
        ' The second life type has a new unique name but the first one's code, so only the code
        ' can cause the throw.
        Assert.ThrowsAny(Of Exception)(Function() New ProductVariable3DAL().IsValidateForSave(NewLifeType(TestHelpers.Unique("Life "), objLifeType.Field_Code)))
        ' Add fills Product_Life_Type_ID, which is used here to find the saved row in the list.
        Assert.Single(New ProductVariable3DAL().GetAll().Select("[ProductVariable3 ID] = " & objLifeType.Product_Life_Type_ID))
    End Sub

    ''' <summary>
    ''' Each call gets a fresh unique code, so in the uniqueness test only the name can collide. The
    ''' category is passed through ProductData.Logged before it is returned.
    ''' </summary>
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

    ''' <summary>
    ''' Both name and code come from the caller, so LifeTypeCodeIsUnique can reuse a code on
    ''' purpose.
    ''' </summary>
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
