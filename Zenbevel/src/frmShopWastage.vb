' Builds a shop wastage report from list selections and shows it in a grid. Selecting line items
' fills the product, size and color lists from cached tables. The Generate button then picks one
' of four SQL queries (detail or summary, full product code or product number only) and fills them
' with the selected IDs. It runs the query through DALReports, rebinds grdAllRecords to the result
' and formats its columns by position in ApplyGridSettings. Load must assign mobjControlList
' before ApplySecurity reads it. Saved report templates restore the same selections in dependency
' order.
Imports DAL.clsDALUtility
Imports DAL
Imports Utility.Utility
Public Class frmShopWastage
    Implements IGeneral

#Region "Enumerations"
    ''' <summary>
    ''' Column positions of the detail query's SELECT list: shop_name, ProductCode, field_name,
    ''' Dated, qty, wastagetype, Comments. The grid builds its columns from the result, so these
    ''' values index them and must keep the SELECT order.
    ''' </summary>
    Private Enum GridCol
        colShopName
        colProductCode
        colFieldName
        colDated
        colQuantity
        ColWastageType
        ColComments
    End Enum
    ''' <summary>
    ''' Column positions of the summary query, which has no Dated or Comments column. Quantity is
    ''' therefore at index 3 here but at index 4 in GridCol.
    ''' </summary>
    Private Enum GridColSummary
        colShopName
        colProductCode
        colFieldName
        colQuantity
        ColWastageType
    End Enum
#End Region


    ''' <summary>
    ''' Security control names returned by GetFormSecurityControls in Load. ApplySecurity treats a
    ''' missing key as no permission for that grid bar button.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Holds the last report result. Each Generate click replaces it, and it is bound to
    ''' grdAllRecords.
    ''' </summary>
    Dim ObjResult As New DataTable
