' Builds a product retail price report for a chosen date and shows it in a Janus grid. On
' Generate, ShowResult may first ask for grouping attributes, then checks that products are
' selected and reads the first discount row active on the date. From that row it picks one of
' three queries: one discount applied to every product, per-product discounts, or plain prices
' with zero discount. The result is bound to grdAllRecords, and ApplyGridSettings then formats the
' price columns by position, applies the product-detail column visibility and groups by the chosen
' attributes. Form load must fill mobjControlList before ApplySecurity reads it to enable export
' and print.
Imports Utility.Utility
Imports System.Text
Imports System.Windows.Forms
Imports DAL
Imports Model
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlVariables

Public Class rptProductRetailPriceReport
    Implements IGeneral

#Region " Declarations "

    ''' <summary>
    ''' Security control names returned by GetFormSecurityControls at load; ApplySecurity disables
    ''' export or print when their key is absent.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Class-level builder that IsValidate clears in its Finally block; ShowResult declares its own
    ''' local of the same name, so that clearing does not touch the query being built.
    ''' </summary>
    Private strQry As StringBuilder

    ''' <summary>
    ''' Member order follows the eight report columns the queries select once Product_Item_ID is
    ''' removed, from Product Code through Discount Price.
    ''' </summary>
    Private Enum EnumGrid
        ProductNo
        Name
        Size
        Combinition
        Price
        Disc
        DiscType
        DiscPrice

    End Enum

#End Region

#Region " Interface Functions "

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Indices 4, 5 and 7 are Price, Discount and Discount Price in the column order the ShowResult
    ''' queries select, so changing a query's column order means changing these indices too.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try
            Dim col As Integer
            Dim gpRoot As Janus.Windows.GridEX.GridEXGroup
            Dim arr() As String
            ' Reapplies the product-detail visibility of Name, Size and Color; the handler exits
            ' early while the grid has no root table yet.
            chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
            With grdAllRecords.RootTable
                ' Decimal places come from gintAmountRound: 0 gives "###,###,##0", and 2 gives
                ' "###,###,##0.00" because New String("0", 2) adds two zeros.
                grdAllRecords.RootTable.Columns(4).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(4).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(5).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(7).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(7).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                With grdAllRecords.RootTable
                    .Columns(4).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(4).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(5).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(5).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(7).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(7).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                End With
                ' The totals row shows the average discount and average discounted price rather
                ' than sums.
                grdAllRecords.RootTable.Columns(5).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Average
                grdAllRecords.RootTable.Columns(7).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Average


                ' gstrSelectedAttribute is a comma-separated list of column names, and each name
                ' becomes one group level in list order, so "A,B" groups by column A and then by B
                ' within it; each name must match a grid column key.
                If Len(gstrSelectedAttribute) > 0 Then
                    grdAllRecords.RootTable.Groups.Clear()
                    arr = gstrSelectedAttribute.Split(",")
                    For col = 0 To arr.Length - 1
                        gpRoot = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(arr(col).ToString))

                        ' An empty prefix shows only the group value in each group header row.
                        gpRoot.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.Groups.Add(gpRoot)
                        ' The grouped column is hidden from the detail rows because its value
                        ' already appears in the group header.
                        grdAllRecords.RootTable.Columns(arr(col).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                    Next
                Else
                    ' With no attributes selected, existing groups are cleared so a new ungrouped
                    ' report does not keep an old grouping.
                    grdAllRecords.RootTable.Groups.Clear()
                End If
            End With
            ' Applies the stored captions for this form's grid after the structure and formatting
            ' are in place.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
        Try
            ' Seeds the detail checkbox from the Product_Detail configuration value.
            chkProductDetail.Checked = IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")), True, False)
            ' Called directly because assigning a Checked value equal to the current one raises no
            ' CheckedChanged event, and the column visibility must still be applied.
            chkProductDetail_CheckedChanged(chkProductDetail, Nothing)

        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' EDIT enables all four navigation buttons, NOANYDATA and READ disable them, and any other
    ''' mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.NOANYDATA Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf mode = EnumDataMode.EDIT Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf mode = EnumDataMode.READ Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The Mode argument is ignored: the report never allows new, save, update, delete or cancel,
    ''' and navigation is always set to READ.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.READ)
            Me.grdAllRecords.Enabled = True
            ' A missing key in the security list means the user lacks that right, so the matching
            ' grid-bar button is disabled.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Requires at least one selected item in the product selection list. Otherwise it shows a
    ''' message, focuses the list and leaves through Exit Function without a value, which returns
    ''' False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate

        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Exit Function
            End If


            Return True

        Catch ex As Exception
            Throw ex

        Finally
            strQry = Nothing

        End Try

    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

    ''' <summary>
    ''' Runs the whole report. It optionally shows the attribute dialog, validates, then queries
    ''' active discounts dated on dtpDate. Only row 0 of that result steers the rest: which_products
    ''' "All" applies that single discount to every product, "Selected" joins per-product discounts,
    ''' and an empty result lists prices with a zero discount. Each path binds the grid, and the
    ''' method finally formats it and sets the title.
    ''' </summary>
    Private Sub ShowResult()

        Try
            Dim strQry As System.Text.StringBuilder
            Dim dtDiscount As DataTable
            Dim dt As DataTable

            Dim objDiscountPrice As frmAttributeSelection
            ' The dialog runs before validation, so it can appear even when no products are
            ' selected; unchecking the box clears any earlier attribute list so no grouping or
            ' attribute merge happens.
            If chkProductGroup.Checked Then
                objDiscountPrice = New frmAttributeSelection
                objDiscountPrice.ShowInTaskbar = False
                ApplyStyleSheet(objDiscountPrice, Me.Name, "Form")
                objDiscountPrice.ShowDialog()
                objDiscountPrice.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If
            strQry = New System.Text.StringBuilder
            If Not IsValidate() Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ShowProgressBar("", Me)
            ' Lets the progress bar paint before the blocking database calls; the repeated
            ' DoEvents calls below do the same between steps.
            Application.DoEvents()
            ' Check the Discount Which is Charged To customer and Started but not End and on which Products are Applied in Discount
            strQry.AppendLine("SELECT discount_id,discount_name,discount_start_date,discount_end_date,which_products,which_shops,discount," & gstrSystemLanguage & " as discount_type,charged_to,tblDefDiscounts.discount_type as DiscType")
            strQry.AppendLine("FROM tblDefDiscounts INNER JOIN cbotableCollection ON tbldefDiscounts.discount_type = cbotableCollection.cboID ")
            ' Dates are compared as yyyy-MM-dd strings, and both bounds are inclusive, so a
            ' discount ending on the report date still counts.
            strQry.AppendLine("WHERE (discount_start_date <= '" & dtpDate.Value.ToString("yyyy-MM-dd") & "') AND (discount_end_date >= '" & dtpDate.Value.ToString("yyyy-MM-dd") & "') ")
            strQry.AppendLine("And Charged_To = 1 AND cbotableCollection.cboTableName = 'cboDiscountType' ")
            Application.DoEvents()
            dtDiscount = New ShopSalesReportDAL().GetRecords(strQry.ToString)
            strQry = Nothing

            ' A nonzero row count converts to True, so any active discount row selects the
            ' discount paths.
            If dtDiscount.Rows.Count Then
                If dtDiscount.Rows(0).Item("charged_to") = 1 Then
                    If dtDiscount.Rows(0).Item("which_products") = "All" Then
                        Application.DoEvents()
                        strQry = New System.Text.StringBuilder

                        ' With product_code_only TRUE the code is the product number alone;
                        ' otherwise it is number, size code and combination code joined by
                        ' hyphens.
                        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                            strQry.AppendLine("SELECT Product_Info.Product_Item_ID,Product_Info.Product_number AS [Product Code],")
                        Else
                            strQry.AppendLine("SELECT Product_Info.Product_Item_ID,Product_Info.Product_number + '-' + Size + '-' + combinition AS [Product Code] ,")
                        End If

                        Application.DoEvents()
                        ' Discount and Discount Type are literal values from the first discount
                        ' row, so every product in this report shows the same discount.
                        strQry.AppendLine("item_name AS Name,size_name as Size,Color_Name as Color,Product_Price as Price,'" & dtDiscount.Rows(0).Item("Discount") & "' AS [Discount],'" & dtDiscount.Rows(0).Item("Discount_type") & "' AS [Discount Type],")
                        ' For price 200 and discount 10, DiscType 1 gives a Discount Price of 10,
                        ' DiscType 2 gives 200 - 10 = 190, and DiscType 3 gives 200 - (200*10)/100
                        ' = 180.
                        If dtDiscount.Rows(0).Item("DiscType") = 1 Then
                            strQry.AppendLine(dtDiscount.Rows(0).Item("Discount") & " as [Discount Price]")
                        ElseIf dtDiscount.Rows(0).Item("DiscType") = 2 Then
                            strQry.AppendLine("Product_Price-" & dtDiscount.Rows(0).Item("Discount") & " as [Discount Price]")

                        ElseIf dtDiscount.Rows(0).Item("DiscType") = 3 Then
                            strQry.AppendLine("Product_Price-((Product_Price*" & dtDiscount.Rows(0).Item("Discount") & ")/100) as [Discount Price]")
                        End If
                        strQry.AppendLine(" FROM (SELECT tblProductItem.Product_Item_ID,tblDefProducts.item_name,tblDefProducts.Product_number,tblDefSizes.field_code as size,tblDefCombinitions.field_code AS combinition,tblDefSizes.size_id,tblDefCombinitions.combinition_id,tblDefProductPrice.product_price,tblDefProductPrice.start_date, tblDefProductPrice.end_date, tblDefSizes.sort_order AS sizeSort, tblDefCombinitions.Sort_Order AS CombSort, tblDefSizes.field_name as Size_Name,  tblDefCombinitions.field_name as Color_Name  ")
                        strQry.AppendLine(" FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblDefCombinitions.Combinition_ID = tblProductItem.combinition_id ")
                        ' ctrlProductSelection.WhereString is inserted as a raw SQL condition, so
                        ' it must be a complete boolean expression over the joined product tables.
                        strQry.AppendLine("WHERE (tblDefProducts.Status =1) And " & ctrlProductSelection.WhereString & ") Product_Info")
                        strQry.AppendLine(" ORDER BY product_number, combSort, sizeSort ")
                        Application.DoEvents()
                        Application.DoEvents()
                        dt = New ShopSalesReportDAL().GetRecords(strQry.ToString)
                        If Len(gstrSelectedAttribute) > 0 Then
                            ' Product_Item_ID is the key used to merge the selected attribute
                            ' columns into the result, so it can only be dropped after this step.
                            dt = MergeProductAttribute(dt, "Product_Item_ID", gstrSelectedAttribute)
                            Application.DoEvents()
                        End If
                        ' Dropping the key keeps the bound column positions as ApplyGridSettings
                        ' and the detail checkbox expect.
                        dt.Columns.Remove("Product_Item_ID")
                        ' An empty table is still bound, so the grid clears its old rows and shows
                        ' empty columns before the no-records message.
                        If dt.Rows.Count = 0 Then
                            Application.DoEvents()

                            Application.DoEvents()
                            ' Binding followed by RetrieveStructure builds the grid columns from
                            ' this table's schema.
                            grdAllRecords.DataSource = dt
                            grdAllRecords.RetrieveStructure()
                            EndProgressBar(Me)

                            ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                        Else
                            Application.DoEvents()
                            Application.DoEvents()
                            grdAllRecords.DataSource = dt
                            grdAllRecords.RetrieveStructure()
                        End If
                    ElseIf dtDiscount.Rows(0).Item("which_products") = "Selected" Then
                        Application.DoEvents()
                        strQry = New System.Text.StringBuilder
                        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                            strQry.AppendLine("SELECT  Product_Info.Product_number AS [Product Code],")
                        Else
                            strQry.AppendLine("SELECT Product_Info.Product_number + '-' + size + '-' + combinition AS [Product Code] ,")
                        End If
                        Application.DoEvents()
                        ' A product with no matching discount gets Discount 0 through ISNULL, but
                        ' its Discount Type and Discount Price stay NULL, because the CASE has no
                        ' branch for a NULL type.
                        strQry.AppendLine("Product_Info.Product_Item_ID,Product_Info.item_name AS Name,Product_Info.size_name as Size,Product_Info.color_name as Color,Product_Price as Price,ISNULL(Product_Discount_info.discount,0) [Discount],cbotableCollection." & gstrSystemLanguage & " as [Discount Type],")
                        strQry.AppendLine("Case Product_Discount_info.discount_type When 1 then ISNULL(Product_Discount_info.discount,0) when 2 then Product_Price-ISNULL(Product_Discount_info.discount,0) When 3 then Product_Price-((Product_Price*ISNULL(Product_Discount_info.discount,0))/100) End as  [Discount Price]")
                        ' This subquery lists per-product discount rows active on the report date,
                        ' using each product's own discount and type.
                        strQry.AppendLine(" FROM (SELECT DP.discount,DP.discount_type,D .discount_start_date,d .discount_end_date,DP.Product_Item_ID")
                        strQry.AppendLine(" FROM tblDefDiscounts D INNER JOIN tblDefDiscountProducts DP ON D .discount_id = DP.discount_id ")
                        ' The RIGHT OUTER JOIN keeps every product selected below, whether or not
                        ' it has a discount row.
                        strQry.AppendLine(" WHERE (D .discount_start_date <= '" & dtpDate.Value.ToString("yyyy-MM-dd") & "') AND (D .discount_end_date >= '" & dtpDate.Value.ToString("yyyy-MM-dd") & "'))  Product_Discount_info RIGHT OUTER JOIN ")
                        strQry.AppendLine(" (SELECT tblProductItem.product_item_id, tblDefProducts.item_name,  tblDefProducts.Product_number, tblDefSizes.field_code AS size, tblDefSizes.field_name AS size_name, tblDefCombinitions.field_code AS combinition, tblDefCombinitions.field_name AS Color_Name,  tblDefSizes.sort_order AS sizeSort, tblDefCombinitions.sort_order AS CombSort, ")
                        strQry.AppendLine(" tblDefSizes.size_id,tblDefCombinitions.combinition_id,tblDefProductPrice.Product_Price,tblDefProductPrice.start_date,tblDefProductPrice.end_date")
                        strQry.AppendLine(" FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                        Application.DoEvents()
                        strQry.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN tblDefProductPrice ON tblProductItem.product_item_id = tblDefProductPrice.product_item_id ")
                        ' A price row counts when the report date falls on or after start_date and
                        ' on or before end_date; a NULL end_date is treated as open-ended.
                        strQry.AppendLine(" Where (tblDefProducts.Status = 1) And '" & dtpDate.Value.ToString("yyyy-MM-dd") & "' >= start_date And (('" & dtpDate.Value.ToString("yyyy-MM-dd") & "' <= end_date) OR (end_date IS NULL))")
                        strQry.AppendLine(" And " & ctrlProductSelection.WhereString & ") Product_Info ")
                        strQry.AppendLine(" ON Product_Discount_info.Product_Item_ID = Product_Info.product_item_id left outer join")
                        ' The discount type name is looked up in the configured language column,
                        ' and the LEFT OUTER JOIN keeps products with no type.
                        strQry.AppendLine(" (select " & gstrSystemLanguage & ", cboID from cboTableCollection")
                        strQry.AppendLine(" where CboTableName = 'cboDiscountType') as cboTableCollection")
                        strQry.AppendLine(" ON Product_Discount_info.discount_type = cboTableCollection.CboID ")
                        ' With chkViewDiscProduct checked, only products that matched a discount
                        ' row remain.
                        If chkViewDiscProduct.Checked Then
                            strQry.AppendLine("Where NOT Product_Discount_info.discount IS NULL")
                        End If
                        strQry.AppendLine(" ORDER BY product_number, combSort , sizeSort")
                        dt = New ShopSalesReportDAL().GetRecords(strQry.ToString)
                        If Len(gstrSelectedAttribute) > 0 Then
                            Application.DoEvents()
                            dt = MergeProductAttribute(dt, "Product_Item_ID", gstrSelectedAttribute)
                        End If
                        dt.Columns.Remove("Product_Item_ID")
                        If dt.Rows.Count = 0 Then
                            Application.DoEvents()
                            grdAllRecords.DataSource = dt
                            grdAllRecords.RetrieveStructure()
                            EndProgressBar(Me)

                            ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                        Else
                            Application.DoEvents()
                            grdAllRecords.DataSource = dt
                            grdAllRecords.RetrieveStructure()
                        End If
                    End If
                End If
            Else
                Application.DoEvents()
                strQry = New System.Text.StringBuilder
                If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                    strQry.AppendLine("SELECT Product_Item_ID ,   Product_number AS [Product Code],")
                Else
                    strQry.AppendLine("SELECT Product_Item_ID ,  Product_number + '-' + Size_code + '-' + Color_Code AS [Product Code] ,")
                End If
                Application.DoEvents()
                ' With no active discount, every row gets Discount 0, an empty Discount Type and a
                ' Discount Price of 0 so the grid has the same columns as in the discount paths.
                strQry.AppendLine(" item_name as Name,Size_Name as Size,Color_Name as Color,Product_Price as Price,Discount as [Discount],DiscType as [Discount Type],0 as [Discount Price]")
                strQry.AppendLine(" from (SELECT  tblProductItem.Product_Item_ID,tblDefProducts.Product_number as Product_number, tblDefProducts.item_name ,0 as Discount, '' as DiscType, tblDefSizes.field_code AS Size, tblDefCombinitions.field_code AS Combinition, tblDefProductPrice.product_price as Product_Price, tblDefSizes.sort_order as sizeSort,   tblDefCombinitions.sort_order as CombSort, tblDefSizes.Field_Code as Size_Code, tblDefSizes.Field_Name as Size_Name, tblDefCombinitions.field_code as Color_Code, tblDefCombinitions.field_Name as Color_Name  ")

                strQry.AppendLine(" FROM tblProductItem INNER JOIN tblDefCombinitions ON  tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id ")
                ' The report date is tested with BETWEEN against the price period, and ISNULL
                ' substitutes the report date itself for a missing end_date, so open-ended prices
                ' always match.
                strQry.AppendLine(" AND (tblDefProducts.Status =1) And '" & dtpDate.Value.ToString("yyyy-MM-dd") & "' BETWEEN  convert(datetime , convert(varchar, left(start_date,11),102),102) AND ISNULL( convert(datetime , convert(varchar, left(end_date,11),102),102), '" & dtpDate.Value.ToString("yyyy-MM-dd") & "') And " & ctrlProductSelection.WhereString & ") subQry ")
                If chkViewDiscProduct.Checked Then
                    strQry.AppendLine("Where Discount <> 0 ")
                End If
                strQry.AppendLine(" ORDER BY product_number, combSort, sizeSort")
                Application.DoEvents()
                dt = New ShopSalesReportDAL().GetRecords(strQry.ToString)

                If Len(gstrSelectedAttribute) > 0 Then
                    Application.DoEvents()
                    dt = MergeProductAttribute(dt, "Product_Item_ID", gstrSelectedAttribute)
                End If
                dt.Columns.Remove("Product_Item_ID")
                Application.DoEvents()
                Application.DoEvents()
                grdAllRecords.DataSource = dt
                grdAllRecords.RetrieveStructure()
            End If

            Application.DoEvents()
            ' The discount paths have already shown the no-records message, so here it is shown
            ' only when no discount row was found.
            If dt.Rows.Count > 0 Then
                TabProductRetail.SelectTab(TabPgResult)
            ElseIf dtDiscount.Rows.Count = 0 Then
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
            End If


            ' Runs after the data is bound so formats, alignment, totals and grouping apply to the
            ' columns just retrieved.
            ApplyGridSettings()

            ' The title shows the report date, for example 05/Mar/2024 when dd/MMM/yyyy is used.
            UiCtrlGridBar.txtGridTitle.Text = "Product Price List Report For the Date of ( " & dtpDate.Value.ToString("dd/MMM/yyyy") & " )"
            EndProgressBar(Me)
        Catch ex As Exception
            ' Closes the progress bar before rethrowing so it does not stay open after a failure;
            ' the Finally block restores the cursor on both paths.
            EndProgressBar(Me)
            Throw ex
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Function WhereClause() As String

    End Function


    ''' <summary>
    ''' Load order matters: the security list is read first because ApplySecurity uses it, and the
    ''' configuration setting runs before the template control is configured.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            '' Getting Security Rights for Current User for this Form
            mobjControlList = GetFormSecurityControls(Me.Name)

            '' Configuring Background Color of the User Control ctrlProductSelection
            ctrlProductSelection.ConfigureControl()

            FillCombos()
            SetConfigurationBaseSetting()

            ReSetControls()

            ApplySecurity(EnumDataMode.READ)

            '' For Configuration of Report Template User Control
            UiCtrlReportTemplate.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every activation, so the shop selection on the main window is reset whenever the
    ''' user returns to this form.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ''This is done to set current shop according to user rights
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' All six toolbar buttons, including New, Save and Delete, simply close the form, since the
    ''' report has nothing to edit.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub

