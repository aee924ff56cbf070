Imports DAL
Imports Model
Imports System.Reflection
Imports System.Windows.Forms

' Product screens opened after the sign-in has loaded its lists (FillApplicationHashTable), as the menu
' opens them: a product typed into the product definition screen is saved with its code (padded to
' the fixed length for a line item with sizes and colours), a price is saved on its price tab for
' the ticked size and colour and a chosen one updated there, an item is blocked from the block screen, an assembly is made and
' taken apart on the assembly screen, the price actions line up with the screens' action
' positions, and the discount screen opens on the whole day.
Public Class ScreenListTests

    ' A product typed into frmDefProduct as a user does: line item, New, code, name, price, Save.
    Private Shared Function SaveTypedProduct(ByVal objLineItem As LineItem, ByVal strCode As String) As String
        ' The name is made unique because the saved row is found again by line item and name, not
        ' by code: the screen may store a different code from the one typed.
        Dim strName As String = TestHelpers.Unique("Typed ")
        ' The form is disposed before the database is read, so the saved row is checked only after
        ' the screen has finished with it.
        Using frm As New Zenbevel.frmDefProduct
            ' The form is shown so its controls exist and focus can move between them; the code
            ' box's leave handling runs only on a real focus change.
            frm.Show()
            ' The line item is chosen before New, and the saved row is later looked up under this
            ' line item's ID.
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlLineItem").SelectedValue = objLineItem.LineItemID
            TestHelpers.Ctl(Of Button)(frm, "btnNew").PerformClick()
            Dim ucCode As Zenbevel.uiCtrlProductCode = TestHelpers.Ctl(Of Zenbevel.uiCtrlProductCode)(frm, "UiCtrlProductCode1")
            ' The inner code box is found by reflection with both public and non-public flags, so
            ' it is reached whichever way the user control exposes it.
            Dim txtCode As MaskedTextBox = CType(ucCode.GetType().GetProperty("txtProductCode", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(ucCode, Nothing), MaskedTextBox)
            ' The code is typed while the box has focus, and focus then moves to the name box, so
            ' the box's leave handling looks the typed code up as a user's Tab would.
            txtCode.Focus()
            txtCode.Text = strCode
            TestHelpers.Ctl(Of TextBox)(frm, "txtName").Focus()
            ' DoEvents lets the queued focus messages run the leave handling before the name is
            ' typed, so that handling cannot overwrite the name afterwards.
            Application.DoEvents()
            TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text = strName
            TestHelpers.Ctl(Of TextBox)(frm, "txtPrice").Text = "150"
            TestHelpers.Ctl(Of TextBox)(frm, "txtAvgCost").Text = "100"
            ' Every row of both choice grids is ticked, so the product is saved with all the sizes
            ' and colours its line item offers.
            For Each strGrid As String In New String() {"grdSizes", "grdCombinations"}
                Dim dtChoice As DataTable = TryCast(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, strGrid).DataSource, DataTable)
                ' TryCast yields Nothing when a grid has no DataTable behind it, and that grid is
                ' then skipped rather than failing.
                If dtChoice IsNot Nothing Then
                    For Each drChoice As DataRow In dtChoice.Rows
                        drChoice("Selector") = True
                    Next
                End If
            Next
            ' Save is called directly with an empty argument instead of clicking a button; the
            ' confirmation it raises is what the callers find in Messages.
            frm.Save("")
        End Using
        ' The unique name makes this query match exactly one row, which the next assertion
        ' requires.
        Dim dtSaved As DataTable = New DALReports().GetDataTable("SELECT product_code FROM tblDefProducts WHERE line_item_id = " & objLineItem.LineItemID & " AND item_name = '" & strName & "'")
        Assert.Equal(1, dtSaved.Rows.Count)
        ' The code comes back as stored, so callers can compare it with what was typed and see any
        ' padding.
        Return CStr(dtSaved.Rows(0)(0))
    End Function

    <Fact>
    Public Sub PriceIsSavedOnThePriceTabForTheTickedSize()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' A digit code is needed, because the code box's numeric mask would cut letters and the
        ' opened product would be cleared.
        Dim objProduct As Product = NewProductWithDigitCode(objLineItem, 100)
        ' The sign-in comes after the data is made, so the lists it loads already hold the new
        ' line item and product.
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmDefProduct
            ProductForms.OpenLineItem(frm, objLineItem)
            ' Index 1 is the price tab, where New and Save act on prices rather than on the
            ' product.
            TestHelpers.Ctl(Of TabControl)(frm, "TabProduct").SelectedIndex = 1
            ' The price tab's New: the price entry is cleared for a new price.
            TestHelpers.Ctl(Of Button)(frm, "btnNew").PerformClick()
            ' The first row of each grid is ticked, the one size and one combination the product
            ' was made with, so the price goes to that item.
            For Each strGrid As String In New String() {"grdProductSizes", "grdProductCombinations"}
                TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, strGrid).GetRow(0).IsChecked = True
            Next
            TestHelpers.Ctl(Of TextBox)(frm, "txtProductPrice").Text = "1500"
            ' A start date of tomorrow makes this a new price rather than a change to one already
            ' starting today.
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtPriceStartDate").Value = Date.Today.AddDays(1)
            TestHelpers.Ctl(Of Button)(frm, "btnSave").PerformClick()
        End Using
        ' Messages collects what the screens report; exactly one message, the save confirmation,
        ' shows that no validation message came first.
        Assert.Equal(New String() {"Record saved successfully"}, ProductForms.Messages.ToArray())
        ' Row 0 is the product's only item, and its price is now the one typed.
        Assert.Equal(1500.0, CDbl(New ProductDAL().GetProductPrices(objProduct.ProductID, False).Rows(0)("Product Price")))
    End Sub

    ''' <summary>The price chosen on the price tab is changed and updated (the Update button).</summary>
    <Fact>
    Public Sub PriceChosenOnThePriceTabIsUpdated()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = NewProductWithDigitCode(objLineItem, 100)
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmDefProduct
            ProductForms.OpenLineItem(frm, objLineItem)
            TestHelpers.Ctl(Of TabControl)(frm, "TabProduct").SelectedIndex = 1
            ' No New is pressed, so the price typed replaces the row the tab already has chosen,
            ' and Update changes that row instead of adding one.
            TestHelpers.Ctl(Of TextBox)(frm, "txtProductPrice").Text = "120"
            TestHelpers.Ctl(Of Button)(frm, "btnUpdate").PerformClick()
        End Using
        Assert.Equal(120.0, CDbl(New ProductDAL().GetProductPrices(objProduct.ProductID, False).Rows(0)("Product Price")))
    End Sub

    ''' <summary>
    ''' A product of the line item with a code the screen's code box holds: digits, as long as the
    ''' configured code. Its numeric mask cuts letters out, and leaving the box then looks the cut
    ''' code up, finds no product and clears the one opened.
    ''' </summary>
    Private Shared Function NewProductWithDigitCode(ByVal objLineItem As LineItem, ByVal dblPrice As Double) As Product
        ' The configured length is what the code box's mask accepts, so the code must have exactly
        ' that many digits.
        Dim intLength As Integer = CInt(Utility.Utility.GetSystemConfigurationValue("product_code_length"))
        ' Example: line item 42 with a length of 6 gives "000042", so each line item's product
        ' gets its own code.
        Return ProductData.NewProduct(objLineItem, dblPrice, objLineItem.LineItemID.ToString.PadLeft(intLength, "0"c))
    End Function

    Private Shared Function RandomCode(ByVal intDigits As Integer) As String
        ' Random.Next excludes its upper bound, so 6 digits yields 1 to 999998 with no leading
        ' zeros; the code can be shorter than the count asked for, and is never zero.
        Return (CLng(New Random().Next(1, CInt(10 ^ intDigits - 1)))).ToString
    End Function

    <Fact>
    Public Sub ProductTypedInTheDefinitionScreenIsSavedWithItsCode()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ProductForms.SignInWithLists()
        ' The code may have fewer than 6 digits; for a line item without sizes and colours it is
        ' expected back exactly as typed.
        Dim strCode As String = RandomCode(6)
        Assert.Equal(strCode, SaveTypedProduct(objLineItem, strCode))
        Assert.Equal(New String() {"Record saved successfully"}, ProductForms.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub SizeAndColourProductCodeIsPaddedToTheFixedLength()
        ProductData.LoadConfiguration()
        Dim objLineItem As New LineItem
        With objLineItem
            .LineItemName = TestHelpers.Unique("Sized ")
            .LineItemCode = TestHelpers.Unique("S")
            .ProductCode = ""
            .Comments = ""
            .SortOrder = 1
            ' WithSizeAndColor is the setting that makes the screen pad the typed code to the
            ' fixed length.
            .WithSizeAndColor = True
        End With
        Assert.True(New LineItemDAL().Add(ProductData.Logged(objLineItem, objLineItem.ActivityLog)))
        ProductForms.SignInWithLists()
        Dim intLength As Integer = CInt(Utility.Utility.GetSystemConfigurationValue("product_code_length"))
        ' One digit short of the fixed length means padding always adds at least one zero; with a
        ' length of 6, "4071" is expected back as "004071".
        Dim strCode As String = RandomCode(intLength - 1)
        Assert.Equal(strCode.PadLeft(intLength, "0"c), SaveTypedProduct(objLineItem, strCode))
        Assert.Equal(New String() {"Record saved successfully"}, ProductForms.Messages.ToArray())
    End Sub

    ''' <summary>
    ''' A product opened from its line item's list in the definition screen is edited: Update takes
    ''' the new name.
    ''' </summary>
    <Fact>
    Public Sub ProductOpenedFromTheListIsUpdated()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' Update acts on the product the screen opened for this line item, the one made here.
        Dim objProduct As Product = NewProductWithDigitCode(objLineItem, 150)
        ProductForms.SignInWithLists()
        Dim strName As String = TestHelpers.Unique("Edited ")
        Using frm As New Zenbevel.frmDefProduct
            ProductForms.OpenLineItem(frm, objLineItem)
            TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text = strName
            TestHelpers.Ctl(Of Button)(frm, "btnUpdate").PerformClick()
        End Using
        ' The name is read back by product ID, so the row that was updated is the one the screen
        ' opened, not a new one.
        Assert.Equal(strName, CStr(New DALReports().GetDataTable("SELECT item_name FROM tblDefProducts WHERE product_id = " & objProduct.ProductID).Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' On the All Product List tab Next moves to the line item's second product, which the Product
    ''' tab then shows.
    ''' </summary>
    <Fact>
    Public Sub ProductsAreSteppedThroughOnTheListTab()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        NewProductWithDigitCode(objLineItem, 100)
        ' The second code is 900000 plus the line item ID mod 100000: for line item 42 it is
        ' "900042". That is always six digits and, with a length of 6, differs from the first
        ' product's "000042".
        ProductData.NewProduct(objLineItem, 120, CStr(900000 + objLineItem.LineItemID Mod 100000))
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmDefProduct
            ProductForms.OpenLineItem(frm, objLineItem)
            Dim tabProduct As TabControl = TestHelpers.Ctl(Of TabControl)(frm, "TabProduct")
            ' Index 5 is the All Product List tab, where Next moves through the line item's
            ' products.
            tabProduct.SelectedIndex = 5
            TestHelpers.Ctl(Of Button)(frm, "btnNext").PerformClick()
            ' Going back to the Product tab shows the product that Next reached.
            tabProduct.SelectedIndex = 0
            Dim grdProducts As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "GrdAllRecords")
            ' Row 1 of the list grid is the second product, and its fourth cell is expected to
            ' match the name now shown.
            Assert.Equal(grdProducts.GetRow(1).Cells(3).Text, TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text)
        End Using
    End Sub

    ''' <summary>
    ''' A product saved before the sign-in loaded its lists, typed by its code while the screen shows
    ''' another line item, opens with its own line item and category selected.
    ''' </summary>
    <Fact>
    Public Sub ProductTypedByItsCodeOpensWithItsLists()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objOther As LineItem = ProductData.NewLineItem()
        ' The category belongs to the product's own line item, not to the one the screen will
        ' show.
        Dim objCategory As New Category With {.LineItemID = objLineItem.LineItemID, .CategoryName = TestHelpers.Unique("Cat "), .CategoryCode = TestHelpers.Unique("C"), .Comments = ""}
        Assert.True(New CategoryDAL().Add(ProductData.Logged(objCategory, objCategory.ActivityLog)))
        Dim objProduct As Product = NewProductWithDigitCode(objLineItem, 100)
        ' The category is set directly in the table before the sign-in, so the screen has to find
        ' it from the product and not from anything it saved itself.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblDefProducts SET category_id = " & objCategory.CategoryID & " WHERE product_id = " & objProduct.ProductID, Nothing)
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmDefProduct
            ' Opening on the other line item makes the screen switch its line item and category
            ' lists when the code is typed.
            ProductForms.OpenLineItem(frm, objOther)
            Dim ucCode As Zenbevel.uiCtrlProductCode = TestHelpers.Ctl(Of Zenbevel.uiCtrlProductCode)(frm, "UiCtrlProductCode1")
            Dim txtCode As MaskedTextBox = CType(ucCode.GetType().GetProperty("txtProductCode", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(ucCode, Nothing), MaskedTextBox)
            txtCode.Focus()
            ' Typing the code and then leaving the box, as in SaveTypedProduct, is what triggers
            ' the lookup of the product.
            txtCode.Text = objProduct.ProductNumber
            TestHelpers.Ctl(Of TextBox)(frm, "txtName").Focus()
            Application.DoEvents()
            Assert.Equal(objLineItem.LineItemID, CInt(TestHelpers.Ctl(Of ComboBox)(frm, "ddlLineItem").SelectedValue))
            Assert.Equal(objCategory.CategoryID, CInt(TestHelpers.Ctl(Of ComboBox)(frm, "ddlCategory").SelectedValue))
            Assert.Equal(objProduct.ItemName, TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text)
        End Using
        ' An empty message list shows that the lookup found the product and raised nothing.
        Assert.Empty(ProductForms.Messages)
    End Sub

    <Fact>
    Public Sub ItemIsBlockedFromTheBlockScreen()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Dim objProduct As Product = ProductData.NewProduct(objLineItem, 40)
        ' Blocks are stored by product item, so the item ID is taken from the product's price row.
        Dim intItemID As Integer = CInt(New ProductDAL().GetProductPrices(objProduct.ProductID, False).Rows(0)("Product_Item_ID"))
        ProductForms.SignInWithLists()
        ' The shop is the signed-in user's shop, which is known only after SignInWithLists.
        Dim intShopID As Integer = gObjUserShopID()
        Using frm As New Zenbevel.frmBlockProducts
            frm.Show()
            ' Opening the screen must raise no message before any choice is made.
            Assert.Empty(ProductForms.Messages)
            TestHelpers.Ctl(Of ListBox)(frm, "lstLineItems").SelectedValue = objLineItem.LineItemID
            ' Product IDs are passed as a string to SelectItemsByIDs.
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstCodes").SelectItemsByIDs(CStr(objProduct.ProductID))
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstSizes").SelectAll()
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstCombinitions").SelectAll()
            TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShops").SelectItemsByIDs(CStr(intShopID))
            TestHelpers.Ctl(Of CheckBox)(frm, "chkBlock").Checked = True
            ' Save with an empty argument runs the screen's save without its button.
            frm.Save("")
        End Using
        Assert.Empty(ProductForms.Messages)
        ' Exactly one blocked row is expected for the item in the chosen shop.
        Assert.Equal(1, New DALReports().GetDataTable("SELECT * FROM tblProductsBlocked WHERE Product_Item_ID = " & intItemID & " AND Shop_ID = " & intShopID).Rows.Count)
    End Sub

    Private Shared Function gObjUserShopID() As Integer
        ' This reads the user that SignInWithLists set, so it is only meaningful after that call.
        Return Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.ShopInfo.ShopID
    End Function

    <Fact>
    Public Sub AssemblyIsMadeFromItsPartsAndTakenApart()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' Assemblies and parts are linked by product item IDs, not by product IDs.
        Dim intAssembly As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 100))
        Dim intPart As Integer = PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, 20))
        ' One assembly takes 2 of the part; RowState "Add" makes SaveAssembly insert the link.
        Dim objPart As New ProductAssembly With {.RowState = "Add", .ProductIDAssembly = intAssembly, .Product = New Product With {.ProductID = intPart}, .Quantity = 2}
        Assert.True(New ProductDAL().SaveAssembly(New List(Of ProductAssembly) From {ProductData.Logged(objPart, objPart.ActivityLog)}))
        ' The assembly's stock comes in as a GRN of the configured assembly supplier.
        Dim intSupplier As Integer = CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblDefSuppliers (field_name, field_code) VALUES ('" & TestHelpers.Unique("Assembler ") & "', '" & TestHelpers.Unique("A") & "') SELECT IDENT_CURRENT('tblDefSuppliers')", Nothing))
        ' The supplier is stored under the key that names which supplier assembly stock comes in
        ' from.
        Assert.True(New SystemConfigurationDAL().UpdateRCMSKey("AssemblySupplierID", CStr(intSupplier)))
        ProductForms.SignInWithLists()
        ' The assembly screen is shown through the MDI parent's ShowForm, as the menu does, so it
        ' runs inside the main window.
        Using mdi As New Zenbevel.MDIParent1
            mdi.Show()
            ' Create runs first and Dismantle second, each on a fresh form, so the second works on
            ' the stock the first made.
            For Each strAction As String In New String() {"btnCreate", "btnDismantle"}
                Dim frm As New Zenbevel.frmProductAssemblyCreationDismantling
                mdi.ShowForm(frm)
                Application.DoEvents()
                ' DoEvents after choosing the assembly lets the combo's change handling load it
                ' before the quantity is typed.
                TestHelpers.Ctl(Of ComboBox)(frm, "cmbCode").SelectedValue = intAssembly
                Application.DoEvents()
                TestHelpers.Ctl(Of TextBox)(frm, "txtQty").Text = "1"
                TestHelpers.Ctl(Of Button)(frm, strAction).PerformClick()
                frm.Close()
            Next
        End Using
        ' Ordering by the inventory ID lists the moves in the order they were written.
        Dim strMoves As String = "SELECT batch_type, transfer_quantity FROM tblProductionInventory WHERE product_item_id = {0} ORDER BY production_inventory_id"
        Dim dtAssembly As DataTable = New DALReports().GetDataTable(String.Format(strMoves, intAssembly))
        Dim dtPart As DataTable = New DALReports().GetDataTable(String.Format(strMoves, intPart))
        ' Create brings 1 assembly in as a GRN, and dismantling 1 takes it out again, giving 1
        ' then -1.
        Assert.Equal(New String() {"GoodsReceiveNote 1", "AssemblyTransaction -1"}, dtAssembly.Rows.Cast(Of DataRow).Select(Function(dr) dr(0).ToString & " " & CDbl(dr(1)).ToString).ToArray())
        ' Create uses 2 parts (1 assembly × 2), and dismantling returns those 2 by a GRN, giving
        ' -2 then 2.
        Assert.Equal(New String() {"AssemblyTransaction -2", "GoodsReceiveNote 2"}, dtPart.Rows.Cast(Of DataRow).Select(Function(dr) dr(0).ToString & " " & CDbl(dr(1)).ToString).ToArray())
    End Sub

    <Fact>
    Public Sub PriceActionsStandAtTheScreensActionPositions()
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmDefShopPrices
            frm.Show()
            Dim cboActions As ComboBox = TestHelpers.Ctl(Of ComboBox)(frm, "cboActions")
            Dim lstNames As New List(Of String)
            ' The combo's items are DataRowViews, so each name is read from the row's column.
            For Each drvAction As DataRowView In cboActions.Items
                lstNames.Add(CStr(drvAction("Action Name")))
            Next
            ' frmDefShopPrices.EnumCboActions: select, % of retail price, flat increase, flat decrease.
            Assert.Equal(New String() {Utility.ModUtlVariables.gstrComboZeroIndexString, "% of Retail Price", "Flat Increment", "Flat Decrement"}, lstNames.ToArray())
        End Using
        Using frm As New Zenbevel.frmChangeProductCostPrice11
            frm.Show()
            ' The combo must hold one item for each position up to Flate_Decreament, so its count
            ' is that member's value plus one.
            Assert.Equal(CInt(Zenbevel.frmChangeProductCostPrice11.EnumCboActions.Flate_Decreament) + 1, TestHelpers.Ctl(Of ComboBox)(frm, "cboActions").Items.Count)
        End Using
        Assert.Empty(ProductForms.Messages)
    End Sub

    <Fact>
    Public Sub DiscountScreenOpensOnTheWholeDay()
        ProductForms.SignInWithLists()
        Using frm As New Zenbevel.frmDiscounts
            frm.Show()
            ' "All times" is ticked on opening: the day from 12:00 AM to 11:59 PM.
            Assert.True(TestHelpers.Ctl(Of CheckBox)(frm, "chkAllTimes").Checked)
            ' Midnight, 12:00 AM, is the start of the day.
            Assert.Equal(TimeSpan.Zero, TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpStartTime").Value.TimeOfDay)
            ' 23:59 is the end time, so the window ends one minute before midnight.
            Assert.Equal(New TimeSpan(23, 59, 0), TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpEndTime").Value.TimeOfDay)
        End Using
        ' Opening the screen must raise no message.
        Assert.Empty(ProductForms.Messages)
    End Sub

End Class
