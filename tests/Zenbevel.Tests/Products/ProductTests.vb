Imports DAL
Imports Model

' Product definition (frmDefProduct): saving a product, the line item's default values that its
' Set Default / Reset Default buttons keep, the code templates its F2 key numbers from, the
' product list its product help shows, and the barcode labels of its items.
Public Class ProductTests

    <Fact>
    Public Sub ProductIsSavedWithItsItemAndPrice()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 250)
        Assert.Single(New ProductDAL().GetAll(CStr(objLineItem.LineItemID)).Select("product_id = " & objProduct.ProductID))
        Dim dtPrices As DataTable = New ProductDAL().GetProductPrices(objProduct.ProductID, False)
        Assert.Equal(1, dtPrices.Rows.Count)
        Assert.Equal(250.0, CDbl(dtPrices.Rows(0)("Product Price")))
    End Sub

    <Fact>
    Public Sub DefaultValuesAreKeptOncePerLineItemAndReset()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 100)
        objProduct.CategoryID = 5
        Assert.True(New ProductDAL().SaveProductDefaultValues(objProduct))
        objProduct.CategoryID = 7
        Assert.True(New ProductDAL().SaveProductDefaultValues(objProduct))

        Dim dtDefaults As DataTable = New ProductDAL().GetProductDefaultValues(objLineItem.LineItemID)
        Assert.Equal(1, dtDefaults.Rows.Count)
        Assert.Equal(7, CInt(dtDefaults.Rows(0)("Category ID")))

        Assert.True(New ProductDAL().DeleteDefaultValues(objLineItem.LineItemID))
        Assert.Equal(0, New ProductDAL().GetProductDefaultValues(objLineItem.LineItemID).Rows.Count)
        Assert.False(New ProductDAL().DeleteDefaultValues(objLineItem.LineItemID))
    End Sub

    <Fact>
    Public Sub TemplateNumbersFollowTheProductsAlreadyDefined()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objRandom As New Random()
        Dim strCode As String = "Q" & ChrW(65 + objRandom.Next(26)) & ChrW(65 + objRandom.Next(26))
        Dim objTemplate As New Template
        With objTemplate
            .Line_item_Id = objLineItem.LineItemID
            .Field_Name = TestHelpers.Unique("Template ")
            .Field_Code = strCode
        End With
        Assert.True(New TemplateDAL().Add(ProductData.Logged(objTemplate, objTemplate.ActivityLog)))
        Assert.Equal(1, New ProductDAL().GetProductCodeTemplateCount(objLineItem.LineItemID))
        Assert.Equal(strCode, New ProductDAL().GetProductCodeTemplateCode(objLineItem.LineItemID))

        ' variable_length_code is on with a length of 6: the template code, zeros, the number.
        Assert.Equal(strCode & "001", New ProductDAL().GetNextProductNo(strCode))
        ProductData.NewProduct(objLineItem, 10, strCode & "001")
        Assert.Equal(strCode & "002", New ProductDAL().GetNextProductNo(strCode))
    End Sub

    <Fact>
    Public Sub ProductHelpListHasTheColumnsTheProductBoxReads()
        ProductData.LoadConfiguration()
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 40)
        Dim dtList As DataTable = New ProductDAL().GetProductHelpList(Utility.Utility.EnumProductHelpFor.ProductsDropDownWithRetailPrice, Date.Today, 0, "1")
        ' uiCtrlProductCode reads the chosen row by position: 0 line item, 1 item, 2 product,
        ' 6 code, 7 name, 13 price.
        Dim drRows() As DataRow = dtList.Select("[Product ID] = " & objProduct.ProductID)
        Assert.Single(drRows)
        Assert.Equal(objProduct.LineItemID, CInt(drRows(0)(Utility.Utility.EnumProductHelp.LineItemID)))
        Assert.Equal(objProduct.ProductNumber, drRows(0)(Utility.Utility.EnumProductHelp.ProductCode).ToString())
        Assert.Equal(objProduct.ItemName, drRows(0)(Utility.Utility.EnumProductHelp.ProductName).ToString())
        Assert.Equal(40.0, CDbl(drRows(0)(Utility.Utility.EnumProductHelp.Price)))
    End Sub

    <Fact>
    Public Sub LabelsArePrintedForCodesWithSizeAndColour()
        ' frmProductBarcodes: the template as its list reads it, the items its criteria add (the
        ' product number with its size and colour codes), two labels asked for.
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim intLength As Integer = CInt(Utility.Utility.GetSystemConfigurationValue("product_code_length"))
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 90, TestHelpers.Unique("L").Substring(0, intLength))
        Dim dtTemplates As DataTable = New DALReports().GetDataTable("SELECT barcode_name, image_name, rpt_file_name, with_size_color, is_active, no_of_rows, no_of_columns,left_margin, top_margin, max_product_code, default_left_margin, default_right_margin From tblTemplateProductBarcode order by  is_active desc")
        Dim objTemplate As ProductBarcode = New ProductDAL().GetProductBarcode(dtTemplates.DefaultView(0))
        Dim dtItems As DataTable = New ProductBarcodesDAL().GetProductList(0, " WHERE tblDefProducts.product_id = " & objProduct.ProductID)
        dtItems.Rows(0)("Qty") = 2
        ProductBarcodesDAL.FillBarcodeData(dtItems, objTemplate)
        Assert.Equal(2, CInt(New DALReports().ReturnDataRow("SELECT COUNT(*) FROM TmpLabels WHERE prod_code = '" & dtItems.Rows(0)("Product Code").ToString & "'")(0)))
    End Sub

    ''' <summary>
    ''' The price tab's Delete for a product with two sizes ticked (its selected price row is the
    ''' first size's): each size's new price goes and its former price is current again.
    ''' </summary>
    <Fact>
    Public Sub DeletedPriceGivesEachItemItsFormerPrice()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' Its product keeps two items, which the definition screen cannot show (GetProductPrice
        ' takes a product of one item). The line item is listed after the other tests' line
        ' items, so a definition screen opening on the first line item never meets it.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblDefLineItems SET sort_order = 2 WHERE line_item_id = " & objLineItem.LineItemID)
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 100)
        Dim objSize As New Size
        With objSize
            .LineItemID = objLineItem.LineItemID
            .SizeName = TestHelpers.Unique("Size ")
            .SizeCode = TestHelpers.Unique("S").Substring(0, 3)
            .Comments = ""
        End With
        Assert.True(New SizeDAL().Add(ProductData.Logged(objSize, objSize.ActivityLog)))
        Dim objFirstSize As Size = objProduct.Sizes(0)
        objProduct.Sizes = New List(Of Size) From {objSize}
        Using con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
            con.Open()
            Dim trans As SqlClient.SqlTransaction = con.BeginTransaction()
            Call New ProductDAL().SaveSKUs(trans, objProduct, "Save")
            trans.Commit()
        End Using

        Dim objPrice As New ProductPrice
        With objPrice
            .ProductID = objProduct.ProductID
            .ProductItemID = CInt(New ProductDAL().GetProductPrices(objProduct.ProductID, False).Select("[Size ID] = " & objFirstSize.SizeID)(0)("Product_Item_ID"))
            .ProductPrice = 120
            .StartDate = Date.Today.AddDays(10)
            .IsReadonly = "READONLY"
            .ProductItems = New List(Of ProductItem)
            For Each intSizeID As Integer In New Integer() {objFirstSize.SizeID, objSize.SizeID}
                .ProductItems.Add(New ProductItem With {.ProductID = objProduct.ProductID, .SizeID = intSizeID, .CombinitionID = objProduct.Combinations(0).CombinationID})
            Next
            .Action = "Save"
        End With
        ProductData.Logged(objPrice, objPrice.ActivityLog)
        Assert.True(New ProductDAL().ModifyPrice(objPrice))
        objPrice.Action = "Delete"
        Assert.True(New ProductDAL().ModifyPrice(objPrice))

        Dim dtCurrent As DataTable = New ProductDAL().GetProductPrices(objProduct.ProductID, False)
        Assert.Equal(2, dtCurrent.Rows.Count)
        For Each drPrice As DataRow In dtCurrent.Rows
            Assert.Equal(100.0, CDbl(drPrice("Product Price")))
        Next
    End Sub

    ''' <summary>
    ''' SavePrice on a date its current price already starts on changes that price in place, and the
    ''' current price of another product starting the same day stays as it was.
    ''' </summary>
    <Fact>
    Public Sub SavedPriceOnItsStartDateLeavesOtherProductsAlone()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 100)
        Dim objOther As Product = ProductData.NewProduct(objLineItem, 200)
        Dim dtStart As New Date(2001, 2, 3)
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblDefProductPrice SET start_date = '2001-02-03' WHERE product_item_id IN (SELECT product_item_id FROM tblProductItem WHERE product_id IN (" & objProduct.ProductID & ", " & objOther.ProductID & "))")

        Dim objPrice As New ProductPrice
        With objPrice
            .ProductID = objProduct.ProductID
            .ProductPrice = 150
            .StartDate = dtStart
            .ProductItems = New List(Of ProductItem) From {New ProductItem With {.ProductID = objProduct.ProductID, .SizeID = objProduct.Sizes(0).SizeID, .CombinitionID = objProduct.Combinations(0).CombinationID}}
        End With
        ProductData.Logged(objPrice, objPrice.ActivityLog)
        Assert.True(New ProductDAL().SavePrice(objPrice))

        Assert.Equal(150.0, CDbl(New ProductDAL().GetProductPrices(objProduct.ProductID, False).Rows(0)("Product Price")))
        Dim dtOther As DataTable = New ProductDAL().GetProductPrices(objOther.ProductID, False)
        Assert.Equal(1, dtOther.Rows.Count)
        Assert.Equal(200.0, CDbl(dtOther.Rows(0)("Product Price")))
    End Sub

    ''' <summary>
    ''' A product saved as an assembly (the definition screen's Assembly option stores design 2) stays in
    ''' the list the screen shows for its line item.
    ''' </summary>
    <Fact>
    Public Sub AssemblyProductIsListedForItsLineItem()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 90)
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblDefProducts SET Basic_designed = 2 WHERE product_id = " & objProduct.ProductID)
        Dim dtList As DataTable = New ProductDAL().GetAll(objLineItem.LineItemID.ToString)
        Assert.Equal(1, dtList.Select("product_id = " & objProduct.ProductID).Length)
    End Sub

End Class