#Region "Functions"
    ''' <summary>
    ''' Formats grid columns by index, so it must run after RetrieveStructure has built the columns
    ''' for the current result. Only the block for the checked option runs, because the detail and
    ''' summary layouts differ in count and order.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        If optDetailReport.Checked = True Then
            grdAllRecords.RootTable.Columns(GridCol.colShopName).FormatString = ""
            grdAllRecords.RootTable.Columns(GridCol.colProductCode).FormatString = ""
            grdAllRecords.RootTable.Columns(GridCol.colFieldName).FormatString = ""
            grdAllRecords.RootTable.Columns(GridCol.colDated).FormatString = ""
            ' Quantity shows gintQtyRound decimal places. For example, gintQtyRound = 2 gives
            ' "###,###,##0.00", so 1234.5 shows as 1,234.50, and 0 gives "###,###,##0", so it
            ' shows as 1,235.
            grdAllRecords.RootTable.Columns(GridCol.colQuantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(GridCol.colQuantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(GridCol.ColWastageType).FormatString = ""
            grdAllRecords.RootTable.Columns(GridCol.ColComments).FormatString = ""
            grdAllRecords.RootTable.Columns(GridCol.colQuantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            ' Sum gives the quantity column a total row, which is shown with the TotalFormatString
            ' set above.
            grdAllRecords.RootTable.Columns(GridCol.colQuantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(GridCol.colShopName).Caption = "Shop Name"
            grdAllRecords.RootTable.Columns(GridCol.colProductCode).Caption = "Product Code"
            grdAllRecords.RootTable.Columns(GridCol.colFieldName).Caption = "Color"
            grdAllRecords.RootTable.Columns(GridCol.colDated).Caption = "Dated"
            grdAllRecords.RootTable.Columns(GridCol.colQuantity).Caption = "Quantity"
            grdAllRecords.RootTable.Columns(GridCol.ColWastageType).Caption = "Wastage Type"
            grdAllRecords.RootTable.Columns(GridCol.ColComments).Caption = "Comments"
        End If
        If optSummaryReport.Checked = True Then
            grdAllRecords.RootTable.Columns(GridColSummary.colShopName).FormatString = ""
            grdAllRecords.RootTable.Columns(GridColSummary.colProductCode).FormatString = ""
            grdAllRecords.RootTable.Columns(GridColSummary.colFieldName).FormatString = ""
            grdAllRecords.RootTable.Columns(GridColSummary.colQuantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(GridColSummary.colQuantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(GridColSummary.ColWastageType).FormatString = ""
            grdAllRecords.RootTable.Columns(GridColSummary.colQuantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(GridColSummary.colShopName).Caption = "Shop Name"
            grdAllRecords.RootTable.Columns(GridColSummary.colProductCode).Caption = "Product Code"
            grdAllRecords.RootTable.Columns(GridColSummary.colFieldName).Caption = "Color"
            grdAllRecords.RootTable.Columns(GridColSummary.colQuantity).Caption = "Quanity"
            grdAllRecords.RootTable.Columns(GridColSummary.ColWastageType).Caption = "Wastage Type"
        End If
        ' Color sits at index 2 in both layouts, so the GridCol index hides the right column for
        ' either report. This check matches "True" exactly, while SetConfigurationBaseSetting
        ' compares case-insensitively.
        If GetSystemConfigurationValue("product_code_only") = "True" Then
            grdAllRecords.RootTable.Columns(GridCol.colFieldName).Visible = False
        Else
            grdAllRecords.RootTable.Columns(GridCol.colFieldName).Visible = True
        End If
        ' Runs after the fixed captions above, so whatever it sets for this form's grid is applied
        ' last.
        ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

    End Sub
    ''' <summary>
    ''' Reports only read data, so every data-entry button is disabled whatever Mode is passed, and
    ''' navigation is forced to View. Export and print stay enabled only when their names appear in
    ''' mobjControlList.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.View)

            Me.grdAllRecords.Enabled = True
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            ' Passes the error back to the caller; Load catches it and shows the message.
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Works on a copy of the cached line items table, so the added column and removed row do not
    ''' change the shared cache. If that table has no rows, dt.Rows(0) throws and the catch shows
    ''' the message.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dt As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.htLineItems.ToString), DataTable).Copy

            ' Expression column for display. For example, Product Code "P100" and Line Item Name
            ' "Shirts" give "(P100)   Shirts".
            dt.Columns.Add("Name", GetType(String), "'(' + [Product Code] + ')   ' + [Line Item Name]")
            ' Drops the placeholder first row used by ordinary combos, which has no meaning in a
            ' multi-select list.
            If dt.Rows(0)("Line Item Name") = gstrComboZeroIndexString Then
                dt.Rows.RemoveAt(0)
            End If
            Dim dv As DataView = dt.DefaultView

            dv.Sort = "[Sort Order], Name"

            lstLineItems.ListItem.DisplayMember = dt.Columns("Name").ColumnName
            lstLineItems.ListItem.ValueMember = dt.Columns("Line Item ID").ColumnName
            lstLineItems.ListItem.DataSource = dv
            ' Starts with nothing selected, so no products, sizes or colors load until the user
            ' picks a line item.
            lstLineItems.ListItem.SelectedIndex = -1
            ' Load sets WhichHelp and calls ConfigureControl again, so the shop list's final setup
            ' happens there.
            lstShopInfo.ShowMagnifierButton = True

            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    ''' <summary>
    ''' Load calls this after FillCombos. In a product-code-only setup, size and color are preset to
    ''' the first entry and hidden from the user.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        ' If product code setup then set size of 0 index as selected
        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
            Me.lstSizes.ListItem.SelectedIndex = 0
            Me.lstColors.ListItem.SelectedIndex = 0
            'Then hide size and color combos
            Me.lstColors.Visible = False
            Me.lstSizes.Visible = False

        End If

    End Sub
    ''' <summary>
    ''' Only View mode is handled; for other modes the buttons are left as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region



    ''' <summary>
    ''' KeyPreview, set in Load, lets the form see Ctrl+X before the focused control does. Closing
    ''' is allowed only while Exit is enabled.
    ''' </summary>
    Private Sub frmShopWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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

    ''' <summary>
    ''' Order matters: mobjControlList must be set before ApplySecurity reads it, and FillCombos
    ''' runs before SetConfigurationBaseSetting. WhichHelp is set before the last ConfigureControl
    ''' on the shop list.
    ''' </summary>
    Private Sub frmShopWastage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True

            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            cmbSummaries.AccessibleDescription = "Text"
            UiCtrlReportTemplate1.ConfigureControl()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.View)
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' e.IDs is placed inside SQL-style IN (...) filters, so it is a comma-separated list of line
    ''' item IDs. The product list is replaced only when GetProducts returns rows; otherwise the
    ''' previous list stays.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstLineItems.SelectedIndexChaned
        Try
            Dim dt As DataTable
            If lstLineItems.ListItem.SelectedItems.Count > 0 Then
                Dim objDal As New DAL.PeriodicSalesReportWithSalesTaxDAL
                Dim objTable As New DataTable
                objTable = objDal.GetProducts(e.IDs)

                If objTable.Rows.Count > 0 Then
                    lstProducts.ListItem.DisplayMember = "Product Name"
                    lstProducts.ListItem.ValueMember = "Product ID"
                    lstProducts.ListItem.DataSource = objTable
                    lstProducts.ListItem.SelectedIndex = -1
                End If
                ' Sizes come from a copy of the cached sizes table with its placeholder row
                ' removed, filtered to the chosen line items.
                dt = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.htSizes.ToString), DataTable).Copy

                If dt.Rows(0)("Size Name") = gstrComboZeroIndexString Then
                    dt.Rows.RemoveAt(0)
                End If
                ' Cleared before filtering, so the size list ends up empty when no size belongs to
                ' the chosen line items.
                lstSizes.ListItem.DataSource = Nothing
                Dim dv As DataView = GetFilterDataFromDataTable(dt, " [Line Item ID] in (" & e.IDs & ")", "")


                If Not dv Is Nothing AndAlso dv.Count > 0 Then

                    lstSizes.ListItem.DisplayMember = dv.Table.Columns("Size Name").ColumnName()
                    lstSizes.ListItem.ValueMember = dv.Table.Columns("Size ID").ColumnName()
                    lstSizes.ListItem.DataSource = dv
                    lstSizes.ListItem.SelectedIndex = -1

                End If
                ' Colors follow the same copy, strip, clear and filter steps as sizes, using the
                ' combination cache.
                dt = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.htCombinitions.ToString), DataTable).Copy
                If dt.Rows(0)("Combinition Name") = gstrComboZeroIndexString Then
                    dt.Rows.RemoveAt(0)
                End If

                lstColors.ListItem.DataSource = Nothing
                dv = GetFilterDataFromDataTable(dt, " [Line Item ID] in (" & e.IDs & ")", "")
                ' dv.Count is used as a Boolean here, so any nonzero count binds the list.
                If Not dv Is Nothing AndAlso dv.Count Then
                    lstColors.ListItem.DisplayMember = dv.Table.Columns("Combinition Name").ColumnName()
                    lstColors.ListItem.ValueMember = dv.Table.Columns("Combinition ID").ColumnName()
                    lstColors.ListItem.DataSource = dv
                    lstColors.ListItem.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopWastage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    ''' <summary>
    ''' Every data-entry button and Exit share this handler, and each of them closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the selections in order (line items, products, then sizes unless
    ''' product-code-only), stopping at the first gap and focusing that list. It then builds QRY
    ''' from the checked report option and the product_code_only setting and binds the result to the
    ''' grid.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        ''Variables
        Dim objDALReports As DALReports
        Dim QRY As String = ""
        ''Validations
        If (lstLineItems.ListItem.SelectedItems.Count = 0) Then
            ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
            lstLineItems.Focus()
            Exit Sub
        End If

        If (lstProducts.ListItem.SelectedItems.Count = 0) Then
            ShowValidationMessage(GetMessageString("gMsgNoProductSelected"))
            lstProducts.Focus()
            Exit Sub
        End If
        ' The configuration string is compared with a Boolean through VB conversion, so sizes are
        ' required only when the setting reads as false.
        If GetSystemConfigurationValue("product_code_only") = False Then
            If (lstSizes.ListItem.SelectedItems.Count = 0) Then
                ShowValidationMessage(GetMessageString("gMsgProductSizeValidation"))
                lstSizes.Focus()
                Exit Sub
            End If
        End If
        ''Progress bar
        ShowProgressBar("", Me)
        Try
            ' The DoEvents calls throughout let the progress bar and form repaint while the query
            ' runs on the UI thread.
            Application.DoEvents()

            ''Calculation Physical Inventory
            If optDetailReport.Checked = True Then
                ' In product-code-only mode, ProductCode is the product number alone, and the size
                ' and shop filters are added only when something is selected.
                If GetSystemConfigurationValue("product_code_only") Then
                    Application.DoEvents()
                    ' The wastage type filter maps the cmbSummaries text: "Physical Inventory
                    ' Wastage" gives 'PhyInv Wastage', and any other text gives 'STR Wastage'.
                    ' Color IDs filter only when at least one color is selected.
                    QRY = " SELECT tblDefShops.shop_name, tblDefProducts.Product_number AS ProductCode," & _
                          " tblDefCombinitions.field_name, tblShopWastageDetails.Dated," & _
                          " ROUND(tblShopWastageDetails.Qty, 0)  AS qty, tblDefWastages.field_name AS wastagetype," & _
                          " tblShopWastageDetails.Comments" & _
                          " FROM tblDefCombinitions INNER JOIN " & _
                          " tblShopWastageDetails INNER JOIN tblDefWastages ON tblShopWastageDetails.wastage_id = tblDefWastages.wastage_id INNER JOIN" & _
                          " tblDefShops ON tblShopWastageDetails.Shop_ID = tblDefShops.shop_id INNER JOIN" & _
                          " tblProductItem ON tblShopWastageDetails.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN" & _
                          " tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN" & _
                          " tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN" & _
                          " tblDefLineItems ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id AND" & _
                          " tblDefLineItems.line_item_id = tblDefSizes.line_item_id ON " & _
                          " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID" & _
                          " WHERE (tblProductItem.Product_ID IN (" & lstProducts.SelectedIDs & " )) " & _
                          IIf(lstSizes.SelectedIDs.Trim <> "", " AND tblProductItem.Size_ID IN (" & lstSizes.SelectedIDs & ")", "") & _
                          IIf(lstShopInfo.SelectedIDs.Trim <> "", " AND tblShopWastageDetails.Shop_ID IN (" & lstShopInfo.SelectedIDs & ")", "") & _
                          " AND (tblDefLineItems.line_item_id IN (" & lstLineItems.SelectedIDs & " )) AND (tblDefWastages.field_name = '" & IIf(Me.cmbSummaries.Text = "Physical Inventory Wastage", "PhyInv Wastage", "STR Wastage") & "') " & _
                          IIf(lstColors.SelectedIDs.Length > 0, " AND tblProductItem.Combinition_id IN (" & lstColors.SelectedIDs & ")", "") & _
                          " ORDER BY tblDefShops.shop_name, tblShopWastageDetails.Dated, tblDefProducts.sort_order, ProductCode, tblDefSizes.sort_order, tblDefSizes.field_code "

                Else
                    Application.DoEvents()
                    ' ProductCode here joins product number, size code and colour code. For example,
                    ' "P100", "M" and "RD" give "P100-M-RD". In this branch, sizes are always part
                    ' of the WHERE clause, and shops are added only when some are selected.
                    QRY = "  SELECT tblDefShops.shop_name, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' +" & _
                          "   tblDefCombinitions.field_code AS ProductCode, tblDefCombinitions.field_name, tblShopWastageDetails.Dated," & _
                          "   ROUND(tblShopWastageDetails.Qty, 0) AS qty, tblDefWastages.field_name AS wastagetype, tblShopWastageDetails.Comments" & _
                          "   FROM tblDefCombinitions LEFT OUTER JOIN" & _
                          " tblShopWastageDetails INNER JOIN tblDefWastages ON tblShopWastageDetails.wastage_id = tblDefWastages.wastage_id INNER JOIN" & _
                          " tblDefShops ON tblShopWastageDetails.Shop_ID = tblDefShops.shop_id INNER JOIN" & _
                          " tblProductItem ON tblShopWastageDetails.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN" & _
                          " tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN" & _
                          " tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN" & _
                          " tblDefLineItems ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id AND" & _
                          " tblDefLineItems.line_item_id = tblDefSizes.line_item_id ON" & _
                          " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID" & _
                          "   WHERE (tblProductItem.Product_ID IN (" & lstProducts.SelectedIDs & " )) AND " & _
                          "  (tblProductItem.Size_ID IN  (" & lstSizes.SelectedIDs & " )) AND " & _
                          IIf(lstShopInfo.SelectedIDs.Trim <> "", "  (tblShopWastageDetails.Shop_ID IN (" & lstShopInfo.SelectedIDs & " )) AND ", "") & _
                          "  (tblDefLineItems.line_item_id IN (" & lstLineItems.SelectedIDs & ")) AND " & _
                          "  (tblDefWastages.field_name = '" & IIf(Me.cmbSummaries.Text = "Physical Inventory Wastage", "PhyInv Wastage", "STR Wastage") & "') " & _
                          IIf(lstColors.SelectedIDs.Length > 0, " AND tblProductItem.Combinition_id IN (" & lstColors.SelectedIDs & ")", "") & _
                          "  ORDER BY tblDefShops.shop_name, tblShopWastageDetails.Dated, tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code "
                End If
            End If
            Application.DoEvents()

            If optSummaryReport.Checked = True Then
                Application.DoEvents()
                If GetSystemConfigurationValue("product_code_only") Then
                    Application.DoEvents()
                    ' Summary rows sum quantities that were each rounded first, grouped by shop,
                    ' product number, color name and wastage type, so dates and sizes fold into
                    ' one row. For example, 2.4 and 2.4 round to 2 and 2, giving 4, not the 5 that
                    ' rounding the raw total 4.8 would give.
                    QRY = " SELECT tblDefShops.shop_name, tblDefProducts.Product_number AS ProductCode, tblDefCombinitions.field_name, SUM(ROUND(tblShopWastageDetails.Qty, 0)) AS qty, tblDefWastages.field_name AS wastagetype " & _
                          " FROM tblDefCombinitions INNER JOIN" & _
                          " tblShopWastageDetails INNER JOIN tblDefWastages ON tblShopWastageDetails.wastage_id = tblDefWastages.wastage_id INNER JOIN" & _
                          " tblDefShops ON tblShopWastageDetails.Shop_ID = tblDefShops.shop_id INNER JOIN" & _
                          " tblProductItem ON tblShopWastageDetails.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                          " tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN" & _
                          " tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                          " tblDefLineItems ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id AND" & _
                          " tblDefLineItems.line_item_id = tblDefSizes.line_item_id ON" & _
                          " tblDefCombinitions.combinition_id = tblProductItem.Combinition_id " & _
                          " WHERE (tblProductItem.Product_ID IN (" & lstProducts.SelectedIDs & "))" & _
                            IIf(lstSizes.SelectedIDs.Trim() <> "", " AND tblProductItem.Size_ID IN (" & lstSizes.SelectedIDs & ")", "") & _
                            IIf(lstShopInfo.SelectedIDs.Trim <> "", " AND tblShopWastageDetails.Shop_ID IN (" & lstShopInfo.SelectedIDs & ")", "") & _
                            " AND " & _
                            " (tblDefLineItems.line_item_id IN (" & lstLineItems.SelectedIDs & ")) AND (tblDefWastages.field_name = '" & IIf(Me.cmbSummaries.Text = "Physical Inventory Wastage", "PhyInv Wastage", "STR Wastage") & "') " & _
                            IIf(lstColors.SelectedIDs.Length > 0, " AND tblProductItem.Combinition_id IN (" & lstColors.SelectedIDs & ")", "") & _
                            " GROUP BY tblDefShops.shop_name, tblDefProducts.Product_number, tblDefCombinitions.field_name, tblDefWastages.field_name " & _
                            " ORDER BY tblDefShops.shop_name, ProductCode "
                Else
                    Application.DoEvents()
                    ' ProductCode is the product, size and color codes joined with dashes. The
                    ' GROUP BY repeats that expression because a SELECT alias cannot be used
                    ' there, while ORDER BY can use the alias.
                    QRY = " SELECT tblDefShops.shop_name, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
                          " tblDefCombinitions.field_name, SUM(ROUND(tblShopWastageDetails.Qty, 0)) AS qty, tblDefWastages.field_name AS wastagetype" & _
                          " FROM tblDefCombinitions INNER JOIN " & _
                          " tblShopWastageDetails INNER JOIN tblDefWastages ON tblShopWastageDetails.wastage_id = tblDefWastages.wastage_id INNER JOIN" & _
                          " tblDefShops ON tblShopWastageDetails.Shop_ID = tblDefShops.shop_id INNER JOIN " & _
                          " tblProductItem ON tblShopWastageDetails.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN" & _
                          " tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN" & _
                          " tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                          " tblDefLineItems ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id AND" & _
                          " tblDefLineItems.line_item_id = tblDefSizes.line_item_id ON" & _
                          " tblDefCombinitions.combinition_id = tblProductItem.Combinition_id " & _
                          " WHERE (tblProductItem.Product_ID IN (" & lstProducts.SelectedIDs & " )) AND " & _
                          " (tblProductItem.Size_ID IN (" & lstSizes.SelectedIDs & ")) AND " & _
                          IIf(lstShopInfo.SelectedIDs.Trim <> "", "(tblShopWastageDetails.Shop_ID IN (" & lstShopInfo.SelectedIDs & ")) AND ", "") & _
                          "(tblDefLineItems.line_item_id IN (" & lstLineItems.SelectedIDs & "))" & _
                          " AND (tblDefWastages.field_name = '" & IIf(Me.cmbSummaries.Text = "Physical Inventory Wastage", "PhyInv Wastage", "STR Wastage") & "') " & _
                            IIf(lstColors.SelectedIDs.Length > 0, " AND tblProductItem.Combinition_id IN (" & lstColors.SelectedIDs & ")", "") & _
                            "  GROUP BY tblDefShops.shop_name, tblDefProducts.Product_number + N'-' + tblDefSizes.field_code + N'-' + tblDefCombinitions.field_code, tblDefCombinitions.field_name, tblDefWastages.field_name" & _
                            " ORDER BY tblDefShops.shop_name, ProductCode "
                End If

            End If

            ''
            objDALReports = New DALReports
            Application.DoEvents()
            Application.DoEvents()
            ' Runs the chosen query and replaces the previous result.
            ObjResult = objDALReports.GetDataTable(QRY)

            Application.DoEvents()
            ''Now populate the grid
            Application.DoEvents()
            ' The structure is cleared and retrieved again because the detail result has seven
            ' columns and the summary result five. ApplyGridSettings depends on the new column
            ' order.
            grdAllRecords.ClearStructure()
            grdAllRecords.DataSource = ObjResult
            ''Apply Grid Settings for Template Reports
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.RetrieveStructure()
            ''Apply Grid Settings
            Application.DoEvents()
            ApplyGridSettings()
            ' The records tab is opened only when the query returned rows. The progress bar is
            ' ended on every path, including the catch.
            If grdAllRecords.RowCount > 0 Then
                TabGRN.SelectTab(TabpgRecords)
                EndProgressBar(Me)
            Else
                EndProgressBar(Me)
                ShowValidationMessage(GetMessageString("gMsgNoDataFound"))
            End If
        Catch ex As Exception
            EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    Private Sub TabGRN_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabGRN.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Works with btnGenerateReport_Click: while the grid is empty, a tab change made while the
    ''' records page is SelectedTab is cancelled.
    ''' </summary>
    Private Sub TabGRN_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabGRN.Selecting
        If Me.TabGRN.SelectedTab.Name = TabpgRecords.Name Then
            If grdAllRecords.RowCount <= 0 Then
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Template index 0 is the blank template and resets to the first summary type, the detail
    ''' option and the first line item. Other templates restore values from tbl, whose Rows.Find
    ''' looks rows up by control name. A missing row makes Find return Nothing, the lookup throws,
    ''' and the catch shows the message.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then 'Blank Template
                Me.cmbSummaries.SelectedIndex = 0
                optDetailReport.Checked = True
                lstLineItems.DeSelect()
                lstLineItems.ListItem.SelectedIndex = 0
            Else
                Me.cmbSummaries.Text = tbl.Rows.Find(Me.cmbSummaries.Name)("Key_Values")
                ' Options are stored as the text "True". Detail is checked last, so if both are
                ' stored as true, detail wins.
                If tbl.Rows.Find(optSummaryReport.Name)("Key_Values") = "True" Then
                    optSummaryReport.Checked = True
                End If
                If tbl.Rows.Find(optDetailReport.Name)("Key_Values") = "True" Then
                    optDetailReport.Checked = True
                End If
                ' Line items are restored first, because the product, size and color lists are
                ' filled from the line item selection.
                lstLineItems.SelectItemsByIDs(tbl.Rows.Find(lstLineItems.Name)("Key_Values"))
                lstProducts.SelectItemsByIDs(tbl.Rows.Find(lstProducts.Name)("Key_Values"))
                lstSizes.SelectItemsByIDs(tbl.Rows.Find(lstSizes.Name)("Key_Values"))
                lstColors.SelectItemsByIDs(tbl.Rows.Find(lstColors.Name)("Key_Values"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the line item, product and size matching the product code control, after clearing
    ''' earlier choices in those three lists; colors are not touched. SelectionMode is set to One
    ''' while each SelectedValue is assigned, then set back to MultiSimple. The Finally block
    ''' restores the cursor even when an assignment fails.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.lstLineItems.DeSelect()
            Me.lstProducts.DeSelect()
            Me.lstSizes.DeSelect()
            lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstProducts.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstSizes.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstLineItems.ListItem.SelectedValue = UiCtrlProductCode1.LineItemID
            lstProducts.ListItem.SelectedValue = UiCtrlProductCode1.ProductID
            lstSizes.ListItem.SelectedValue = UiCtrlProductCode1.SizeID
            lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            lstProducts.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            lstSizes.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            Me.Cursor = Cursors.Arrow

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

            Me.Cursor = Cursors.Arrow
        End Try
    End Sub
End Class