#End Region

#Region " Navigation Buttons "

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click

    End Sub
#End Region

#Region " Common Form Control's Events "

    ''' <summary>
    ''' Ctrl+X closes the form, but only when the Exit button is enabled.
    ''' </summary>
    Private Sub frmShopSalesReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub
#End Region

    ''' <summary>
    ''' ShowResult rethrows its errors, and this handler is where they are shown to the user.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly with a null event argument. Columns 1 to 3 are Name, Size and Color;
    ''' with product_code_only TRUE, Size and Color always stay hidden, otherwise they follow the
    ''' checkbox.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            Dim chk As CheckBox
            chk = CType(sender, CheckBox)
            Select Case chk.Name
                Case chkProductDetail.Name
                    ' Before any report has been bound the grid has no root table, so there are no
                    ' columns to change.
                    If Me.grdAllRecords.RootTable Is Nothing Then Exit Sub
                    Me.grdAllRecords.RootTable.Columns(1).Visible = chk.Checked
                    If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                        Me.grdAllRecords.RootTable.Columns(2).Visible = False
                        Me.grdAllRecords.RootTable.Columns(3).Visible = False

                    Else
                        Me.grdAllRecords.RootTable.Columns(2).Visible = chk.Checked
                        Me.grdAllRecords.RootTable.Columns(3).Visible = chk.Checked

                    End If

            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub txtProductNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub txtSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub txtColor_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Choosing the first template entry restores the default state: the detail checkbox from
    ''' configuration and the report date from the server clock.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate.SelectIndexChange
        Try
            If UiCtrlReportTemplate.cmbTemplate.SelectedIndex = 0 Then
                chkProductDetail.Checked = IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")), True, False)
                dtpDate.Value = CBOCollectionDAL.GetServerDateTime
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
