Imports DAL
Imports Model
Imports System.Windows.Forms

' Product, price and discount jobs tried from the menu, through the program's own classes: assemblies sold
' are booked by the auto assembly screen, touch-screen products are saved under their group, shop
' and customer-type prices are kept (0 removes one), product information is updated from its grid,
' empty products are ticked and deleted, ticked duplicate products are merged, the discount screen's lists start with their select row, and the POS dialogs for a user price and
' an adjustment percentage give what was typed.
Public Class PriceScreenTests

    ''' <summary>
    ''' Lists an item's production-inventory moves in insertion order as "batch_type quantity".
    ''' CDbl(...).ToString writes 3.0 as "3" and -6.0 as "-6", so the assertions compare plain
    ''' strings such as "Stock 3".
    ''' </summary>
    Private Shared Function Moves(ByVal intItem As Integer) As String()
        Dim dt As DataTable = New DALReports().GetDataTable("SELECT batch_type, transfer_quantity FROM tblProductionInventory WHERE product_item_id = " & intItem & " ORDER BY production_inventory_id")
        Return dt.Rows.Cast(Of DataRow).Select(Function(dr) dr(0).ToString & " " & CDbl(dr(1)).ToString).ToArray()
    End Function

    ''' <summary>
    ''' The assembly uses 2 of the part and is sold 3 times. Booking should add 3 to the assembly
    ''' and take 2 x 3 = 6 from the part.
    ''' </summary>
    <Fact>
    Public Sub SoldAssemblyIsBookedFromItsParts()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objAssembly As Product = ProductData.NewProduct(objLineItem, 100)
        Dim intAssembly As Integer = PurchasingData.ProductItemID(objAssembly)
        Dim intPart As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 20))
        ' A single "Add" row links the part to the assembly with quantity 2, and it is logged
        ' before SaveAssembly.
        Dim objPart As New ProductAssembly With {.RowState = "Add", .ProductIDAssembly = intAssembly, .Product = New Product With {.ProductID = intPart}, .Quantity = 2}
        Assert.True(New ProductDAL().SaveAssembly(New List(Of ProductAssembly) From {ProductData.Logged(objPart, objPart.ActivityLog)}))
        ' An assembled product (basic_designed 2) sold 3 times today at the signed-in shop.
        Dim strSale As String = "DECLARE @id int SELECT @id = ISNULL(MAX(sale_id), 0) + 1 FROM tblSales WHERE shop_id = 1 " & _
            "INSERT INTO tblSales (shop_id, sale_id, sale_date) VALUES (1, @id, GETDATE()) " & _
            "INSERT INTO tblSalesLineItems (shop_id, sale_id, product_item_id, qty, is_return_item) VALUES (1, @id, " & intAssembly & ", 3, 0) " & _
            "UPDATE tblDefProducts SET basic_designed = 2 WHERE product_id = " & objAssembly.ProductID
        ' The batch takes the next sale id for shop 1 as ISNULL(MAX(sale_id), 0) + 1: a shop whose
        ' last sale is 41 gets 42, and a shop with none gets 1. It then inserts the header and one
        ' non-return line of quantity 3 under that id.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, strSale, Nothing)
        ' The supplier row and IDENT_CURRENT run in one batch so the new id comes back in the same
        ' call. It is stored as the AssemblySupplierID setting before the screen opens.
        Dim intSupplier As Integer = CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblDefSuppliers (field_name, field_code) VALUES ('" & TestHelpers.Unique("Assembler ") & "', '" & TestHelpers.Unique("A") & "') SELECT IDENT_CURRENT('tblDefSuppliers')", Nothing))
        Assert.True(New SystemConfigurationDAL().UpdateRCMSKey("AssemblySupplierID", CStr(intSupplier)))
        ProductForms.SignInWithLists()
        ' The auto assembly screen is opened through MDIParent1.ShowForm, and DoEvents lets its
        ' loading run before btnloaditems is clicked.
        Using mdi As New Zenbevel.MDIParent1
            mdi.Show()
            Dim frm As New Zenbevel.frmAutoAssemblyCreation
            mdi.ShowForm(frm)
            Application.DoEvents()
            TestHelpers.Ctl(Of Button)(frm, "btnloaditems").PerformClick()
            ' Only this test's assembly is booked; others sold today stay as they are.
            Dim dtSold As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            ' DataTable.Select returns its own array of rows, so rows can be removed from the
            ' table while that array is looped over.
            For Each drSold As DataRow In dtSold.Select("Product_Item_ID <> " & intAssembly)
                dtSold.Rows.Remove(drSold)
            Next
            ' Exactly one row is left, so the three units of this sale are listed as a single row
            ' for the assembly.
            Assert.Equal(1, dtSold.Rows.Count)
            TestHelpers.Ctl(Of Button)(frm, "btnCreate").PerformClick()
            frm.Close()
        End Using
        ' After btnCreate, the assembly holds one Stock move of 3 and the part one Assembly move
        ' of -6 (3 sold x 2 parts each).
        Assert.Equal(New String() {"Stock 3"}, Moves(intAssembly))
        Assert.Equal(New String() {"Assembly -6"}, Moves(intPart))
    End Sub

    ''' <summary>
    ''' The auto assembly screen lists the assemblies sold at the signed-in shop, which it books
    ''' them to; what another shop sold of the same assembly is not counted in.
    ''' </summary>
    <Fact>
    Public Sub AssemblySoldAtAnotherShopIsNotCounted()
        ' The same assembly is sold at two shops, and only the signed-in shop's quantity may be
        ' listed.
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objAssembly As Product = ProductData.NewProduct(objLineItem, 100)
        Dim intAssembly As Integer = PurchasingData.ProductItemID(objAssembly)
        Dim intPart As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 20))
        Dim objPart As New ProductAssembly With {.RowState = "Add", .ProductIDAssembly = intAssembly, .Product = New Product With {.ProductID = intPart}, .Quantity = 2}
        Assert.True(New ProductDAL().SaveAssembly(New List(Of ProductAssembly) From {ProductData.Logged(objPart, objPart.ActivityLog)}))
        ' Sold 3 times today at the signed-in shop (1) and 4 times at shop 2.
        For Each intSale As Integer() In {New Integer() {1, 3}, New Integer() {2, 4}}
            SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "DECLARE @id int SELECT @id = ISNULL(MAX(sale_id), 0) + 1 FROM tblSales WHERE shop_id = " & intSale(0) & " " & _
                "INSERT INTO tblSales (shop_id, sale_id, sale_date) VALUES (" & intSale(0) & ", @id, GETDATE()) " & _
                "INSERT INTO tblSalesLineItems (shop_id, sale_id, product_item_id, qty, is_return_item) VALUES (" & intSale(0) & ", @id, " & intAssembly & ", " & intSale(1) & ", 0)", Nothing)
        Next
        ' The product is marked assembled once, after both sales exist.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblDefProducts SET basic_designed = 2 WHERE product_id = " & objAssembly.ProductID, Nothing)
        ProductForms.SignInWithLists()
        Using mdi As New Zenbevel.MDIParent1
            mdi.Show()
            Dim frm As New Zenbevel.frmAutoAssemblyCreation
            mdi.ShowForm(frm)
            Application.DoEvents()
            TestHelpers.Ctl(Of Button)(frm, "btnloaditems").PerformClick()
            Dim dtSold As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            ' The listed quantity is 3, not 3 + 4 = 7, so shop 2's sale is left out.
            Assert.Equal(3.0, CDbl(dtSold.Select("Product_Item_ID = " & intAssembly)(0)("Quantity")))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TouchProductIsSavedUnderItsGroup()
        ' A touch group is saved first, then the product is saved into it from the second tab.
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 30)
        ProductForms.SignInWithLists()
        Dim strGroup As String = TestHelpers.Unique("Touch ")
        Using frm As New Zenbevel.frmTouchProduct
            frm.Show()
            TestHelpers.Ctl(Of TextBox)(frm, "txtGroupName").Text = strGroup
            TestHelpers.Ctl(Of TextBox)(frm, "txtGroupOrder").Text = "4"
            ' The first Save, with only the group name and order filled in, creates the group. Its
            ' id is then found by the unique name.
            frm.Save()
            Dim intGroup As Integer = CInt(New DALReports().ReturnDataRow("SELECT Touch_Group_ID FROM tblDefTouchGroups WHERE Touch_Group_Name = '" & strGroup & "'")(0))
            ' Tab index 1 holds the product part. The group is chosen in cboProductGroup by its id
            ' through SelectedValue.
            TestHelpers.Ctl(Of TabControl)(frm, "tabTouchGroupDefinition").SelectedIndex = 1
            TestHelpers.Ctl(Of ComboBox)(frm, "cboProductGroup").SelectedValue = intGroup
            ' The product code box hands over the product it found, as after Enter.
            Dim ucCode As Zenbevel.uiCtrlProductCode = TestHelpers.Ctl(Of Zenbevel.uiCtrlProductCode)(frm, "uiCtrlProductCode")
            ' The code control's properties are filled in and the private GetProduct handler is
            ' invoked with the control as its only argument, in place of a typed code and Enter.
            ucCode.ProductItemID = PurchasingData.ProductItemID(objProduct)
            ucCode.ProductCode = objProduct.ProductNumber
            ucCode.ProductName = objProduct.ItemName
            GetType(Zenbevel.frmTouchProduct).GetMethod("uiCtrlProductCode_GetProduct", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {ucCode})
            ' The second Save stores the product under the chosen group. GetAllTuochProducts for
            ' that group returns exactly one row, holding this product's item id.
            frm.Save()
            Dim dtSaved As DataTable = New TouchScreenDAL().GetAllTuochProducts(intGroup)
            Assert.Equal(1, dtSaved.Rows.Count)
            Assert.Equal(PurchasingData.ProductItemID(objProduct), CInt(dtSaved.Rows(0)("Product ItemId")))
        End Using
    End Sub

    <Fact>
    Public Sub ShopPriceIsKeptAndZeroRemovesIt()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        ' Counts the shop-1 price rows of the item and returns their highest price, so one query
        ' checks both the replacement and the removal.
        Dim strCount As String = "SELECT COUNT(*), MAX(Price) FROM tblDefProductPriceShopBased WHERE Shop_id = 1 AND Item_Id = " & intItem
        ' Saves 40, then 45. The single remaining row with 45 shows that a second price for the
        ' same shop and item replaces the first.
        For Each dblPrice As Double In New Double() {40, 45}
            Dim objPrice As New ShopBasedProductPrice With {.ShopID = 1, .SKUItemID = intItem, .Price = dblPrice, .LastUpdate = Date.Now}
            Assert.True(New ShopbasedPriceDAL().Add(New List(Of ShopBasedProductPrice) From {ProductData.Logged(objPrice, objPrice.ActivityLog)}))
        Next
        Dim drKept As DataRow = New DALReports().ReturnDataRow(strCount)
        Assert.Equal(1, CInt(drKept(0)))
        Assert.Equal(45.0, CDbl(drKept(1)))
        ' A price of 0 for the same pair leaves no row for it.
        Dim objZero As New ShopBasedProductPrice With {.ShopID = 1, .SKUItemID = intItem, .Price = 0, .LastUpdate = Date.Now}
        Assert.True(New ShopbasedPriceDAL().Add(New List(Of ShopBasedProductPrice) From {ProductData.Logged(objZero, objZero.ActivityLog)}))
        Assert.Equal(0, CInt(New DALReports().ReturnDataRow(strCount)(0)))
    End Sub

    <Fact>
    Public Sub CustomerTypePriceIsSaved()
        Dim intItem As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(ProductData.NewLineItem(), 50))
        ' The price of 55 for customer type 1 is read back from tblDefProductPriceCustomerBased by
        ' customer and item.
        Dim objPrice As New CustomerBasedProductPrice With {.CustomerID = 1, .SKUItemID = intItem, .Price = 55, .LastUpdate = Date.Now}
        Assert.True(New CustomerbasedPriceDAL().Add(New List(Of CustomerBasedProductPrice) From {ProductData.Logged(objPrice, objPrice.ActivityLog)}))
        Assert.Equal(55.0, CDbl(New DALReports().ReturnDataRow("SELECT Price FROM tblDefProductPriceCustomerBased WHERE Customer_id = 1 AND Item_Id = " & intItem)(0)))
    End Sub

    <Fact>
    Public Sub ProductNameIsUpdatedFromTheGrid()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 60)
        ProductForms.SignInWithLists()
        Dim strName As String = TestHelpers.Unique("Renamed ")
        Using frm As New Zenbevel.frmUpdateProductInformation
            frm.Show()
            ' Choosing the fresh line item in ddlLineItem fills the grid, and DoEvents lets that
            ' happen. Row 0 is then the single product of that line item.
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlLineItem").SelectedValue = objLineItem.LineItemID
            Application.DoEvents()
            Dim dtProducts As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "GrdAllRecords").DataSource, DataTable)
            ' The name is changed in the DataTable behind the grid, then the form's Update is
            ' called. The name is read back from tblDefProducts.
            dtProducts.Rows(0)("Product Name") = strName
            frm.Update()
        End Using
        Assert.Equal(strName, New DALReports().ReturnDataRow("SELECT item_name FROM tblDefProducts WHERE product_id = " & objProduct.ProductID)(0).ToString)
    End Sub

    ''' <summary>
    ''' A product renamed in the product information grid keeps its former price: the grid's retail
    ''' price goes to the current price only.
    ''' </summary>
    <Fact>
    Public Sub ProductUpdatedFromTheGridKeepsItsFormerPrice()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 60)
        Dim intItem As Integer = PurchasingData.ProductItemID(objProduct)
        ' Adds a past price row of 45 with a closed start and end, directly in the table, before
        ' the screen is opened.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblDefProductPrice (product_item_id, product_price, start_date, end_date, readonly) VALUES (" & intItem & ", 45, '2001-01-01', '2001-12-31', '')")
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmUpdateProductInformation
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlLineItem").SelectedValue = objLineItem.LineItemID
            Application.DoEvents()
            Dim dtProducts As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "GrdAllRecords").DataSource, DataTable)
            dtProducts.Rows(0)("Product Name") = TestHelpers.Unique("Renamed ")
            frm.Update()
        End Using
        ' Read with True, the list still holds only the inserted 45 row after the grid update, so
        ' the update neither added nor changed such a row.
        Dim dtFormer As DataTable = New ProductDAL().GetProductPrices(objProduct.ProductID, True)
        Assert.Equal(1, dtFormer.Rows.Count)
        Assert.Equal(45.0, CDbl(dtFormer.Rows(0)("Product Price")))
    End Sub

    ''' <summary>
    ''' A product name typed with two periods is kept as typed; only the amount columns refuse a
    ''' second period.
    ''' </summary>
    <Fact>
    Public Sub ProductNameWithPeriodsIsKeptAsTyped()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ProductData.NewProduct(objLineItem, 60)
        ProductForms.SignInWithLists()
        ' The unique suffix follows a name that already holds two periods.
        Dim strName As String = TestHelpers.Unique("Vit. C. ")
        Using frm As New Zenbevel.frmUpdateProductInformation
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlLineItem").SelectedValue = objLineItem.LineItemID
            Application.DoEvents()
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "GrdAllRecords")
            ' As the grid raises it when the edited Product Name cell (column 3) is left.
            Dim e As New Janus.Windows.GridEX.UpdatingCellEventArgs(grd.RootTable.Columns(3), "Old name", strName)
            ' The private handler is invoked directly with these event arguments. e.Value equal to
            ' the typed name afterwards shows the handler left it unchanged.
            GetType(Zenbevel.frmUpdateProductInformation).GetMethod("GrdAllRecords_UpdatingCell", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {grd, e})
            Assert.Equal(strName, e.Value)
        End Using
    End Sub

    <Fact>
    Public Sub DiscountListsStartWithTheSelectRow()
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmDiscounts
            frm.Show()
            ' The screen resets both combos to row 0 and refuses a save until a real row is chosen.
            For Each strCombo As String In New String() {"cboDiscountType", "cboChargeTo"}
                Dim cbo As ComboBox = TestHelpers.Ctl(Of ComboBox)(frm, strCombo)
                ' Both combos start on row 0 with value 0.
                Assert.Equal(0, cbo.SelectedIndex)
                Assert.Equal(0, CInt(cbo.SelectedValue))
            Next
            ' Discount types are the ids the sale screen prices by (3 percentage), named as the
            ' discount screen's types; charge-to values are the ones DiscountDAL stores: 2 invoice.
            Dim cboType As ComboBox = TestHelpers.Ctl(Of ComboBox)(frm, "cboDiscountType")
            ' For the rows checked here, a combo's index equals its value: type index 3 has value
            ' 3, and charge-to index 2 has value 2.
            cboType.SelectedIndex = 3
            Assert.Equal("Percentage", cboType.Text)
            Assert.Equal(3, CInt(cboType.SelectedValue))
            Dim cboChargeTo As ComboBox = TestHelpers.Ctl(Of ComboBox)(frm, "cboChargeTo")
            cboChargeTo.SelectedIndex = 2
            Assert.Equal("Invoice", cboChargeTo.Text)
            Assert.Equal(2, CInt(cboChargeTo.SelectedValue))
        End Using
    End Sub

    <Fact>
    Public Sub EmptyProductIsTickedAndDeleted()
        ' A product without items, as a failed load leaves one; the screen lists it in its ticked column.
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim strNumber As String = TestHelpers.Unique("E")
        ' The product is inserted straight into tblDefProducts with no tblProductItem rows. The
        ' unique string is used as its number, code and name, and its id comes back through
        ' IDENT_CURRENT in the same batch.
        Dim intProduct As Integer = CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblDefProducts (line_item_id, Product_number, Product_code, item_name, status) VALUES (" & objLineItem.LineItemID & ", '" & strNumber & "', '" & strNumber & "', '" & strNumber & "', 1) SELECT IDENT_CURRENT('tblDefProducts')", Nothing))
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmEmptyProducts
            frm.Show()
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "GridEX1")
            ' Column 1 holds the product id. First throws if the product is not listed, which
            ' fails the test there.
            Dim rowEmpty As Janus.Windows.GridEX.GridEXRow = grd.GetRows().First(Function(row) CInt(row.Cells(1).Value) = intProduct)
            rowEmpty.IsChecked = True
            ' Button1 deletes the ticked products, and the count of 0 afterwards shows the row is
            ' gone.
            TestHelpers.Ctl(Of Button)(frm, "Button1").PerformClick()
        End Using
        Assert.Equal(0, CInt(New DALReports().ReturnDataRow("SELECT COUNT(*) FROM tblDefProducts WHERE product_id = " & intProduct)(0)))
    End Sub

    <Fact>
    Public Sub DuplicateProductsTickedOnTheCurrentRowAreMerged()
        ' Two items of one name, each with shop stock; the merge (btnMerge's handler) deletes the stock of
        ' the items merged into the first ticked one.
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objFirst As Product = ProductData.NewProduct(objLineItem, 100)
        Dim objSecond As Product = ProductData.NewProduct(objLineItem, 100)
        ' The second product takes the first product's name through a parameterised update keyed
        ' on its product number, so the two become duplicates by name.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblDefProducts SET item_name = @Name WHERE Product_number = @Number", New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Name", objFirst.ItemName), New SqlClient.SqlParameter("@Number", objSecond.ProductNumber)})
        Dim strItems As String = "SELECT product_item_id FROM tblProductItem WHERE product_id IN (SELECT product_id FROM tblDefProducts WHERE item_name = @Name)"
        ' Gives every item of both products 5 in stock at shop 1, choosing the items through the
        ' same @Name subquery the final count uses.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblShopProductInventory (shop_id, Product_Item_ID, quantity, closing_inv) SELECT 1, product_item_id, 5, 5 FROM tblProductItem WHERE product_item_id IN (" & strItems & ")", New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Name", objFirst.ItemName)})
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmDuplicateProducts
            frm.Show()
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "GridEX1")
            ' Ticking a row makes it the current one, as a click on its box does.
            For Each rowSame As Janus.Windows.GridEX.GridEXRow In grd.GetRows().Where(Function(row) CStr(row.Cells(2).Value) = objFirst.ItemName).ToArray()
                grd.Row = rowSame.Position
                rowSame.IsChecked = True
            Next
            ' The merge handler is run by its method name on the form.
            ConfigurationScreenTests.Click(frm, "Button1_Click")
        End Using
        ' Only one stock row is left among the items of that name, the one of the item merged
        ' into; the other item's stock row was deleted.
        Assert.Equal(1, CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, "SELECT COUNT(*) FROM tblShopProductInventory WHERE Product_Item_ID IN (" & strItems & ")", New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Name", objFirst.ItemName)})))
    End Sub

    ' Raises KeyDown on a form as a key press reaches it with KeyPreview on.
    <Fact>
    Public Sub UserPriceDialogGivesPriceAndQuantity()
        ProductForms.SignInWithLists()
        ' As the sale screen opens it: a new dialog, shown, "price+qty" typed, Enter.
        Using frm As New Zenbevel.frmUserPrice
            frm.Show()
            ' The text is split at "+": 12.5 becomes SalePrice and 3 becomes Qty.
            TestHelpers.Ctl(Of TextBox)(frm, "txtPriceAndQty").Text = "12.5+3"
            ProductForms.SendKeyDown(frm, Keys.Enter)
            Assert.Equal(12.5, frm.SalePrice)
            Assert.Equal(3.0, frm.Qty)
            ' Enter leaves the dialog hidden but not disposed, so its values can still be read
            ' after it closes.
            Assert.False(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub UserPriceDialogReadsAPriceWithAThousandsSeparator()
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmUserPrice
            frm.Show()
            ' The comma in "1,250.5" is taken as a thousands separator, giving 1250.5. The 2 after
            ' "+" becomes Qty.
            TestHelpers.Ctl(Of TextBox)(frm, "txtPriceAndQty").Text = "1,250.5+2"
            ProductForms.SendKeyDown(frm, Keys.Enter)
            Assert.Equal(1250.5, frm.SalePrice)
            Assert.Equal(2.0, frm.Qty)
        End Using
    End Sub

    <Fact>
    Public Sub AdjustmentPercentageGivesANegativeAmount()
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmAdjustmentPercentage
            ' The total is set before Show. 5 percent of 2000 is 100, and it is returned as -100.
            frm.dblNetGrossTotal = 2000
            frm.Show()
            TestHelpers.Ctl(Of TextBox)(frm, "txtPercentage").Text = "5"
            ProductForms.SendKeyDown(frm, Keys.Enter)
            Assert.Equal(-100.0, frm.AdjustmentAmount)
        End Using
    End Sub

End Class
