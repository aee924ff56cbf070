Imports Utility.Utility
Imports DAL
Imports System.Text
Imports System.Drawing.Printing

''' <summary>
''' Windows Forms report screen that gathers a date range, shops and a product selection, builds a
''' sales query, pivots sizes into columns and shows the result in a Janus GridEX grid. The IGeneral
''' interface forces the form to provide every member, but only some of them do anything here.
''' </summary>
Public Class frmSalesAnalysisReport
    Implements IGeneral

#Region "Member VariableTypoDeclarations"
    ''' <summary>
    ''' Names of the controls the current user may use on this form. Load fills it from
    ''' GetFormSecurityControls, and ApplySecurity reads it, so Load must run before ApplySecurity.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
    Private strSalePersonIDs As String = String.Empty
    ''' <summary>
    ''' Column count of the pivoted report, taken in ShowResult before any attribute merge and then
    ''' reduced by one. ApplyGridSettings uses it as the exclusive upper bound of the quantity and
    ''' value columns, so it must be set before ApplyGridSettings runs.
    ''' </summary>
    Private intColCount As Int32
#End Region

#Region "Interface Function Implementation"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        'Don't Delete,
        'THis function is here only to Compile, because it is defined in interface
        'For actual implementation see functions defined below this interface implementations
    End Sub
    ''' <summary>
    ''' Sets up the shop list with its magnifier and reset-all buttons and the shop search help.
    ''' ConfigureControl runs after those properties are set so it can pick them up, and
    ''' proEnableShops then runs on the configured list.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            proEnableShops(lstShopInfo)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        'Don't Delete,
        'THis function is here only to Compile, because it is defined in interface
        'For actual implementation see functions defined below this interface implementations
    End Sub
    ''' <summary>
    ''' Runs after the grid has rebuilt its columns from the report table. It adds sums and number
    ''' formats to the quantity and value columns and groups rows by the selected product
    ''' attributes. Any failure, such as a missing column name, is shown as a message instead of
    ''' being thrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim count As Integer
            Dim jResult As Janus.Windows.GridEX.GridEXGroup
            Dim arrStr() As String
            Dim colIndex As Integer
            '----------------------------------------------------------------------
            grdAllRecords.RootTable.Columns("Total Sales").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns("Total Qty").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(0).Caption = "Product Code"
            grdAllRecords.RootTable.Columns(1).Caption = "Product Name"
            grdAllRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            ' Moves the current row to the first record only when rows exist, because setting Row
            ' on an empty grid has no row to select.
            If grdAllRecords.RowCount > 0 Then
                grdAllRecords.Row = 0
            End If
            ' Turning the options back on raises optQty_CheckedChanged only when a box was
            ' unchecked, which makes columns hidden during the last report visible again. The
            ' stock options are shown and checked only when the stock box is ticked.
            optQty.Checked = True
            optValue.Checked = True
            If chkStock.Checked Then
                optStkQty.Visible = True
                optStkValue.Visible = True
                optStkQty.Checked = True
                optStkValue.Checked = True
            Else
                optStkQty.Visible = False
                optStkValue.Visible = False
                optStkQty.Checked = False
                optStkValue.Checked = False
            End If
            '----------------------------------------------------------------------
            Dim nIndex As Integer = If(Not chkColorDetail.Checked, 2, 3)
            ' Columns before nIndex are descriptive: code and name, plus color when color detail
            ' is on, so the first data column is 2 or 3. Every later column up to intColCount - 1
            ' is summed and right-aligned.
            For count = nIndex To intColCount - 1 Step 1
                grdAllRecords.RootTable.Columns(count).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(count).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            Next
            '----------------------------------------------------------------------
            If grdAllRecords.RootTable.Columns.Count >= intColCount Then
                'Qty Column
                For count = nIndex To intColCount - 1 Step 2
                    ' Quantity and value columns alternate from nIndex, so stepping by 2 reaches
                    ' every quantity column. With stock, the groups of four (sales qty, sales
                    ' value, closing qty, closing value) still alternate, so closing quantities
                    ' get this format too. With gintQtyRound = 2 the format is "###,###,##0.00",
                    ' and 1234.5 shows as 1,234.50. With 0 no decimals show.
                    grdAllRecords.RootTable.Columns(count).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                    grdAllRecords.RootTable.Columns(count).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                Next
            End If
            '----------------------------------------------------------------------
            If grdAllRecords.RootTable.Columns.Count >= intColCount Then
                'Value colums
                For count = nIndex + 1 To intColCount - 1 Step 2
                    ' Value columns start one after nIndex and also step by 2, using the amount
                    ' rounding setting in the same way as the quantity format above.
                    grdAllRecords.RootTable.Columns(count).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                    grdAllRecords.RootTable.Columns(count).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                Next
            End If

            ' The last column lies outside the intColCount range, because intColCount was reduced
            ' by one in ShowResult. It is therefore aligned and formatted as an amount here on its
            ' own.
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))

            ' Grouping applies only in color-detail mode. gstrSelectedAttribute is a
            ' comma-separated list of column names. Each name becomes a group level in list order
            ' and its column is hidden while grouped. An empty list clears any grouping left from
            ' an earlier run.
            If chkColorDetail.Checked = True Then
                If Len(gstrSelectedAttribute) > 0 Then
                    grdAllRecords.RootTable.Groups.Clear()

                    arrStr = gstrSelectedAttribute.Split(",")

                    For colIndex = 0 To arrStr.Length - 1
                        ' Each name in the list must match a grid column exactly, because the
                        ' lookup is by name. These columns exist only when MergeProductAttribute
                        ' added them in ShowResult.
                        jResult = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(arrStr(colIndex).ToString))
                        jResult.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.Groups.Add(jResult)
                        grdAllRecords.RootTable.Columns(arrStr(colIndex).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                    Next
                Else
                    grdAllRecords.RootTable.Groups.Clear()
                End If
            End If

            ' Called last, after the columns, formats and groups are in place.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            '----------------------------------------------------------------------

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' When the Product_Detail setting is "1" the shop group box is hidden. In both cases the first
    ''' shop entry is selected, so IsValidate's check for a selected shop can pass even when the box
    ''' is hidden.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            If GetSystemConfigurationValue("Product_Detail") = "1" Then
                grpShopInfo.Visible = False
                lstShopInfo.ListItem.SelectedIndex = 0
            Else
                grpShopInfo.Visible = True
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' AddNew and View disable all four navigation buttons and Edit enables them. ApplySecurity
    ''' always passes View, so on this report they stay disabled.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.AddNew Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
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
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The data-entry buttons are always disabled because the form is read-only. Export and print
    ''' stay enabled only when their names appear in mobjControlList. Indexing the list needs Load
    ''' to have filled it first.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.Utility.EnumDataMode.View)
            grdAllRecords.Enabled = True

            ' NameValueCollection returns Nothing for a key it does not hold, and that missing key
            ' is what marks a button as not allowed.
            If (mobjControlList("btnExport")) Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If (mobjControlList("btnPrint")) Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first failure. That control gets focus
    ''' and the method returns False; True is returned only when all three checks pass.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' At least one line item must be selected. ShowResult also builds the size query from
            ' these line item IDs.
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False

            End If
            ' Compares the full picker values. Equal dates are allowed, which gives a single-day
            ' report.
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        'Don't Delete,
        'THis function is here only to Compile, because it is defined in interface
        'For actual implementation see functions defined below this interface implementations
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        'Don't Delete,
        'THis function is here only to Compile, because it is defined in interface
        'For actual implementation see functions defined below this interface implementations
    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        'Don't Delete,
        'THis function is here only to Compile, because it is defined in interface
        'For actual implementation see functions defined below this interface implementations
    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        'Don't Delete,
        'THis function is here only to Compile, because it is defined in interface
        'For actual implementation see functions defined below this interface implementations

    End Function

    Private Enum EnumGridDetail
        Shop = 0
        SalesPerson
        SaleDate
        Invoice
        ProductCode
        ProductName
        Size
        Colour
        Quantity
        Sales
        Discount
        CustDiscount
        MktDiscount
        AdjDiscount
        NetSales
    End Enum

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Main report pipeline. It validates the inputs, builds and runs the sales query, optionally
    ''' fetches closing stock, loads the size list, and pivots sizes into columns through
    ''' MakeSizeAsColumn. It then merges product attributes, drops rows whose figures are all zero,
    ''' binds the grid and calls ApplyGridSettings. Errors are thrown again to
    ''' btnGenerateReport_Click after the progress bar and cursor are restored.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim strSelectSalesQry As String
            Dim dtblReport As DataTable
            Dim dtblSize As DataTable
            Dim strux As New StringBuilder
            Dim dalobj As New DALReports
            Dim dtabPivote As DataTable
            Dim dtabStock As DataTable
            Dim intCount As Integer
            Dim stkTypeRefCode As String
            Dim frmObj As frmAttributeSelection

            '-------------------------------------------------------
            If IsValidate(EnumDataMode.View) = False Then
                Exit Sub
            End If
            '-------------------------------------------------------
            Me.Cursor = Cursors.WaitCursor
            dtblReport = New DataTable
            dtabPivote = New DataTable
            '----------------------------------------------------------------------
            If chkColorDetail.Checked = True Then
                If chkProductGroup.Checked = True Then
                    frmObj = New frmAttributeSelection
                    frmObj.ShowInTaskbar = False
                    ApplyStyleSheet(frmObj, Me.Name, "Form")
                    frmObj.ShowDialog()
                    frmObj.Dispose()
                Else
                    gstrSelectedAttribute = ""
                End If
            End If
            '----------------------------------------------------------------------
            ShowProgressBar("", Me)
            Application.DoEvents()
            ' The color branch groups by item variant and left-joins the sales subquery onto every
            ' product item matching the selection. Items with no sales in range still appear, with
            ' Sales forced to 0 by ISNULL. Net sales per line is Sales*Price - (Discount +
            ' Mem_Discount + mark_discount - adjustment_amount). For example, qty 2 at price 100
            ' with a 5-per-unit product discount, no member discount, market 3 and adjustment 1
            ' gives 200 - (10 + 0 + 3 - 1) = 188.
            If chkColorDetail.Checked = True Then
                Application.DoEvents()
                Application.DoEvents()
                '--------------------------------------------------------------------------------
                strSelectSalesQry = "SELECT     TOP 100 PERCENT  Product_number AS Code, item_name [Item Name]," & _
                       "Color, [Size],  SUM((Sales * Price)- ((Discount) + " & _
                       "(Mem_Discount) + (mark_discount) - (adjustment_amount))) AS TotalSales," & _
                       " SUM(Sales) AS TotalSalesQty  , Product_Item_ID" & _
                       " FROM         (SELECT  tblProductItem.Product_Item_ID,   dbo.tblDefProducts.sort_order" & _
                       " AS Product_Sort, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.item_name,   " & _
                       "dbo.tblDefSizes.field_code AS Size, dbo.tblDefCombinitions.field_code AS Color, " & _
                       "dbo.tblDefProducts.item_name AS [Product Name], S.Price,   " & _
                       "ISNULL(S.Sales, 0) AS Sales, S.Discount, S.Mem_Discount, S.mark_discount," & _
                       " S.adjustment_amount, dbo.tblDefSizes.sort_order AS Size_Sort" & _
                       " FROM         dbo.tblDefProducts INNER JOIN" & _
                       "  dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID" & _
                       " INNER JOIN  dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id" & _
                       " INNER JOIN  dbo.tblDefLineItems ON dbo.tblDefProducts.line_item_id =" & _
                       " dbo.tblDefLineItems.line_item_id INNER JOIN  dbo.tblDefCombinitions ON" & _
                       " dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id " & _
                       "left outer JOIN  (SELECT     tblSales.shop_id AS ShopID, (tblSalesLineItems.qty)" & _
                       " AS Sales, tblSalesLineItems.Product_Item_ID,  " & _
                       " (ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0) *" & _
                       " ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Discount, " & _
                       " (ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0) " & _
                       " * ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Mem_Discount,  " & _
                       " (ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0)) AS mark_discount, " & _
                       " (ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0)) AS adjustment_amount,  " & _
                       "tblSalesLineItems.Unit_price AS Price FROM         " & _
                       " tblSales INNER JOIN  tblSalesLineItems ON" & _
                       " tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                       " INNER JOIN  tblProductItem ON tblSalesLineItems.Product_Item_ID =" & _
                       " tblProductItem.Product_Item_ID INNER JOIN  tblDefProducts ON " & _
                       "tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  tblDefCombinitions" & _
                       " ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
                       " WHERE      (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)" & _
                       " BETWEEN '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '"
                ' Dates are compared as yyyy-MM-dd text taken from the first 10 characters of
                ' CONVERT style 120, so the time of day is ignored and both end dates count in
                ' full. An empty shop ID list adds no shop condition.
                strSelectSalesQry &= dtpToDate.Value.ToString("yyyy-MM-dd") & "') " & " " & _
                                     IIf(lstShopInfo.SelectedIDs = "", "", "  AND tblSales.shop_id IN (" & lstShopInfo.SelectedIDs & ") ")
                ' Closes the sales subquery S and joins it on Product_Item_ID. The WHERE clause
                ' and the closing " ) summary " added below still belong to the inner SELECT.
                strSelectSalesQry &= " ) S ON " & _
                                     " dbo.tblProductItem.Product_Item_ID = S.Product_Item_ID "
                '--------------------------------------------------------------------------------

            Else
                ' Without color detail the sales subquery is joined with INNER JOIN, so only items
                ' sold in the range appear. The output has no Color or Product_Item_ID column,
                ' which shifts every later column index down by one.
                Application.DoEvents()
                Application.DoEvents()
                '--------------------------------------------------------------------------------
                strSelectSalesQry = "SELECT     TOP 100 PERCENT Product_number AS Code, item_name [Item Name], " & _
                        " [Size], SUM((Sales * Price)- ((Discount) + " & _
                        "(Mem_Discount) + (mark_discount) - (adjustment_amount))) AS TotalSales," & _
                        " SUM(Sales) AS TotalSalesQty  " & _
                        " FROM         (SELECT     dbo.tblDefProducts.sort_order AS Product_Sort," & _
                        " dbo.tblDefProducts.Product_number, dbo.tblDefProducts.item_name,   " & _
                        "dbo.tblDefSizes.field_code AS Size, dbo.tblDefProducts.item_name AS [Product Name], " & _
                        "S.Price, ISNULL(S.Sales, 0) AS Sales, S.Discount, S.Mem_Discount, S.mark_discount," & _
                        " S.adjustment_amount,   dbo.tblDefSizes.sort_order AS Size_Sort FROM         dbo.tblDefProducts" & _
                        " INNER JOIN  dbo.tblProductItem" & _
                        " ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN  " & _
                        "dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id " & _
                        "INNER JOIN  dbo.tblDefLineItems ON dbo.tblDefProducts.line_item_id = " & _
                        "dbo.tblDefLineItems.line_item_id INNER JOIN  (SELECT     tblSales.shop_id AS ShopID, " & _
                        "(tblSalesLineItems.qty) AS Sales, tblSalesLineItems.Product_Item_ID,   " & _
                        "(ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0) *" & _
                        " ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Discount, " & _
                        " (ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0) " & _
                        " * ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Mem_Discount,   (ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0))" & _
                        " AS mark_discount,  (ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0)) AS adjustment_amount,  " & _
                        "tblSalesLineItems.Unit_price AS Price FROM          tblSales INNER JOIN  tblSalesLineItems ON" & _
                        " tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                        " INNER JOIN  tblProductItem ON tblSalesLineItems.Product_Item_ID =" & _
                        " tblProductItem.Product_Item_ID INNER JOIN  tblDefProducts ON " & _
                        "tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  tblDefCombinitions" & _
                        " ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
                        " WHERE      (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)" & _
                        " BETWEEN '"
                strSelectSalesQry &= dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '"
                strSelectSalesQry &= dtpToDate.Value.ToString("yyyy-MM-dd") & "') " & " " & _
                                    IIf(lstShopInfo.SelectedIDs = "", "", "  AND tblSales.shop_id IN (" & lstShopInfo.SelectedIDs & ") ")
                strSelectSalesQry &= " ) S ON " & _
                                    " dbo.tblProductItem.Product_Item_ID = S.Product_Item_ID  "
                '--------------------------------------------------------------------------------
            End If
            ' The price table is joined only when a starting price is given. The join must come
            ' before the WHERE text appended next, because the selection's conditions can refer to
            ' tblDefProductPrice.
            If ctrlProductSelection.PriceFrom.Trim <> String.Empty Then
                strSelectSalesQry += "  inner join tbldefproductprice on tblproductitem.product_item_id =tbldefproductprice.product_item_id "

            End If
            Application.DoEvents()
            ' The product selection control supplies the filter conditions. Its end_date condition
            ' is removed by exact text match, so any change to how that text is written will stop
            ' the removal.
            strSelectSalesQry += "Where  " & ctrlProductSelection.WhereString.Replace("AND tblDefProductPrice.end_date Is Null", "")
            ' Closes the derived table opened after the outer FROM. The outer query then sums
            ' quantity and net sales per group.
            strSelectSalesQry += " ) summary "

            ' Color detail groups down to each Product_Item_ID, so rows stay per item variant.
            ' That ID is needed by MergeProductAttribute and is removed afterwards.
            If chkColorDetail.Checked = True Then
                strSelectSalesQry &= " GROUP BY Product_number, item_name, [Size], Color, Product_Item_ID" & _
                                     " ORDER BY Product_number, Color, [Size]"
            Else
                strSelectSalesQry &= " GROUP BY Product_number, item_name, [Size] ORDER BY Product_number , [Size]"
            End If

            If dtblReport.Rows.Count > 0 Then dtblReport.Rows.Clear()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' The previous dtblReport is replaced here by a new table from the query, so the
            ' Rows.Clear just above has no lasting effect.
            dtblReport = dalobj.GetDataTable(strSelectSalesQry)

            strSelectSalesQry = ""
            dtabStock = New DataTable
            stkTypeRefCode = "AllShops"
            ' Closing stock is fetched only when the stock box is ticked. The procedure gets the
            ' to-date, the selected shop IDs, the number of selected shops and a mode text.
            If chkStock.Checked = True Then
                If chkColorDetail.Checked Then
                    ' btnGenerateReport_Click rejects stock without color detail, so when
                    ' ShowResult is reached from that button this branch, passing 'AllShops', is
                    ' the one taken.
                    strSelectSalesQry = "Exec SP_Get_ItemClosingBalance_MultipleShops '" & Format(dtpToDate.Value, "yyyy-MM-dd") & "', '" & lstShopInfo.SelectedIDs & "'," & lstShopInfo.ListItem.SelectedItems.Count & ", 'AllShops'"
                Else
                    strSelectSalesQry = "Exec SP_Get_ItemClosingBalance_MultipleShops '" & Format(dtpToDate.Value, "yyyy-MM-dd") & "', '" & lstShopInfo.SelectedIDs & "'," & lstShopInfo.ListItem.SelectedItems.Count & ", 'Color'"
                End If
                If dtabStock.Rows.Count > 0 Then dtabStock.Rows.Clear()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                dtabStock = dalobj.GetDataTable(strSelectSalesQry)
            End If

            strSelectSalesQry = ""
            dtblSize = New DataTable
            ' Size captions for the selected line items, sorted by sort_order and then by code.
            ' They are passed to MakeSizeAsColumn as its last argument.
            strSelectSalesQry = "SELECT     tblDefSizes.field_code, tblDefSizes.sort_order " & _
                                " FROM tblDefSizes Where line_item_id in (" & ctrlProductSelection.lstLineItems.SelectedIDs & ") " & _
                                " ORDER BY tblDefSizes.sort_order, tblDefSizes.field_code "
            dtblSize = dalobj.GetDataTable(strSelectSalesQry)


            Application.DoEvents()
            Application.DoEvents()
            ' Pivots each Size value into its own columns. The numeric argument is 6 in color mode
            ' and 5 otherwise, one more when the Color column is present. The stock table is
            ' passed even when empty, and the flags come from the color and stock boxes.
            dtblReport = dalobj.MakeSizeAsColumn(dtabStock, dtblReport, "Size", IIf(chkColorDetail.Checked = True, 6, 5), "Code", "Color", _
                                                    "TotalSalesQty", "TotalSales", "ClosingQty", "ClosingValue", IIf(chkColorDetail.Checked = True, True, False), _
                                                    IIf(chkStock.Checked = True, True, False), True, True, True, 2, True, True, dtblSize)
            ' Detaching the grid first lets RetrieveStructure below build columns from the new
            ' table instead of keeping the old layout.
            grdAllRecords.DataSource = Nothing
            ' Recorded before the attribute merge and before Product_Item_ID is removed, and then
            ' lowered by one further down. This is the count ApplyGridSettings loops against.
            intColCount = dtblReport.Columns.Count
            If chkColorDetail.Checked = True Then
                If Len(gstrSelectedAttribute) > 0 Then
                    Application.DoEvents()
                    ' Adds the attribute columns named in gstrSelectedAttribute, joined on
                    ' Product_Item_ID. It must run before that column is removed.
                    dtblReport = MergeProductAttribute(dtblReport, "Product_Item_ID", gstrSelectedAttribute)
                End If
                ' Product_Item_ID is dropped in color mode whether or not attributes were merged,
                ' so it never shows in the grid.
                dtblReport.Columns.Remove("Product_Item_ID")
            End If
            ' The single decrement applies in both modes.
            intColCount = intColCount - 1
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Dim strFilterQry As String = ""
            ' Builds a row filter that keeps a row when any numeric column from index 3 is
            ' non-zero. The last two columns are left out, or the last four with stock. For
            ' columns A and B the loop gives " or [A] <> 0  or [B] <> 0 ".
            For intCount = 3 To IIf(chkStock.Checked, dtblReport.Columns.Count - 5, dtblReport.Columns.Count - 3)
                strFilterQry &= " or [" & dtblReport.Columns(intCount).ColumnName.ToString & "] <> 0 "
            Next
            ' Mid from position 4 strips the leading " or", so " or [A] <> 0 " becomes " [A] <> 0
            ' ".
            strFilterQry = Mid(strFilterQry, 4, Len(strFilterQry))
            ' The filtered view is copied into a new table so the grid binds to a table that holds
            ' only the kept rows.
            dtblReport = GetFilterDataFromDataTable(dtblReport, strFilterQry.ToString, "").ToTable

            ' RetrieveStructure rebuilds the grid columns from the bound table. ApplyGridSettings
            ' depends on this by indexing columns by position.
            grdAllRecords.DataSource = dtblReport
            grdAllRecords.RetrieveStructure()
            '--------------------------------------------------------------------
            If Not dtblReport Is Nothing Then
                ' With rows, the result tab is selected before ApplyGridSettings and the title
                ' shows the range in dd/MMM/yyyy form. With no rows, the user gets a not-found
                ' message and the grid stays bound to the empty table.
                If dtblReport.Rows.Count > 0 Then
                    TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    Application.DoEvents()
                    ApplyGridSettings()
                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Sales Analysis Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If
            '--------------------------------------------------------------------
        Catch ex As Exception
            ' Restores the progress bar and cursor before throwing again, so a failed query does
            ' not leave the wait cursor on.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub
#End Region

#Region "FORM EVENTS"
    ''' <summary>
    ''' Runs each time the form becomes active, passing False to SetShopComboOnMDI.
    ''' </summary>
    Private Sub frmSalesAnalysisReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters here. Security names are loaded before ApplySecurity reads them, and the
    ''' shop list is filled before SetConfigurationBaseSetting selects its first entry. The date
    ''' range defaults to one year back from the server date, up to today.
    ''' </summary>
    Private Sub frmSalesAnalysisReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '----------------------------------------------------------------------------------------------------
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            UiCtrlReportTemplate1.ConfigureControl()
            '----------------------------------------------------------------------------------------------------
            FillCombos()
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date.AddYears(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            optQty.Checked = True
            optValue.Checked = True
            If chkStock.Checked Then
                optStkQty.Visible = True
                optStkValue.Visible = True
                optStkQty.Checked = True
                optStkValue.Checked = True
            Else
                optStkQty.Visible = False
                optStkValue.Visible = False
                optStkQty.Checked = False
                optStkValue.Checked = False
            End If
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.View)
            ' KeyPreview lets the form see key presses before the focused control, which the
            ' Ctrl+X handler needs.
            KeyPreview = True
            '----------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Every data-entry button and Exit share this handler, and each one simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, _
                                                                                                    btnNew.Click, _
                                                                                                    btnUpdate.Click, _
                                                                                                    btnCancel.Click, _
                                                                                                    btnDelete.Click, _
                                                                                                    btnExit.Click
        Me.Close()
    End Sub
    Private Sub frmSalesAnalysisReport_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' In VB the = comparison binds tighter than And, so this reads as Control held and the
            ' key being X. The form closes only while Exit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmSalesAnalysisReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Stock figures need the color-detail layout, so the request is refused with a
            ' message.
            If chkStock.Checked = True And chkColorDetail.Checked = False Then
                ShowInformationMessage(GetMessageString("gMessageStockChk"))
                Exit Sub
            End If
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
    End Sub
    ''' <summary>
    ''' Shared by the four column-visibility boxes; they are CheckBoxes despite the opt prefix. The
    ''' sender decides which column series to show or hide. Start indexes follow the pivot layout:
    ''' the first quantity column is 2, or 3 with color. The step is 2 without stock and 4 with
    ''' stock, where each size has quantity, value, closing quantity and closing value.
    ''' </summary>
    Private Sub optQty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optQty.CheckedChanged, optValue.CheckedChanged, optStkValue.CheckedChanged, optStkQty.CheckedChanged
        Dim optBtn As System.Windows.Forms.CheckBox
        Dim ColIndex As Integer
        optBtn = CType(sender, System.Windows.Forms.CheckBox)
        If grdAllRecords.RecordCount > 0 Then
            Select Case optBtn.Name
                Case optQty.Name
                    ' Example with color and stock: quantity columns are 3, 7, 11, and so on, up
                    ' to Columns.Count - 5. Without color or stock and with 10 columns, they are
                    ' 2, 4 and 6, up to index 7.
                    For ColIndex = IIf(chkColorDetail.Checked, 3, 2) To grdAllRecords.RootTable.Columns.Count - IIf(chkStock.Checked = False, 3, 5) Step IIf(chkStock.Checked = False, 2, 4)
                        grdAllRecords.RootTable.Columns(ColIndex).Visible = optQty.Checked
                    Next
                Case optValue.Name
                    For ColIndex = IIf(chkColorDetail.Checked, 4, 3) To grdAllRecords.RootTable.Columns.Count - IIf(chkStock.Checked = False, 3, 5) Step IIf(chkStock.Checked = False, 2, 4)
                        grdAllRecords.RootTable.Columns(ColIndex).Visible = optValue.Checked
                    Next
                Case optStkQty.Name
                    For ColIndex = IIf(chkColorDetail.Checked, 5, 4) To grdAllRecords.RootTable.Columns.Count - IIf(chkStock.Checked = False, 3, 5) Step IIf(chkStock.Checked = False, 2, 4)
                        grdAllRecords.RootTable.Columns(ColIndex).Visible = optStkQty.Checked
                    Next
                Case optStkValue.Name
                    For ColIndex = IIf(chkColorDetail.Checked, 6, 5) To grdAllRecords.RootTable.Columns.Count - IIf(chkStock.Checked = False, 3, 5) Step IIf(chkStock.Checked = False, 2, 4)
                        grdAllRecords.RootTable.Columns(ColIndex).Visible = optStkValue.Checked
                    Next
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Applies a saved report template. Index 0 resets the form to its defaults. Any other entry
    ''' reads each option from tbl by control name, so Rows.Find needs a primary key on tbl.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkColorDetail.Checked = False
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date.AddYears(-1)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                optQty.Checked = True
                optValue.Checked = True
                If chkStock.Checked Then
                    optStkQty.Visible = True
                    optStkValue.Visible = True
                    optStkQty.Checked = True
                    optStkValue.Checked = True
                Else
                    optStkQty.Visible = False
                    optStkValue.Visible = False
                    optStkQty.Checked = False
                    optStkValue.Checked = False
                End If
            Else
                ' Find returns Nothing for a name not in the template, and reading Item then
                ' throws. The catch below shows that error.
                chkColorDetail.Checked = tbl.Rows.Find(chkColorDetail.Name).Item("Key_Values")
                optQty.Checked = tbl.Rows.Find(optQty.Name).Item("Key_Values")
                optValue.Checked = tbl.Rows.Find(optValue.Name).Item("Key_Values")
                If chkStock.Checked Then
                    ' Stock options are restored only when the stock box is already ticked,
                    ' because their columns exist only in stock mode.
                    optStkQty.Checked = tbl.Rows.Find(optStkQty.Name).Item("Key_Values")
                    optStkValue.Checked = tbl.Rows.Find(optStkValue.Name).Item("Key_Values")
                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ticking or unticking stock always turns color detail on, which keeps stock reports in the
    ''' layout btnGenerateReport_Click requires.
    ''' </summary>
    Private Sub chkStock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStock.CheckedChanged
        chkColorDetail.Checked = True
    End Sub

#End Region


End Class
