' Builds a shop-wise sales summary report for a chosen date range, set of shops and set of
' products, and shows it in a grid. Load prepares the security list, the product and shop
' selectors and a default range covering the last 15 days of server time. The Generate button runs
' ShowResult, which validates the inputs, builds a grouped SQL query, binds the resulting
' DataTable to grdAllRecords and then calls ApplyGridSettings to format columns and fill the
' computed ones. The shop list's selection event stores the chosen IDs in strShopIDs, and
' ShowResult reads them later. The checkboxes and the saved report template control which value
' columns are visible.
Imports System.Text
Imports System.Windows.Forms
Imports Utility.Utility
Imports Utility
Imports DAL
Imports Model
Imports C1.Win.C1TrueDBGrid
Imports Janus.Windows.GridEX

''' <summary>
''' The report is read-only, so the IGeneral data-entry members (Save, Update, Delete, FillModel,
''' GetAllRecords and others) have empty bodies and only the setup, security and validation members
''' do any work.
''' </summary>
Public Class rptShopWiseSalesReport
    Implements IGeneral

    ''' <summary>
    ''' Filled in Load from GetFormSecurityControls(Name) before ApplySecurity runs, because
    ''' ApplySecurity calls Item on this collection and would fail on Nothing; a missing key
    ''' disables the matching grid-bar button.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    ''' <summary>
    ''' Set only by the shop list's selection event and spliced directly into a SQL IN(...) list, so
    ''' it must hold a list of IDs that is valid inside IN.
    ''' </summary>
    Dim strShopIDs As String = String.Empty

    ''' <summary>
    ''' Ordinal positions of the 14 columns that ShowResult's SELECT returns, from Shop Name at 0 to
    ''' Total Amount at 13; grid and DataTable columns are reached by these indexes, so the SELECT
    ''' order and this enum must change together.
    ''' </summary>
    Private Enum EnumGridDetail
        Shop
        SalesQty
        SaleValue
        ReturnQty
        ReturnValue
        ProductDiscount
        MemberDiscount
        MarketDiscount
        Adjustment
        TotalDiscount
        NetSales
        NetValue
        SaleTax
        TotalNetValue
    End Enum

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Sets up the shop list with reset-all and magnifier buttons and the shop search help, then
    ''' configures it; this must run before SetConfigurationBaseSetting, which selects the list's
    ''' first item.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            proEnableShops(lstShopInfo)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Must run only after the grid has been bound and RetrieveStructure has been called, since it
    ''' looks up columns by caption and by index and casts DataSource to DataTable.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim intCol As Integer
            ' Starts at 1 so the Shop Name text column (index 0) gets no Sum aggregate or right
            ' alignment; every numeric column is reset first and then given its format below.
            For intCol = 1 To grdAllRecords.RootTable.Columns.Count - 1
                grdAllRecords.RootTable.Columns(intCol).TotalFormatString = ""
                grdAllRecords.RootTable.Columns(intCol).FormatString = ""
                grdAllRecords.RootTable.Columns(intCol).AggregateFunction = AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(intCol).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(intCol).HeaderAlignment = TextAlignment.Center
            Next
            ' New String("0", n) repeats the zero n times, so a quantity rounding of 2 gives
            ' "###,###,##0.00", and 0 gives a whole-number format with no decimal point.
            grdAllRecords.RootTable.Columns("Sales Qty").FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns("Sales Qty").TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns("Return Qty").FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns("Return Qty").TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns("Sales Value").FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Sales Value").TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Return Value").FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Return Value").TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Product Discount").FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Product Discount").TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Member Discount").FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Member Discount").TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            ' This column is reached by index because the query names it "Invoice Discount" and
            ' not by the enum's name.
            grdAllRecords.RootTable.Columns(EnumGridDetail.MarketDiscount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.MarketDiscount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Adj Discount").FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns("Adj Discount").TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.TotalDiscount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.TotalDiscount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.TotalDiscount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.TotalDiscount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.SaleTax).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.SaleTax).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.TotalNetValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.TotalNetValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            ' The query returns zero placeholders for Total Discount, Net Sale, Net Value and
            ' Total Amount; setting Expression turns them into computed columns that ADO.NET
            ' recalculates from each row's other values.
            With CType(grdAllRecords.DataSource, DataTable)
                ' Total Discount = product + member + market discount minus adjustment, with nulls
                ' taken as 0; for example 10 + 5 + 2 - 1 = 16.
                .Columns(EnumGridDetail.TotalDiscount).Expression = "isnull([" & .Columns(EnumGridDetail.ProductDiscount).ColumnName & "],0) + isnull([" & .Columns(EnumGridDetail.MemberDiscount).ColumnName & "],0) + isnull([" & .Columns(EnumGridDetail.MarketDiscount).ColumnName & "],0) - isnull([" & .Columns(EnumGridDetail.Adjustment).ColumnName & "],0)"
                ' Return quantities come back negative from the query, so adding them nets them
                ' off: 100 sold and -8 returned gives a Net Sale of 92.
                .Columns(EnumGridDetail.NetSales).Expression = "isnull([" & .Columns(EnumGridDetail.SalesQty).ColumnName & "],0) + isnull([" & .Columns(EnumGridDetail.ReturnQty).ColumnName & "],0)"
                ' Uses the Total Discount column, which is why that expression is set first: 1000
                ' sales value, -80 return value and 16 discount give a Net Value of 904.
                .Columns(EnumGridDetail.NetValue).Expression = "isnull([" & .Columns(EnumGridDetail.SaleValue).ColumnName & "],0) + isnull([" & .Columns(EnumGridDetail.ReturnValue).ColumnName & "],0)  - isnull([" & .Columns(EnumGridDetail.TotalDiscount).ColumnName & "],0)"
                ' Same as Net Value with Sale Tax added, so the example above with 50 tax gives a
                ' Total Amount of 954.
                .Columns(EnumGridDetail.TotalNetValue).Expression = "isnull([" & .Columns(EnumGridDetail.SaleValue).ColumnName & "],0) + isnull([" & .Columns(EnumGridDetail.ReturnValue).ColumnName & "],0) + isnull([" & .Columns(EnumGridDetail.SaleTax).ColumnName & "],0)  - isnull([" & .Columns(EnumGridDetail.TotalDiscount).ColumnName & "],0)"


            End With

            ' Writes the totals for the three computed columns as text into the total row,
            ' formatted with gintAmountRound decimals and grouped digits.
            grdAllRecords.GetTotalRow().Cells(EnumGridDetail.NetValue).Text = FormatNumber(grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGridDetail.NetValue), AggregateFunction.Sum), gintAmountRound, TriState.False, TriState.False, TriState.True)
            grdAllRecords.GetTotalRow().Cells(EnumGridDetail.NetSales).Text = FormatNumber(grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales), AggregateFunction.Sum), gintAmountRound, TriState.False, TriState.False, TriState.True)
            grdAllRecords.GetTotalRow().Cells(EnumGridDetail.TotalDiscount).Text = FormatNumber(grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGridDetail.TotalDiscount), AggregateFunction.Sum), gintAmountRound, TriState.False, TriState.False, TriState.True)
            ApplyGridCaptions(Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ' Errors are shown and not rethrown, so a formatting failure still leaves the bound
            ' data on screen.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both branches select the first shop in the list, so IsValidate's shop check passes even when
    ''' the Product_Detail setting of "1" hides the shop group.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            If GetSystemConfigurationValue("Product_Detail") = "1" Then
                grpShopInfo.Visible = False
                lstShopInfo.ListItem.SelectedIndex = 0
                Return
            End If
            grpShopInfo.Visible = True
            lstShopInfo.ListItem.SelectedIndex = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Save mode enables the four navigation buttons, None and Update disable them, and any other
    ''' mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.None Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Save Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Update Then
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

    End Sub

    ''' <summary>
    ''' Ignores Mode: all editing buttons and navigation are always disabled, while export and print
    ''' stay enabled only when the security list names them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Update)
            grdAllRecords.Enabled = True
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order (products, then shops, then dates), and the first failure focuses its
    ''' control and returns False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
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
            ' Fixed-width year-month-day strings sort the same way as the dates, and the time part
            ' is dropped, so equal days pass.
            If dtpFromDate.Value.ToString("yyyy-MM-dd") > dtpToDate.Value.ToString("yyyy-MM-dd") Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Precondition: strShopIDs must already hold the selected shop IDs from the list event,
    ''' because the query reads the field and not the list.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim objDs As DataTable
            Dim objsb As New System.Text.StringBuilder
            If IsValidate() = False Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ShowProgressBar("", Me)
            Application.DoEvents()
            ' An inner derived table produces one row per sales line item, and the outer query
            ' sums it per shop name; aliases and order here define the columns EnumGridDetail
            ' indexes.
            objsb.AppendLine(" SELECT DISTINCT sales.shopname [Shop Name], isnull(SUM(sales.salesqty), 0) AS [Sales Qty], isnull(SUM(sales.salesamount), 0) AS [Sales Value], ")
            objsb.AppendLine(" isnull(SUM(sales.returnqty), 0) AS [Return Qty], isnull(SUM(sales.returnamount), 0) AS [Return Value], SUM(sales.Discount) AS [Product Discount],  ")
            objsb.AppendLine(" SUM(sales.Mem_Discount) AS [Member Discount], SUM(sales.mark_discount) AS [Invoice Discount], SUM(sales.adjustment_amount) AS [Adj Discount], convert(numeric(10,5),0) as [Total Discount], ")
            ' The convert(numeric(10,5),0) columns only reserve positions 9, 10, 11 and 13 for the
            ' expressions that ApplyGridSettings adds.
            objsb.AppendLine(" convert(numeric(10,5),0) as [Net Sale],convert(numeric(10,5),0) as [Net Value],Sum([Sale Tax]) as [Sale Tax], convert(numeric(10,5),0) as [Total Amount] FROM         (SELECT     tblsales.sale_id, tblSales.shop_id, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS ShopName, ")
            ' A quantity of 0 or more counts as a sale and a negative one as a return; with no
            ' ELSE, the other branch is NULL, which SUM skips and isnull turns into 0 for shops
            ' with none. For example, qty 3 at price 20 gives SalesQty 3 and SalesAmount 60, while
            ' qty -2 gives ReturnQty -2 and ReturnAmount -40.
            objsb.AppendLine("  CASE WHEN isnull(tblsaleslineitems.qty, 0) >= 0 THEN (isnull(tblsaleslineitems.qty, 0)) END AS SalesQty, ")
            Application.DoEvents()
            objsb.AppendLine(" CASE WHEN isnull(tblsaleslineitems.qty, 0) >= 0 THEN (tblSalesLineItems.Unit_price * isnull(abs(tblSalesLineItems.qty), 0)) ")
            objsb.AppendLine(" END AS SalesAmount, CASE WHEN isnull(tblsaleslineitems.qty, 0) < 0 THEN (isnull(tblsaleslineitems.qty, 0)) END AS ReturnQty, ")
            objsb.AppendLine(" CASE WHEN isnull(tblsaleslineitems.qty, 0) < 0 THEN (isnull(tblsaleslineitems.qty, 0) * tblsaleslineitems.unit_price) END AS ReturnAmount, ")
            ' Per-unit product and member discounts are multiplied by the signed quantity, so a
            ' returned line gives a negative discount (5 x -2 = -10); market and adjustment
            ' discounts are taken as stored, without the multiplication.
            objsb.AppendLine(" isnull(tblsaleslineitems.product_discount_amount, 0) * isnull(tblsaleslineitems.qty, 0) AS Discount, ")
            Application.DoEvents()
            objsb.AppendLine(" isnull(tblsaleslineitems.mem_discount_amount, 0) * isnull(tblsaleslineitems.qty, 0) AS Mem_Discount, ")
            objsb.AppendLine(" (isnull(tblsaleslineitems.product_mkt_Discount, 0)) AS mark_discount, (isnull(tblsaleslineitems.product_adj_Discount, 0))")
            ' Sale tax is the per-unit pro_vat times the signed quantity, so returns reduce it.
            objsb.AppendLine(" AS adjustment_amount, tblSales.Sale_date ,IsNull(tblSalesLineItems.pro_vat, 0) * IsNull(tblSalesLineItems.Qty, 0) As [Sale Tax]")
            ' Sales line items must match both sale_id and shop_id, and each product item joins to
            ' its product, size, combination and price rows; the joins are inner, so lines missing
            ' any of these are left out.
            objsb.AppendLine(" FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN ")
            objsb.AppendLine(" tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND ")
            objsb.AppendLine(" tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN ")
            Application.DoEvents()
            objsb.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ON  ")
            objsb.AppendLine(" tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
            objsb.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN ")
            objsb.AppendLine(" tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id ")
            ' The Version setting is decrypted and compared with "1", and only when it differs is
            ' the shop ID filter added.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f").ToString().Trim() <> "1" Then
                objsb.AppendLine(" Where  tblsales.shop_id IN(" & strShopIDs & ")")
            End If
            ' Keeps only the price row with no End_date, so each line item joins to the current
            ' price row and not to older ones.
            objsb.AppendLine(" AND tblDefProductPrice.End_date Is Null")
            Application.DoEvents()
            ' The product selection control supplies its own criteria text, which is appended as
            ' another AND condition.
            objsb.AppendLine(String.Format(" AND {0} ", ctrlProductSelection.WhereString))
            Application.DoEvents()
            If objsb.Length = 0 Then
                objsb.AppendLine(" Order By tbldefshops.shop_name,tblsales.sale_Date, tblsales.sale_id")
            Else
                ' Style 120 dates are cut to their yyyy-MM-dd prefix and compared as strings, so
                ' every sale on the To day is included whatever its time.
                objsb.AppendLine(" And  LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "' " & _
                                         "And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "'")

                ' Closes the derived table, aliases it Sales, and groups and sorts the output by
                ' the shop display name.
                objsb.AppendLine(" )Sales Group by shopname order by shopname ")
            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Dim objR As New DALReports
            objDs = objR.GetDataTable(objsb.ToString)
            ' Clearing DataSource before rebinding, and then calling RetrieveStructure, rebuilds
            ' the grid columns from the new table and not from the previous result.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = objDs
            grdAllRecords.RetrieveStructure()
            ' Formatting and tab switching only happen when rows came back; an empty result shows
            ' a no-records message and stays on the current tab.
            If objDs IsNot Nothing Then
                If objDs.Rows.Count > 0 Then
                    TabShopSalesReport.SelectTab(TabPgResult)
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    ApplyGridSettings()
                    Application.DoEvents()
                    ' Calls the checkbox handler directly with each checkbox as sender, so the
                    ' current checkbox choices apply to the newly built columns.
                    chkDiscount_CheckedChanged(chkDiscount, Nothing)
                    chkDiscount_CheckedChanged(chkShowValue, Nothing)

                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Shop Wise Sales Summary Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), _
                        dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            ' Clears the progress bar and wait cursor before rethrowing; btnGenerateReport_Click
            ' catches the exception and shows the message.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    Private Sub rptShopWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Runs on every activation of the form and calls SetShopComboOnMDI with False.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopWiseSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Order matters: the security list is needed by ApplySecurity, and FillCombos
            ' configures the shop list before SetConfigurationBaseSetting selects its first item.
            mobjControlList = GetFormSecurityControls(Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            ' The From date keeps the server's current time of day, and the To date is set to
            ' midnight; both are compared only by date in the query.
            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-15)
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            SetConfigurationBaseSetting()
            UiCtrlReportTemplate1.ConfigureControl()
            ApplySecurity(EnumDataMode.Update)
            Me.KeyPreview = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every editing button and Exit share this handler, so any of them closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click
        Me.Close()
    End Sub

    Private Sub rptShopWiseSalesReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' KeyPreview, set in Load, lets the form see Ctrl+X before the focused control; it
            ' closes only while Exit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            ' Keeps the IDs from the event for ShowResult to read later.
            strShopIDs = e.IDs
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The sender is cast to CheckBox, so direct calls must pass one of the two checkboxes; nothing
    ''' changes while the grid is empty, and ShowResult calls this again after binding.
    ''' </summary>
    Private Sub chkDiscount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDiscount.CheckedChanged, chkShowValue.CheckedChanged
        Try
            Dim chk As CheckBox = sender
            If grdAllRecords.RowCount > 0 Then
                Select Case chk.Name
                    Case chkDiscount.Name
                        ' The discount checkbox shows or hides the four separate discount columns;
                        ' Total Discount is controlled by the value checkbox below.
                        grdAllRecords.RootTable.Columns(EnumGridDetail.ProductDiscount).Visible = chk.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.MarketDiscount).Visible = chk.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.MemberDiscount).Visible = chk.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.Adjustment).Visible = chk.Checked
                    Case chkShowValue.Name
                        grdAllRecords.RootTable.Columns(EnumGridDetail.SaleValue).Visible = chk.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.ReturnValue).Visible = chk.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.NetValue).Visible = chk.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.TotalDiscount).Visible = chk.Checked
                End Select
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing table resets the defaults (the last-15-days range and both checkboxes checked);
    ''' otherwise each checkbox reads Key_Values from the row found by the control's name.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If tbl Is Nothing Then
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-15)
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
                chkDiscount.Checked = True
                chkShowValue.Checked = True
                Exit Sub
            End If
            ' Rows.Find needs a primary key on the template table; if no row matches, it returns
            ' Nothing, and the error is caught and shown.
            chkDiscount.Checked = CBool(tbl.Rows.Find(chkDiscount.Name)("Key_Values"))
            chkShowValue.Checked = CBool(tbl.Rows.Find(chkShowValue.Name)("Key_Values"))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
