Imports Utility

''' <summary>
''' Report form that lists product specifications for the chosen line items in a Janus GridEX grid.
''' It switches the visible columns between a detail set and a summary set. It can also narrow the
''' product list through an attribute search dialog, and it prints the current row's product through
''' a report viewer using parameters placed in gObjMyAppHashTable.
''' </summary>
Public Class rptProductSpecificationsReport
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Loaded on form load from GetFormSecurityControls(Me.Name) and read by ApplySecurity and
    ''' FunAddReportPramaters. A control name missing from it means the right is withheld. It must
    ''' be filled before ApplySecurity runs, or reading an item fails on a Nothing reference.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As System.Text.StringBuilder

    ''' <summary>
    ''' Zero-based column positions in grdAllRecords.RootTable.Columns. They match the select-list
    ''' order of both the ShowResult query and the search query, which each return 31 columns, so
    ''' ProductCode is 0 and ProductID is 30. Adding, removing or reordering a selected column
    ''' shifts every later index, so this enum must change with the queries.
    ''' </summary>
    Private Enum EnumGrid As Integer
        ProductCode
        ProductName
        Category
        SubCategory
        Gender
        Season
        ProductGroup
        AgeGroup
        Pieces
        CreationDate
        Design
        ''' <summary>
        ''' Status lines up with the column aliased Active (Yes/No) in ShowResult and with the raw
        ''' status value in the search query.
        ''' </summary>
        Status
        AverageCost
        LifeType
        PurchaseType
        ManufactureType
        AcquireType
        Supplier
        PackaginCode
        ValuAdditionBy
        TechnicalDetails
        SortOrder
        CostType
        IsUserDfined
        OtherCode
        Unit
        PurConFactor
        SaleTax
        TaxAtRetailPrice
        BarCodePrint
        ''' <summary>
        ''' ProductID is the last column, index 30. It stays hidden but is read for row lookup by
        ''' product code and for the report parameters.
        ''' </summary>
        ProductID
    End Enum

    ''' <summary>
    ''' Loads every product whose line_item_id is in strIDs and rebinds the grid. strIDs is spliced
    ''' as-is between the IN parentheses, so it has to be a comma-separated list of numeric IDs such
    ''' as "3,7". Errors are rethrown to the calling handler, which shows the message.
    ''' </summary>
    Private Sub ShowResult(ByVal strIDs As String)
        Try
            ' IsValidate returns True here, so this gate never stops the load. It is the point
            ' where input checks would apply.
            If Not IsValidate() Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' The progress bar is closed on both the success path and the catch path below, so it
            ' never stays on screen after a failure.
            ShowProgressBar("", Me)
            ' The DoEvents calls let the wait cursor and progress bar paint before the query
            ' blocks the UI thread.
            Application.DoEvents()
            Application.DoEvents()
            ' Lookup text comes from LEFT OUTER JOINs, so a product with a missing category,
            ' supplier and so on still appears with a null in that column. Only the join to
            ' tblDefLineItems is INNER, so a product without a matching line item is dropped. Five
            ' column captions come from GetSystemConfigurationValue, so the headers follow
            ' configuration. The derived tables over cboTableCollection pick the column named by
            ' gstrSystemLanguage for each CboTableName, giving text in the current language.
            ' Status becomes 'Yes' when it equals 1 and 'No' otherwise. A null Barcode_Print
            ' becomes 0. Rows are ordered by sort_order, then Product_number, then item_name.
            Dim strQuery As String = "SELECT tblDefProducts.Product_code AS [Product Code], " & _
                                     "tblDefProducts.item_name AS [Product Name], " & _
                                     "tblDefCategory.field_code AS Category, " & _
                                     "tblDefDefects.field_name AS SubCategory " & _
                                     ",cboProductGender.field_name AS [" & GetSystemConfigurationValue("Product Gender") & "]" & _
                                     ", tblDefCalendarSeasons.field_code AS Season, " & _
                                     "tblDefProductGroups.field_name AS [Product Group], " & _
                                     "tblDefAgeGroups.field_name AS [" & GetSystemConfigurationValue("Age Group") & "], " & _
                                     "tblDefProducts.number_of_pieces AS Pieces, " & _
                                     "tblDefProducts.Creation_Date AS [Creation Date], " & _
                                     "cboDesignType.Design , " & _
                                     "case when (tblDefProducts.status = 1) then 'Yes' else 'No' end  AS Active, tblDefProducts.Average_cost AS [Average Cost], " & _
                                     "cboProductLifeType.field_name AS [" & GetSystemConfigurationValue("Life Type") & "], " & _
                                     "cboPurchaseType.[Purchase Type], " & _
                                     "cboManufactureType.[Manufacture Type] , cboAcquire.[Acquire Type], " & _
                                     "tblDefSuppliers.field_name AS Supplier, " & _
                                     "tblDefPackagingCodes.field_name AS [" & GetSystemConfigurationValue("Packaging Type") & "], " & _
                                     "tblDefProductValueAdditionBy.Field_Name AS [" & GetSystemConfigurationValue("Value Addition") & "], " & _
                                     "tblDefProducts.Technical_details AS [Technical Details], " & _
                                     "tblDefProducts.sort_order AS [Sort Order], " & _
                                     "cboCostType.[Cost Type],IsUserDefine as [Is User Define],Other_Code as [Other Code] ,  " & _
                                     "cboDiscountTypes.field_name AS Unit, " & _
                                     "tblDefProducts.Pur_Con_factor as [Pur Con Factor] ,tblDefProducts.Sale_Tax as [Sale Tax],Tax_At_Retail_Price, ISNULL(tblDefProducts.Barcode_Print, 0) as [Barcode Print], tblDefProducts.Product_ID as [Product ID] " & _
                                     "FROM tblDefProducts INNER JOIN tblDefLineItems ON " & _
                                     "tblDefProducts.line_item_id = tblDefLineItems.line_item_id LEFT OUTER JOIN tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID LEFT OUTER JOIN tblDefCategory ON " & _
                                     "tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN tblDefProductGroups ON " & _
                                     "tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN tblDefPackagingCodes ON " & _
                                     "tblDefProducts.Packaging_code_id = tblDefPackagingCodes.Packaging_code_id LEFT OUTER JOIN tblDefAgeGroups ON " & _
                                     "tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id LEFT OUTER JOIN tblDefSuppliers ON " & _
                                     "tblDefProducts.supplier_id = tblDefSuppliers.supplier_id LEFT OUTER JOIN tblDefCalendarSeasons ON " & _
                                     "tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id" & _
                                     " LEFT OUTER JOIN tblDefDefects ON " & _
                                     " tblDefProducts.subcategory_id = tblDefDefects.defect_id LEFT OUTER JOIN " & _
                                     "   cboDiscountTypes ON tblDefProducts.Pur_Con_Unit = cboDiscountTypes.discount_type_id " & _
                                     " left outer join cboProductGender  on tblDefProducts.Gender = cboProductGender.Product_Gender_ID" & _
                                     " left outer join cboProductLifeType  on tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID" & _
                                     " left outer join    (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Manufacture Type]  " & _
                                     "        FROM          dbo.cboTableCollection AS cboManuType        WHERE      (CboTableName = 'cboProductManufacturedBy')) AS cboManufactureType ON   dbo.tblDefProducts.Manufacture_type = cboManufactureType.CboID " & _
                                     " left outer join   (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Acquire Type]  " & _
                                     "      FROM          dbo.cboTableCollection AS cboAcq        WHERE      (CboTableName = 'cboProductAcquireType')) AS cboAcquire ON dbo.tblDefProducts.Acquire_type = cboAcquire.CboID  " & _
                                     " left outer join    (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Purchase Type]  " & _
                                     "      FROM          dbo.cboTableCollection AS cboPurType        WHERE      (CboTableName = 'cboProductPurchaseType')) AS cboPurchaseType ON   dbo.tblDefProducts.Purchase_type = cboPurchaseType.CboID  " & _
                                     " left outer join    (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Cost Type]  " & _
                                     "      FROM          dbo.cboTableCollection AS cboCost        WHERE      (CboTableName = 'cboCostType')) AS cboCostType ON dbo.tblDefProducts.Cost_Type = cboCostType.CboID" & _
                                     " left outer join    (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Design]  " & _
                                     "      FROM          dbo.cboTableCollection AS cboDesign        WHERE      (CboTableName = 'cboDesign')) AS cboDesignType ON dbo.tblDefProducts.Basic_Designed = cboDesignType.CboID" & _
                                     " WHERE tblDefProducts.line_item_id IN( " & strIDs & " ) ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefProducts.item_name"
            Application.DoEvents()
            Application.DoEvents()
            ' The query runs through ShopSalesReportDAL.GetRecords, which returns the result as a
            ' DataTable.
            Dim dtbData As DataTable = New DAL.ShopSalesReportDAL().GetRecords(strQuery.ToString)
            ' The grid is cleared, then bound to the new table, and RetrieveStructure rebuilds the
            ' root table's columns from that table. That rebuild is what makes the EnumGrid
            ' positions valid for the settings and visibility calls that follow.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = dtbData
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()
            Application.DoEvents()
            ' Must come after RetrieveStructure because it addresses columns by EnumGrid index.
            ApplyGridSettings()
            Application.DoEvents()
            ' The summary branch hides every column and shows six. The detail branch then re-shows
            ' all columns only when optDetailReport is checked. Calling them in this order leaves
            ' the view matching whichever option is selected. The summary branch does not test
            ' Checked, so reversing the order would always end in the summary view.
            optDetailReport_CheckedChanged(optSummaryReport, Nothing)
            optDetailReport_CheckedChanged(optDetailReport, Nothing)
            ' The title is set again after each load.
            UiCtrlGridBar1.txtGridTitle.Text = "Product Specifications Report"
            EndProgressBar(Me)
        Catch ex As Exception
            EndProgressBar(Me)
            ' Rethrown so that the handler that started the load shows the message. The progress
            ' bar has already been closed.
            Throw ex
        Finally
            ' Restores the cursor whether the load succeeded or failed.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub rptProductSpecificationsReport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub
    ''' <summary>
    ''' Order matters. mobjControlList must be loaded before ApplySecurity reads it. ReSetControls
    ''' may enable the print button for a replicated shop, and ApplySecurity then disables it again
    ''' when print rights are missing, so security has the final say. Any failure during load is
    ''' shown as a message rather than thrown.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillCombos()
            SetConfigurationBaseSetting()
            Me.ReSetControls()
            Me.ApplySecurity(Utility.EnumDataMode.View)
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes False to SetShopComboOnMDI every time this form becomes the active window.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every data-entry button and Exit share this handler and simply close the form. ApplySecurity
    ''' disables New, Save, Update, Delete and Cancel, which leaves Exit as the enabled route.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, _
                                                                                              btnDelete.Click, _
                                                                                              btnCancel.Click, _
                                                                                              btnNew.Click, _
                                                                                              btnUpdate.Click,
                                                                                              btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Record navigation has no action on this report. SetNavigationButtons keeps these buttons
    ''' disabled in View mode.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click

    End Sub
    ''' <summary>
    ''' Ctrl+X closes the form only while the Exit button is enabled, so keyboard closing follows
    ''' the same rule as the button.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Shops Combo Selection Change Handler"
    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Runs when the line-item list selection changes. e.IDs carries the selected IDs in the form
    ''' ShowResult splices into its IN list. Nothing loads when the list reports no selected index.
    ''' The Select Case on the control name keeps the handler tied to lstLineItems even if more
    ''' lists are wired to it.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned
        Try
            Dim objTaglist As uiListControl = CType(sender, uiListControl)
            Select Case objTaglist.Name
                Case lstLineItems.Name
                    If objTaglist.ListItem.SelectedIndex >= 0 Then
                        ShowResult(e.IDs)
                    End If
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Shared by both options and also called directly after each load with e as Nothing. It exits
    ''' when the grid has no data source, because the columns do not exist until a table is bound.
    ''' The branch is chosen by the sender's name, not by which option is checked.
    ''' </summary>
    Private Sub optDetailReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDetailReport.CheckedChanged, _
                                                                                                                  optSummaryReport.CheckedChanged
        Try
            If grdAllRecords.DataSource Is Nothing Then Exit Sub
            Dim objRadio As RadioButton = CType(sender, RadioButton)
            Select Case objRadio.Name
                Case optDetailReport.Name
                    If optDetailReport.Checked = True Then
                        For Each col As Janus.Windows.GridEX.GridEXColumn In grdAllRecords.RootTable.Columns
                            col.Visible = True
                        Next
                        ' Sale tax and tax-at-retail-price columns stay hidden even in the detail
                        ' view.
                        grdAllRecords.RootTable.Columns(EnumGrid.SaleTax).Visible = False
                        grdAllRecords.RootTable.Columns(EnumGrid.TaxAtRetailPrice).Visible = False
                    End If
                Case optSummaryReport.Name
                    For Each col As Janus.Windows.GridEX.GridEXColumn In grdAllRecords.RootTable.Columns
                        col.Visible = False
                    Next
                    ' The summary view shows product code, name, category, subcategory, status and
                    ' product group.
                    grdAllRecords.RootTable.Columns(EnumGrid.ProductCode).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGrid.ProductName).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGrid.Category).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGrid.SubCategory).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGrid.Status).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGrid.ProductGroup).Visible = True
            End Select
            ' ProductID is hidden after either branch, because the detail branch makes every
            ' column visible first.
            grdAllRecords.RootTable.Columns(EnumGrid.ProductID).Visible = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the attribute search dialog for the selected line items and rebinds the grid with the
    ''' filtered products. Nothing happens without at least one selected line item. The query keeps
    ''' the same 31-column order as ShowResult, so EnumGrid still applies. However, gender, design,
    ''' status, life, purchase, manufacture, acquire and cost type show their stored values instead
    ''' of looked-up text. The WHERE clause built below has no line_item_id condition; the selected
    ''' IDs only reach the dialog's constructor.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            If lstLineItems.ListItem.SelectedItems.Count <= 0 Then Exit Sub
            Dim objfrmSearchHelp As New frmAttributeSelectionHelp(lstLineItems.SelectedIDs)

            ApplyStyleSheet(objfrmSearchHelp, 40, "Form")

            If objfrmSearchHelp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim strQuery As String = "SELECT tblDefProducts.Product_code AS [Product Code], " & _
                                                                "tblDefProducts.item_name AS [Product Name], " & _
                                                                "tblDefCategory.field_code AS Category, " & _
                                                                "tblDefDefects.field_name AS SubCategory " & _
                                                                ",tblDefProducts.Gender AS [" & GetSystemConfigurationValue("Product Gender") & "]" & _
                                                                ", tblDefCalendarSeasons.field_code AS Season, " & _
                                                                "tblDefProductGroups.field_name AS [Product Group], " & _
                                                                "tblDefAgeGroups.field_name AS [" & GetSystemConfigurationValue("Age Group") & "], " & _
                                                                "tblDefProducts.number_of_pieces AS Pieces, " & _
                                                                "tblDefProducts.Creation_Date AS [Creation Date], " & _
                                                                "tblDefProducts.Basic_designed AS Design, " & _
                                                                "tblDefProducts.status AS Status, tblDefProducts.Average_cost AS [Average Cost], " & _
                                                                "tblDefProducts.product_life_type AS [" & GetSystemConfigurationValue("Life Type") & "], " & _
                                                                "tblDefProducts.Purchase_type AS [Purchase Type], " & _
                                                                "tblDefProducts.Manufacture_type AS [Manufacture Type], tblDefProducts.Acquire_type AS [Acquire Type], " & _
                                                                "tblDefSuppliers.field_name AS Supplier, " & _
                                                                "tblDefPackagingCodes.field_name AS [" & GetSystemConfigurationValue("Packaging Type") & "], " & _
                                                                "tblDefProductValueAdditionBy.Field_Name AS [" & GetSystemConfigurationValue("Value Addition") & "], " & _
                                                                "tblDefProducts.Technical_details AS [Technical Details], " & _
                                                                "tblDefProducts.sort_order AS [Sort Order], " & _
                                                                "cost_type as CostType ,IsUserDefine,Other_Code ,  " & _
                                                                "cboDiscountTypes.field_name AS Unit, " & _
                                                                "tblDefProducts.Pur_Con_factor ,tblDefProducts.Sale_Tax,Tax_At_Retail_Price, ISNULL(tblDefProducts.Barcode_Print, 0) as Barcode_Print, tblDefProducts.Product_ID " & _
                                                                "FROM tblDefProducts INNER JOIN tblDefLineItems ON " & _
                                                                "tblDefProducts.line_item_id = tblDefLineItems.line_item_id LEFT OUTER JOIN tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID LEFT OUTER JOIN tblDefCategory ON " & _
                                                                        "tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN tblDefProductGroups ON " & _
                                                                        "tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN tblDefPackagingCodes ON " & _
                                                                        "tblDefProducts.Packaging_code_id = tblDefPackagingCodes.Packaging_code_id LEFT OUTER JOIN tblDefAgeGroups ON " & _
                                                                        "tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id LEFT OUTER JOIN tblDefSuppliers ON " & _
                                                                        "tblDefProducts.supplier_id = tblDefSuppliers.supplier_id LEFT OUTER JOIN tblDefCalendarSeasons ON " & _
                                                                        "tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id" & _
                                                                        " LEFT OUTER JOIN tblDefDefects ON " & _
                                                                        " tblDefProducts.subcategory_id = tblDefDefects.defect_id LEFT OUTER JOIN " & _
                                                                        "   cboDiscountTypes ON tblDefProducts.Pur_Con_Unit = cboDiscountTypes.discount_type_id "

                ' The price table is joined only when a lower or upper price bound was entered,
                ' because only the price filters refer to it.
                If objfrmSearchHelp.PriceFrom <> String.Empty Or objfrmSearchHelp.PriceTo <> String.Empty Then
                    strQuery += " Left Outer join tblDefProductPrice on tbldefProducts.Product_ID = tbldefproductPrice.Product_ID"
                End If

                ' The 1 = 1 base condition lets each optional filter below begin with AND,
                ' whichever of them apply.
                strQuery += " WHERE  1 =1 "

                ' Each attribute filter is added only when its ID list is non-blank. The matching
                ' NotIn property supplies the operator text placed between the column and the
                ' list. For example, operator text "NOT IN" with CategoryIDs "2,5" adds " AND
                ' tblDefProducts.category_ID NOT IN  (2,5)".
                If objfrmSearchHelp.CategoryIDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.category_ID " & objfrmSearchHelp.CategoryNotIn & "  (" & objfrmSearchHelp.CategoryIDs.Trim & ")"
                If objfrmSearchHelp.SubCategoryIDs.Trim <> String.Empty Then strQuery += " AND  tblDefProducts.subcategory_id " & objfrmSearchHelp.SubCategoryNotIn & "  (" & objfrmSearchHelp.SubCategoryIDs.Trim & ")"
                ' In this query ProductVar4 filters Gender, ProductVar3 filters product_life_type,
                ' ProductVar1 filters age_groups_id, ProductVar5 filters Value_Addition_By_ID and
                ' ProductVar2 filters Packaging_code_id.
                If objfrmSearchHelp.ProductVar4IDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Gender " & objfrmSearchHelp.ProductVar4NotIn & " (" & objfrmSearchHelp.ProductVar4IDs.Trim & ")"
                If objfrmSearchHelp.ProductVar3IDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.product_life_type " & objfrmSearchHelp.ProductVar3NotIn & " (" & objfrmSearchHelp.ProductVar3IDs.Trim & ")"
                If objfrmSearchHelp.ProductGroupIDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.product_group_id " & objfrmSearchHelp.ProductGroupNotIn & " (" & objfrmSearchHelp.ProductGroupIDs.Trim & ")"
                If objfrmSearchHelp.ProductVar1IDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.age_groups_id " & objfrmSearchHelp.ProductVar1NotIn & " (" & objfrmSearchHelp.ProductVar1IDs.Trim & ")"
                If objfrmSearchHelp.ProductVar5IDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Value_Addition_By_ID " & objfrmSearchHelp.ProductVar5NotIn & " (" & objfrmSearchHelp.ProductVar5IDs.Trim & ")"
                If objfrmSearchHelp.ProductVar2IDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Packaging_code_id " & objfrmSearchHelp.ProductVar2NotIn & " (" & objfrmSearchHelp.ProductVar2IDs.Trim & ")"
                If objfrmSearchHelp.CalSeasonIDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.calendar_season_id " & objfrmSearchHelp.CalSeasonNotIn & " (" & objfrmSearchHelp.CalSeasonIDs.Trim & ")"
                If objfrmSearchHelp.SupplierIDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.supplier_id " & objfrmSearchHelp.SupplierNotIn & " (" & objfrmSearchHelp.SupplierIDs.Trim & ")"
                If objfrmSearchHelp.DesignIDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Basic_designed  " & objfrmSearchHelp.SelectedDesignNotIn & " (" & objfrmSearchHelp.DesignIDs.Trim & ")"
                If objfrmSearchHelp.AcquireTypeIDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.acquire_type " & objfrmSearchHelp.AcquireTypeNotIn & " (" & objfrmSearchHelp.AcquireTypeIDs.Trim & ")"
                If objfrmSearchHelp.PurchaseTypeIDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Purchase_type " & objfrmSearchHelp.PurchaseTypeNotIn & " (" & objfrmSearchHelp.PurchaseTypeIDs.Trim & ")"
                If objfrmSearchHelp.ManufacturerIDs.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Manufacture_type " & objfrmSearchHelp.ManufacturerNotIn & " (" & objfrmSearchHelp.ManufacturerIDs.Trim & ")"
                ' Creation dates are inserted as quoted text, with any single quote doubled so the
                ' literal stays closed.
                If objfrmSearchHelp.CreationDateFrom.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Creation_date >= ' " & objfrmSearchHelp.CreationDateFrom.Trim.Replace("'", "''") & "'"
                If objfrmSearchHelp.CreationDateTo.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Creation_date <= ' " & objfrmSearchHelp.CreationDateTo.Trim.Replace("'", "''") & "'"
                ' Val reads the leading number of the text, so "12abc" filters on 12 and text with
                ' no leading digits filters on 0.
                If objfrmSearchHelp.Pieces.Trim <> String.Empty Then strQuery += " AND tblDefProducts.Number_of_Pieces =  " & Val(objfrmSearchHelp.Pieces.Trim) & ""
                ' Set to 1 when either price bound is applied. That limits the joined price rows
                ' to those whose end_date is null, so an ended price row does not match the range.
                Dim boolPriceApplied As Integer = 0
                If objfrmSearchHelp.PriceFrom.Trim <> String.Empty Then strQuery += " AND tblDefProductPrice.product_price  >=  '" & objfrmSearchHelp.PriceFrom.Trim.Replace("'", "''") & "'" : boolPriceApplied = 1
                If objfrmSearchHelp.PriceTo.Trim <> String.Empty Then strQuery += " AND tblDefProductPrice.product_price  <=  '" & objfrmSearchHelp.PriceTo.Trim.Replace("'", "''") & "'" : boolPriceApplied = 1
                If boolPriceApplied = 1 Then strQuery += " AND tblDefProductPrice.end_date Is Null"

                ' "Activated" keeps products whose status is non-zero and "Deactivated" keeps
                ' those whose status is 0. Any other non-blank value adds no status filter.
                If objfrmSearchHelp.ProductStatus.Trim <> String.Empty Then
                    If objfrmSearchHelp.ProductStatus = "Activated" Then
                        strQuery += " AND tblDefProducts.status  <> 0 "
                    ElseIf objfrmSearchHelp.ProductStatus = "Deactivated" Then
                        strQuery += " AND tblDefProducts.status  = 0 "

                    End If

                End If

                ' The same rebind, settings and view sequence as ShowResult, without the progress
                ' bar.
                Dim dtbData As DataTable = New DAL.ShopSalesReportDAL().GetRecords(strQuery)

                grdAllRecords.DataSource = Nothing
                grdAllRecords.DataSource = dtbData
                grdAllRecords.RetrieveStructure()

                ApplyGridSettings()
                optDetailReport_CheckedChanged(optSummaryReport, Nothing)
                optDetailReport_CheckedChanged(optDetailReport, Nothing)
                UiCtrlGridBar1.txtGridTitle.Text = "Product Specifications Report"

            End If
            ' The dialog is disposed after both OK and cancel.
            objfrmSearchHelp.Dispose()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid for the current list selection. Errors rethrown by ShowResult are shown
    ''' here.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            ShowResult(lstLineItems.SelectedIDs)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Needs a bound grid. The parameters must be stored before the viewer is created, and the
    ''' viewer opens non-modally with this form's title.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCrystalPrint.Click
        Try
            If grdAllRecords.DataSource Is Nothing Then Exit Sub
            FunAddReportPramaters()
            Dim objRptView As New rptViewer()
            objRptView.Text = Me.Text
            objRptView.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row to the product chosen in the product-code control. Group-total
    ''' rows and rows with a blank product ID are skipped. Each remaining ProductID cell text is
    ''' converted with CDbl and compared with the control's ProductID. The loop does not stop at a
    ''' match, so the last matching row wins. Text that CDbl cannot convert raises an error, which
    ''' is shown as a message.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try
            For i As Integer = 0 To grdAllRecords.RecordCount - 1
                If grdAllRecords.GetRow(i).RowType <> Janus.Windows.GridEX.RowType.GroupTotals AndAlso grdAllRecords.GetRow(i).Cells(EnumGrid.ProductID).Text <> "" Then
                    If CDbl(grdAllRecords.GetRow(i).Cells(EnumGrid.ProductID).Text) = UiCtrlProductCode1.ProductID Then
                        grdAllRecords.Row = grdAllRecords.GetRow(i).Position
                    End If
                End If
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a saved report template. Index 0 resets the form: the list is cleared, the first
    ''' list item is selected, the detail view is chosen and the product code is emptied. Otherwise
    ''' tbl is searched by control name with Rows.Find, which needs a primary key on tbl, and each
    ''' row's Key_Values restores that control. A missing row makes Find return Nothing and the
    ''' indexer fail, which is shown as a message.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.lstLineItems.DeSelect()
                Me.lstLineItems.ListItem.SelectedIndex = 0
                Me.optDetailReport.Checked = True
                Me.UiCtrlProductCode1.txtProductCode.Text = String.Empty
                Exit Sub
            End If


            ' The selection handler is detached while items are selected one by one, so the grid
            ' is not reloaded per item. It is then called once with the full set of IDs.
            RemoveHandler lstLineItems.SelectedIndexChaned, AddressOf lstShopInfo_SelectedIndexChaned
            lstLineItems.SelectItemsByIDs(tbl.Rows.Find(Me.lstLineItems.Name)("Key_Values"))
            AddHandler lstLineItems.SelectedIndexChaned, AddressOf lstShopInfo_SelectedIndexChaned
            lstShopInfo_SelectedIndexChaned(lstLineItems, New IndexEventArgs(lstLineItems.SelectedIDs))
            ' Key_Values is assigned straight to Checked, relying on an implicit conversion to
            ' Boolean.
            optDetailReport.Checked = tbl.Rows.Find(optDetailReport.Name)("Key_Values")
            optSummaryReport.Checked = tbl.Rows.Find(optSummaryReport.Name)("Key_Values")
            UiCtrlProductCode1.txtProductCode.Text = tbl.Rows.Find(UiCtrlProductCode1.Name)("Key_Values")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "IGeneral Methods"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnCrystalPrint.ImageList = gobjMyBigImageListForOperationBar
        btnCrystalPrint.ImageKey = "Print"
    End Sub
    ''' <summary>
    ''' Binds the line-item list from a copy of the shared LineItemsTable, so the added column does
    ''' not change the shared table. The expression column turns product code "A1" and line item
    ''' name "Shirts" into "(A1)   Shirts". A first row whose name equals gstrComboZeroIndexString
    ''' is dropped. The table is assumed to have at least one row, since row 0 is read
    ''' unconditionally. Items sort by Sort Order, then Name. Line Item ID is the value member,
    ''' which supplies the IDs used in queries.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dt As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.LineItemsTable.ToString), DataTable).Copy
            dt.Columns.Add("Name", GetType(System.String), "'(' + [Product Code] + ')   ' + [Line Item Name]")
            If dt.Rows(0).Item("Line Item Name") = gstrComboZeroIndexString Then
                dt.Rows.RemoveAt(0)
            End If

            Dim dv As DataView = dt.DefaultView
            dv.Sort = "[Sort Order], Name"
            lstLineItems.ListItem.DisplayMember = dt.Columns("Name").ColumnName
            lstLineItems.ListItem.ValueMember = dt.Columns("Line Item ID").ColumnName
            lstLineItems.ListItem.DataSource = dv
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Clears every column format, then formats AverageCost and SaleTax with gintAmountRound
    ''' decimals. With 2, the pattern is "###,###,##0.00" and 1234.5 shows as 1,234.50. With 0, it
    ''' is "###,###,##0" and the same value shows with no decimals. ApplyGridCaptions runs last. The
    ''' column captions it leaves are the ones FunAddReportPramaters passes to the report.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            For Each col As Janus.Windows.GridEX.GridEXColumn In grdAllRecords.RootTable.Columns
                col.FormatString = String.Empty
            Next
            grdAllRecords.RootTable.Columns(EnumGrid.ProductID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.AverageCost).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(EnumGrid.AverageCost).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(EnumGrid.SaleTax).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdAllRecords.RootTable.Columns(EnumGrid.SaleTax).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' BOF and View disable all four navigation buttons and EOF enables them. Any other mode leaves
    ''' them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.BOF Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.EOF Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only ever enables the print button, and only for a replicated shop. It never disables
    ''' anything here.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            If gObjUserInfo.ShopInfo.IsReplicatedShop Then
                btnCrystalPrint.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The edit buttons are disabled whatever Mode is passed. Grid export, grid print and report
    ''' print are each disabled when their control name is absent from mobjControlList. Enabled
    ''' states set earlier are otherwise kept.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.View)

            grdAllRecords.Enabled = True

            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
            If mobjControlList.Item("btnCrystalPrint") Is Nothing Then btnCrystalPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True, so ShowResult always proceeds past its validation check.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    ''' <summary>
    ''' Save, Update and Delete assign no result, so each returns the Boolean default False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
