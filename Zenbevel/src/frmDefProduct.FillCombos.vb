' Fills the product definition form's lookup combos and its size and combination grids from tables
' cached in gObjMyAppHashTable, and reads the opening-shop list from the database. FillCombos
' chooses what to load from its Condition argument. With no condition it binds the combos that do
' not depend on another choice. "Line Item" rebinds everything that hangs off ddlLineItem's
' selected value, so ddlLineItem must already be filled and selected. Other conditions refresh one
' dependent control or reset related selections. Cached lookup tables are expected to hold a
' placeholder row with ID 0, which the lists keep but the autocomplete suggestions leave out.
Imports DAL
Imports Model
Imports Utility

Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form

    Implements IGeneral

    ''' <summary>
    ''' Condition selects a single branch, and each branch ends with Exit Sub, so one call refreshes
    ''' only one group of controls. A non-empty Condition that matches no branch does nothing. Any
    ''' exception from any branch is caught at the end and shown as a message instead of reaching
    ''' the caller.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dv As DataView
            ' An empty or all-space Condition falls to the Else branch, which does the initial
            ' fill. Trim applies only to this test, so the comparisons below need the exact text.
            If Condition.Trim.Length > 0 Then
                If Condition = "Line Item" Then

                    Dim dr As DataRow = Nothing
                    Dim dtLocal As DataTable

                    'Category Combo

                    dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Category.ToString), System.Data.DataTable).Copy
                    ' Works on a copy of the cached table, so filtering and binding leave the
                    ' shared cache unchanged. The filter keeps the ID 0 placeholder plus the
                    ' chosen line item's rows. With SelectedValue 5 the expression is "[Category
                    ' ID] = 0 OR [Line Item ID] = 5".
                    dv = Utility.GetFilterDataFromDataTable(dtLocal, "[Category ID] = 0 OR [Line Item ID] = " & ddlLineItem.SelectedValue, "")
                    ddlCategory.DisplayMember = "Category Name"
                    ddlCategory.ValueMember = "Category ID"
                    ' DisplayMember and ValueMember are set before DataSource, so the combo binds
                    ' with the right columns from the start.
                    ddlCategory.DataSource = dv
                    dtLocal = Nothing

                    Dim objACSCat As New AutoCompleteStringCollection()
                    ddlCategory.AutoCompleteCustomSource = Nothing
                    ' Suggestions come from the same filtered view and skip the placeholder, so
                    ' typing offers only real category names for this line item.
                    For Each drvCat As DataRowView In dv

                        If drvCat.Item("Category ID") <> 0 Then
                            objACSCat.Add(drvCat.Item("Category Name"))
                        End If

                    Next

                    ddlCategory.AutoCompleteCustomSource = objACSCat

                    dv = Nothing

                    'Product Group Combo
                    dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductGroup.ToString), System.Data.DataTable).Copy
                    ' Product groups follow the same pattern: the placeholder row with ID 0 plus
                    ' the groups of the selected line item.
                    dv = Utility.GetFilterDataFromDataTable(dtLocal, "[Product Group ID] = 0 OR [Line Item ID] = " & ddlLineItem.SelectedValue, "")
                    ddlProductGroup.DisplayMember = "Product Group Name"
                    ddlProductGroup.ValueMember = "Product Group ID"
                    ddlProductGroup.DataSource = dv
                    dtLocal = Nothing

                    Dim objACSGroup As New AutoCompleteStringCollection()
                    For Each drvGroup As DataRowView In dv

                        If drvGroup.Item("Product Group ID") <> 0 Then
                            objACSGroup.Add(drvGroup.Item("Product Group Name"))
                        End If

                    Next

                    ddlProductGroup.AutoCompleteCustomSource = objACSGroup

                    dv = Nothing

                    'Packaging Type Combo
                    dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.PackagingType.ToString), System.Data.DataTable).Copy
                    ' The display column name is a configured label followed by " Name". The
                    ' cached packaging table must therefore have a column with exactly that name,
                    ' and the same lookup is repeated for the autocomplete text.
                    dv = Utility.GetFilterDataFromDataTable(dtLocal, "[ProductVariable2 ID] = 0 OR [Line Item ID] = " & ddlLineItem.SelectedValue, "")
                    ddlProductVariable2.DisplayMember = Utility.GetSystemConfigurationValue("Packaging Type") & " Name"
                    ddlProductVariable2.ValueMember = "ProductVariable2 ID"
                    ddlProductVariable2.DataSource = dv
                    dtLocal = Nothing

                    Dim objACSPackType As New AutoCompleteStringCollection()
                    ddlProductVariable2.AutoCompleteCustomSource = Nothing
                    For Each drvPackType As DataRowView In dv

                        If drvPackType.Item("ProductVariable2 ID") <> 0 Then
                            objACSPackType.Add(drvPackType.Item(Utility.GetSystemConfigurationValue("Packaging Type") & " Name"))
                        End If

                    Next

                    ddlProductVariable2.AutoCompleteCustomSource = objACSPackType

                    dv = Nothing

                    'Product Variable 1 Combo
                    dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.AgeGroup.ToString), System.Data.DataTable).Copy
                    ' ProductVariable1 uses the same configured-label rule, with the label taken
                    ' from the "Age Group" setting.
                    dv = Utility.GetFilterDataFromDataTable(dtLocal, "[ProductVariable1 ID] = 0 OR [Line Item ID] = " & ddlLineItem.SelectedValue, "")
                    ddlProductVariable1.DisplayMember = Utility.GetSystemConfigurationValue("Age Group") & " Name"
                    ddlProductVariable1.ValueMember = "ProductVariable1 ID"
                    ddlProductVariable1.DataSource = dv
                    dtLocal = Nothing

                    Dim objACSAgeGroup As New AutoCompleteStringCollection()
                    ddlProductVariable1.AutoCompleteCustomSource = Nothing
                    For Each drvAgeGroup As DataRowView In dv

                        If drvAgeGroup.Item("ProductVariable1 ID") <> 0 Then
                            objACSAgeGroup.Add(drvAgeGroup.Item(Utility.GetSystemConfigurationValue("Age Group") & " Name"))
                        End If

                    Next

                    ddlProductVariable1.AutoCompleteCustomSource = objACSAgeGroup

                    dv = Nothing

                    'Size Grid
                    dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Sizes.ToString), System.Data.DataTable).Copy
                    ' No placeholder is kept for sizes, only rows of the chosen line item. Sorting
                    ' by Sort Order before ToTable means the copied rows come out in that order.
                    dv = Utility.GetFilterDataFromDataTable(dtLocal, "[Line Item ID] = " & ddlLineItem.SelectedValue, "")
                    dv.Sort = "[Sort Order]"

                    ' The grid gets its own three-column table: a tick box (Selector), the numeric
                    ' size ID, and a label built from the code and the name.
                    Dim dtSize As New DataTable("dtSizes")

                    dtSize.Columns.Add("Selector", System.Type.GetType("System.Boolean"))
                    dtSize.Columns.Add("Size ID", System.Type.GetType("System.Int32"))
                    dtSize.Columns.Add("Size Name", System.Type.GetType("System.String"))

                    dtLocal.Rows.RemoveAt(0)

                    For Each drSize As DataRow In dv.ToTable.Rows

                        Dim drNew As DataRow = dtSize.NewRow
                        drNew(0) = False
                        ' Val converts the ID text to a number, and text that is not numeric gives
                        ' 0.
                        drNew(1) = Val(drSize.Item("Size ID").ToString)
                        ' With Size Code "S" and Size Name "Small" the label is "[S] Small".
                        drNew(2) = "[" & drSize.Item("Size Code").ToString + "] " + drSize.Item("Size Name").ToString

                        dtSize.Rows.Add(drNew)

                    Next

                    ' ClearStructure before binding and RetrieveStructure after it make the grid
                    ' rebuild its columns from dtSize. ApplyGridSettings runs last so it works on
                    ' those rebuilt columns.
                    grdSizes.ClearStructure()
                    grdSizes.DataSource = dtSize
                    grdSizes.RetrieveStructure()
                    ApplyGridSettings("Sizes")

                    dtSize = Nothing
                    dv = Nothing
                    dtLocal = Nothing

                    'Combination Grid
                    dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Combinations.ToString), System.Data.DataTable).Copy
                    ' Combinations repeat the size steps: they are filtered to the line item,
                    ' ordered by Sort Order and copied into a three-column table with a tick box.
                    dv = Utility.GetFilterDataFromDataTable(dtLocal, "[Line Item ID] = " & ddlLineItem.SelectedValue, "")
                    dv.Sort = "[Sort Order]"

                    Dim dtComb As New DataTable("dtComb")

                    dtComb.Columns.Add("Selector", System.Type.GetType("System.Boolean"))
                    dtComb.Columns.Add("Combinition ID", System.Type.GetType("System.Int32"))
                    dtComb.Columns.Add("Combinition Name", System.Type.GetType("System.String"))

                    dtLocal.Rows.RemoveAt(0)

                    For Each drComb As DataRow In dv.ToTable.Rows

                        Dim drNew As DataRow = dtComb.NewRow
                        drNew(0) = False
                        drNew(1) = Val(drComb.Item("Combinition ID").ToString)
                        ' Same label format as sizes: code "C1" with name "Blue" gives "[C1]
                        ' Blue".
                        drNew(2) = "[" & drComb.Item("Combinition Code").ToString + "] " + drComb.Item("Combinition Name").ToString

                        dtComb.Rows.Add(drNew)

                    Next

                    grdCombinations.ClearStructure()
                    grdCombinations.DataSource = dtComb
                    grdCombinations.RetrieveStructure()
                    ApplyGridSettings("Combination")

                    dtComb = Nothing
                    dv = Nothing
                    dtLocal = Nothing

                    ' In this branch the grids are rebuilt with every tick cleared; only the
                    ' "Size" and "Combination" branches re-tick the saved selections of the
                    ' product being edited.
                    Exit Sub

                End If

                ' This branch reads the shop list straight from the database rather than the
                ' cache, and a decrypted configuration value decides which of two queries runs.
                If Condition = Me.cmbOpeningShop.Name Then
                    Dim strSql As String = ""
                    cmbOpeningShop.DisplayMember = "Shop"
                    cmbOpeningShop.ValueMember = "Shop ID"
                    ''M-1585
                    If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") = "1" Then

                        ''M-1585
                        strSql = "SELECT  '['+ shop_code +']   '+ shop_name  as Shop , shop_id as [Shop ID] FROM tblDefShops order by  sort_order, shop_Name"


                        ' Both queries return Shop first and Shop ID second, which is what lets
                        ' the placeholder row below be filled by position.
                        Dim dtSource As DataTable = (New DAL.DALReports).GetDataTable(strSql, Nothing, CommandType.Text)
                        Dim drSource As DataRow = dtSource.NewRow

                        ' The placeholder gets the shared zero-index text with ID 0 and is
                        ' inserted at index 0, so it heads the list like the cached tables'
                        ' placeholders.
                        drSource.Item(0) = gstrComboZeroIndexString
                        drSource.Item(1) = 0

                        dtSource.Rows.InsertAt(drSource, 0)

                        cmbOpeningShop.DataSource = dtSource
                        ' Here the first real shop is preselected and the panel is hidden, so the
                        ' user never picks a shop. If the query returns no shops, index 1 does not
                        ' exist and the resulting exception goes to the Catch.
                        cmbOpeningShop.SelectedIndex = 1
                        pnlOpeningShop.Visible = False
                    Else
                        ''M-1585
                        strSql = "SELECT  '['+ shop_code +']   '+ shop_name  as Shop , shop_id as [Shop ID]  FROM tblDefShops  where isreplecatedshop = 0  order by  sort_order, shop_Name  "

                        ' This query leaves out shops whose isreplecatedshop flag is set. No index
                        ' is forced and pnlOpeningShop's visibility is left unchanged.
                        Dim dtSource As DataTable = (New DAL.DALReports).GetDataTable(strSql, Nothing, CommandType.Text)
                        Dim drSource As DataRow = dtSource.NewRow

                        drSource.Item(0) = gstrComboZeroIndexString
                        drSource.Item(1) = 0

                        dtSource.Rows.InsertAt(drSource, 0)
                        cmbOpeningShop.DataSource = dtSource
                    End If
                    Exit Sub
                End If

                If Condition = "Category" Then

                    ' Keeps the subcategories of the selected category plus the placeholder.
                    ' Category 3 gives "[Category ID] = 3 Or [SubCategory ID] =  0".
                    dv = Utility.GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.SubCategory.ToString), System.Data.DataTable), "[Category ID] = " & ddlCategory.SelectedValue & " Or [SubCategory ID] =  0", "")
                    ddlSubCategory.DisplayMember = "SubCategory Name"
                    ddlSubCategory.ValueMember = "SubCategory ID"

                    ddlSubCategory.DataSource = dv

                    Dim objACS As New AutoCompleteStringCollection()

                    For Each drvSubCat As DataRowView In dv

                        If drvSubCat.Item("SubCategory ID") <> 0 Then
                            objACS.Add(drvSubCat.Item("SubCategory Name"))
                        End If

                    Next

                    ddlSubCategory.AutoCompleteCustomSource = objACS

                    dv = Nothing
                    Exit Sub

                End If

                If Condition = "Acquire Type" Then
                    ' Index 0 is the placeholder row, so a value above 0 means a real acquire type
                    ' is chosen.
                    If Me.ddlAcquireType.SelectedIndex > 0 Then
                        ' A "Manufactured" choice (matched on the displayed text) resets purchase
                        ' type and supplier to the placeholder. Any other type resets the
                        ' manufacturer instead, so only the fields that fit the choice keep a
                        ' value.
                        If (Me.ddlAcquireType.Text = "Manufactured") Then
                            ' The Items.Count checks keep index 0 from being set on an empty
                            ' combo, which would throw.
                            If Me.ddlPurchaseType.Items.Count > 0 Then
                                Me.ddlPurchaseType.SelectedIndex = 0
                            End If
                            If Me.ddlSupplier.Items.Count > 0 Then
                                Me.ddlSupplier.SelectedIndex = 0
                            End If
                        Else
                            If Me.ddlManufacturer.Items.Count > 0 Then
                                Me.ddlManufacturer.SelectedIndex = 0
                            End If
                        End If
                    Else
                        ' With no acquire type chosen, all three dependent combos go back to the
                        ' placeholder.
                        If Me.ddlPurchaseType.Items.Count > 0 Then
                            Me.ddlPurchaseType.SelectedIndex = 0
                        End If
                        If Me.ddlSupplier.Items.Count > 0 Then
                            Me.ddlSupplier.SelectedIndex = 0
                        End If
                        If Me.ddlManufacturer.Items.Count > 0 Then
                            Me.ddlManufacturer.SelectedIndex = 0
                        End If

                    End If
                    Exit Sub
                End If

                ' Rebuilds the size grid for the current line item as the "Line Item" branch does,
                ' then re-ticks the saved sizes of the product being edited.
                If Condition = "Size" Then

                    Dim dtSizes As New DataTable

                    dtSizes = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Sizes.ToString), System.Data.DataTable).Copy
                    dv = Utility.GetFilterDataFromDataTable(dtSizes, "[Line Item ID] = " & ddlLineItem.SelectedValue, "")
                    dv.Sort = "[Sort Order]"

                    Dim dtSize As New DataTable("dtSizes")

                    dtSize.Columns.Add("Selector", System.Type.GetType("System.Boolean"))
                    dtSize.Columns.Add("Size ID", System.Type.GetType("System.Int32"))
                    dtSize.Columns.Add("Size Name", System.Type.GetType("System.String"))

                    dtSizes.Rows.RemoveAt(0)

                    For Each dr As DataRow In dv.ToTable.Rows

                        Dim drNew As DataRow = dtSize.NewRow

                        drNew(0) = False
                        drNew(1) = Val(dr.Item("Size ID").ToString)
                        drNew(2) = "[" & dr.Item("Size Code").ToString + "] " + dr.Item("Size Name").ToString

                        dtSize.Rows.Add(drNew)

                    Next

                    grdSizes.ClearStructure()
                    grdSizes.DataSource = dtSize
                    grdSizes.RetrieveStructure()
                    ApplyGridSettings("Sizes")

                    dtSize = Nothing
                    dv = Nothing
                    dtSizes = Nothing

                    ' An enabled btnUpdate is treated as meaning an existing product is loaded.
                    ' The product is taken from the first cell of GrdAllRecords' current row, and
                    ' its saved sizes come from ProductDAL.
                    If btnUpdate.Enabled = True Then

                        Dim dt As DataTable
                        Dim dtNew As DataTable

                        dt = CType(grdSizes.DataSource, DataTable)
                        dtNew = (New DAL.ProductDAL).GetProductSizes(GrdAllRecords.GetRow.Cells(0).Value)

                        ' Clears every tick first, so only sizes saved for this product end up
                        ' ticked.
                        For Each dr As DataRow In dt.Rows
                            dr("Selector") = False
                        Next

                        ' Each saved size is compared with every grid row by the ID in column 1,
                        ' and a match ticks that row. Saved IDs that are not in the grid are
                        ' ignored, and the work grows with saved sizes times grid rows.
                        For Each dr As DataRow In dtNew.Rows

                            For Each dr1 As DataRow In dt.Rows

                                If (dr1(1) = dr("Size ID")) Then
                                    dr1("Selector") = True
                                End If

                            Next

                        Next

                        ' Sorting the default view by Selector descending lists ticked rows first.
                        ' AcceptChanges then commits the ticks, so they do not appear as pending
                        ' edits on the table.
                        dt.DefaultView.Sort = "Selector desc"
                        dt.AcceptChanges()
                        ' Totals are recalculated for this grid only after all ticks are in place,
                        ' so they reflect the saved selection.
                        UpdateTotals(grdSizes.Name)
                    End If

                    Exit Sub
                End If

                ' Mirrors the "Size" branch for combinations: the grid is rebuilt for the line
                ' item, then the saved combinations are re-ticked when editing.
                If Condition = "Combination" Then

                    Dim dtCombinations As New DataTable

                    dtCombinations = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Combinations.ToString), System.Data.DataTable).Copy
                    dv = Utility.GetFilterDataFromDataTable(dtCombinations, "[Line Item ID] = " & ddlLineItem.SelectedValue, "")
                    dv.Sort = "[Sort Order]"

                    Dim dtComb As New DataTable("dtComb")

                    dtComb.Columns.Add("Selector", System.Type.GetType("System.Boolean"))
                    dtComb.Columns.Add("Combinition ID", System.Type.GetType("System.Int32"))
                    dtComb.Columns.Add("Combinition Name", System.Type.GetType("System.String"))

                    dtCombinations.Rows.RemoveAt(0)

                    For Each dr As DataRow In dv.ToTable.Rows

                        Dim drNew As DataRow = dtComb.NewRow

                        drNew(0) = False
                        drNew(1) = Val(dr.Item("Combinition ID").ToString)
                        drNew(2) = "[" & dr.Item("Combinition Code").ToString + "] " + dr.Item("Combinition Name").ToString

                        dtComb.Rows.Add(drNew)

                    Next

                    grdCombinations.ClearStructure()
                    grdCombinations.DataSource = dtComb
                    grdCombinations.RetrieveStructure()
                    ApplyGridSettings("Combination")

                    dtComb = Nothing
                    dv = Nothing
                    dtCombinations = Nothing

                    If btnUpdate.Enabled = True Then

                        Dim dt As DataTable
                        Dim dtNew As DataTable

                        dt = CType(grdCombinations.DataSource, DataTable)
                        ' The saved combinations for the product in GrdAllRecords' current row are
                        ' fetched only while btnUpdate is enabled.
                        dtNew = (New DAL.ProductDAL).GetProductCombinations(GrdAllRecords.GetRow.Cells(0).Value)

                        For Each dr As DataRow In dt.Rows
                            dr("Selector") = False
                        Next

                        For Each dr As DataRow In dtNew.Rows

                            For Each dr1 As DataRow In dt.Rows

                                ' The grid row's ID is read by position, while the saved row's ID
                                ' is read from its "Combination ID" column.
                                If (dr1(1) = dr("Combination ID")) Then
                                    dr1("Selector") = True
                                End If

                            Next

                        Next

                        ' Ticked combinations sort to the top, and the ticks are committed before
                        ' the totals are recalculated.
                        dt.DefaultView.Sort = "Selector desc"
                        dt.AcceptChanges()
                        UpdateTotals(grdCombinations.Name)
                    End If

                    Exit Sub
                End If

            Else

                ' Initial fill, which binds every combo that does not depend on another selection.
                ' ddlLineItem comes first because the "Line Item" branch later reads its
                ' SelectedValue.
                Dim dr As DataRow = Nothing
                Dim dtLocal As DataTable = New DataTable

                'Line Item Combo
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.LineItems.ToString), System.Data.DataTable).Copy
                ' The line item list leaves out the placeholder row, so the combo shows only real
                ' line items.
                dv = Utility.GetFilterDataFromDataTable(dtLocal, "[Line Item ID] <> '0'", "")
                ddlLineItem.DisplayMember = "Line Item Name"
                ddlLineItem.ValueMember = "Line Item ID"
                ddlLineItem.DataSource = dv

                Dim objACSLI As New AutoCompleteStringCollection()

                ' Suggestions are taken from every row of the copied table with a non-zero ID, not
                ' from the filtered view.
                For Each drLine As DataRow In dtLocal.Rows

                    If drLine.Item("Line Item ID") <> 0 Then
                        objACSLI.Add(drLine.Item("Line Item Name"))
                    End If
                Next

                ddlLineItem.AutoCompleteCustomSource = objACSLI

                dv = Nothing

                ''CalenderSeasonCombo

                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.CalendarSeason.ToString), System.Data.DataTable).Copy
                ddlCalSeason.DisplayMember = "Calendar Season Name"
                ddlCalSeason.ValueMember = "Calendar Season ID"
                ' Calendar seasons are bound unfiltered, with the placeholder row still in the
                ' list.
                ddlCalSeason.DataSource = dtLocal

                Dim objACSCal As New AutoCompleteStringCollection()

                For Each drCal As DataRow In dtLocal.Rows

                    If drCal.Item("Calendar Season ID") <> 0 Then
                        objACSCal.Add(drCal.Item("Calendar Season Name"))
                    End If

                Next

                ddlCalSeason.AutoCompleteCustomSource = objACSCal

                dv = Nothing

                'Product Gender Combo
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductGender.ToString), System.Data.DataTable).Copy
                ' The gender display column is named by the configured label plus " Name", and the
                ' same column is read again for the suggestions.
                ddlProductVariable4.DisplayMember = Utility.GetSystemConfigurationValue("Product Gender") & " Name"
                ddlProductVariable4.ValueMember = "ProductVariable4 ID"
                ddlProductVariable4.DataSource = dtLocal

                Dim objACSGen As New AutoCompleteStringCollection()
                ddlProductVariable4.AutoCompleteCustomSource = Nothing
                For Each drGen As DataRow In dtLocal.Rows

                    If drGen.Item("ProductVariable4 ID") <> 0 Then
                        objACSGen.Add(drGen.Item(Utility.GetSystemConfigurationValue("Product Gender") & " Name"))
                    End If

                Next

                ddlProductVariable4.AutoCompleteCustomSource = objACSGen

                dv = Nothing

                'Value Addition Combo
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ValueAddition.ToString), System.Data.DataTable).Copy
                ddlProductVariable5.DisplayMember = Utility.GetSystemConfigurationValue("Value Addition") & " Name"
                ddlProductVariable5.ValueMember = "ProductVariable5 ID"
                ' Clearing DataSource first drops any earlier binding before the new copy is
                ' attached.
                ddlProductVariable5.DataSource = Nothing
                ddlProductVariable5.DataSource = dtLocal

                Dim objACSVal As New AutoCompleteStringCollection()

                For Each drVal As DataRow In dtLocal.Rows

                    If drVal.Item("ProductVariable5 ID") <> 0 Then
                        objACSVal.Add(drVal.Item(Utility.GetSystemConfigurationValue("Value Addition") & " Name"))
                    End If

                Next

                ddlProductVariable5.AutoCompleteCustomSource = objACSVal

                dv = Nothing

                'Life Type Combo
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.LifeType.ToString), System.Data.DataTable).Copy
                ' Life type uses the same configured-label rule, here taken from the "Life Type"
                ' setting.
                ddlProductVariable3.DisplayMember = Utility.GetSystemConfigurationValue("Life Type") & " Name"
                ddlProductVariable3.ValueMember = "ProductVariable3 ID"
                ddlProductVariable3.DataSource = dtLocal

                Dim objACSLifeType As New AutoCompleteStringCollection()

                For Each drLifeType As DataRow In dtLocal.Rows

                    If drLifeType.Item("ProductVariable3 ID") <> 0 Then
                        objACSLifeType.Add(drLifeType.Item(Utility.GetSystemConfigurationValue("Life Type") & " Name"))
                    End If

                Next

                ddlProductVariable3.AutoCompleteCustomSource = objACSLifeType

                ''Acquire Type combo
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.AcquireType.ToString), System.Data.DataTable).Copy
                ' The acquire type placeholder stays at index 0, and the "Acquire Type" branch
                ' relies on that when it tests SelectedIndex > 0.
                ddlAcquireType.DisplayMember = "Acquire Type Name"
                ddlAcquireType.ValueMember = "Acquire Type ID"
                ddlAcquireType.DataSource = dtLocal
                Dim objAcquireType As New AutoCompleteStringCollection()
                For Each drAcquireType As DataRow In dtLocal.Rows
                    If drAcquireType.Item("Acquire Type ID") <> 0 Then
                        objAcquireType.Add(drAcquireType.Item("Acquire Type Name"))
                    End If
                Next
                ddlAcquireType.AutoCompleteCustomSource = objAcquireType


                ''Purchase Type combo
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.PurchaseType.ToString), System.Data.DataTable).Copy
                ' Purchase type, supplier and manufacturer are bound with their placeholders at
                ' index 0, which the "Acquire Type" branch selects to reset them.
                ddlPurchaseType.DisplayMember = "Purchase Type Name"
                ddlPurchaseType.ValueMember = "Purchase Type ID"
                ddlPurchaseType.DataSource = dtLocal
                Dim objPurchaseType As New AutoCompleteStringCollection()
                For Each drPurchaseType As DataRow In dtLocal.Rows
                    If drPurchaseType.Item("Purchase Type ID") <> 0 Then
                        objPurchaseType.Add(drPurchaseType.Item("Purchase Type Name"))
                    End If
                Next
                ddlPurchaseType.AutoCompleteCustomSource = objPurchaseType

                ''Supplier combo
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Supplier.ToString), System.Data.DataTable).Copy
                ddlSupplier.DisplayMember = "Supplier Name"
                ddlSupplier.ValueMember = "Supplier ID"
                ddlSupplier.DataSource = dtLocal
                Dim objSupplier As New AutoCompleteStringCollection()
                For Each drSupplier As DataRow In dtLocal.Rows
                    If drSupplier.Item("Supplier ID") <> 0 Then
                        objSupplier.Add(drSupplier.Item("Supplier Name"))
                    End If
                Next
                ddlSupplier.AutoCompleteCustomSource = objSupplier

                ''Manufacturer combo
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Manufacturer.ToString), System.Data.DataTable).Copy
                ddlManufacturer.DisplayMember = "Manufacturer Name"
                ddlManufacturer.ValueMember = "Manufacturer ID"
                ddlManufacturer.DataSource = dtLocal
                Dim objManufacturer As New AutoCompleteStringCollection()
                For Each drManufacturer As DataRow In dtLocal.Rows
                    If drManufacturer.Item("Manufacturer ID") <> 0 Then
                        objManufacturer.Add(drManufacturer.Item("Manufacturer Name"))
                    End If
                Next
                ddlManufacturer.AutoCompleteCustomSource = objManufacturer

                ' The UnitsDozen cached table fills ddlPurConUnit with Unit Name shown and Unit ID
                ' as the value, using the same placeholder-skipping suggestions.
                dtLocal = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.UnitsDozen.ToString), System.Data.DataTable).Copy
                ddlPurConUnit.DisplayMember = "Unit Name"
                ddlPurConUnit.ValueMember = "Unit ID"
                ddlPurConUnit.DataSource = dtLocal
                Dim objUnitsDozen As New AutoCompleteStringCollection()
                For Each drUnitDozen As DataRow In dtLocal.Rows
                    If drUnitDozen.Item("Unit ID") <> 0 Then
                        objUnitsDozen.Add(drUnitDozen.Item("Unit Name"))
                    End If
                Next
                ddlPurConUnit.AutoCompleteCustomSource = objUnitsDozen

            End If

        Catch ex As Exception
            ' Only the exception's message text is shown. Controls bound before the failure keep
            ' their new data, and later ones in the same branch keep their old data.
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