#End Region

#Region "IReportsInterface Methods"

    ''' <summary>
    ''' Assigns no result, so it returns Nothing.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim hshForm As New Hashtable
            hshForm.Add("ReportPath", "\Product Reports\crptProduct.rpt")
            hshForm.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            hshForm.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            hshForm.Add("@ProductId", Me.grdAllRecords.GetRow.Cells(EnumGrid.ProductID).Value)
            hshForm.Add("@ProdId", Me.grdAllRecords.GetRow.Cells(EnumGrid.ProductID).Value)
            hshForm.Add("AgeGroup", Me.grdAllRecords.RootTable.Columns(EnumGrid.AgeGroup).Caption)
            hshForm.Add("LiftType", Me.grdAllRecords.RootTable.Columns(EnumGrid.LifeType).Caption)
            hshForm.Add("PackagingType", Me.grdAllRecords.RootTable.Columns(EnumGrid.PackaginCode).Caption)
            hshForm.Add("Gender", Me.grdAllRecords.RootTable.Columns(EnumGrid.Gender).Caption)
            hshForm.Add("ValueAddition", Me.grdAllRecords.RootTable.Columns(EnumGrid.ValuAdditionBy).Caption)
            If Me.mobjControlList("btnPrint") Is Nothing Then
                hshForm.Add("PrintRights", "False")
            Else
                hshForm.Add("PrintRights", "True")
            End If
            If Me.mobjControlList("btnExport") Is Nothing Then
                hshForm.Add("ExportRights", "False")
            Else
                hshForm.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.Report, hshForm)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
End Class
