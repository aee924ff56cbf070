' Builds a category-by-day sales report, with one row per product category and one column per day
' of the chosen range, filled with either quantities or net values. The user picks line items;
' picking them reloads the category list. The user then picks categories and shops, a date range,
' a sales/returns filter and a quantity/value mode. Generating the report runs IsValidate, then
' one grouped SQL query through DALReports, then pivots the result into a new DataTable that is
' bound to the grid and formatted by ApplyGridSettings. On load, the form reads its security
' control list before FillCombos, SetConfigurationBaseSetting and ApplySecurity, and ApplySecurity
' depends on that list. Saved report templates can restore the list and option selections.
Imports System.Text
Imports DAL
Imports System.Data.SqlClient
Imports Utility

Public Class rptCategoryWiseSalesReport
    Implements IGeneral

    ''' <summary>
    ''' Names of the controls this user may use, loaded in the Load handler by
    ''' GetFormSecurityControls; ApplySecurity checks keys in it, so it must be filled before
    ''' ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private Enum EnumGridDetail
        Shop
        POS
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
        Cash
        Card
        NetSales
    End Enum

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Binds the line item list from the shared cached line item table, adding a display column
    ''' built from product code and name.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' Works on a copy so that the computed column added next does not change the cached
            ' table that other forms share.
            Dim dtGroupInfo As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants._tblDefLineItems.ToString), DataTable).Copy
            ' Expression column, so each entry shows as "(code)   name" with no per-row loop.
            dtGroupInfo.Columns.Add("Name", GetType(String), "'(' + [Product Code] + ')   ' + [Line Item Name]")

            ' Rows(0) needs the table to have at least one row; a leading placeholder row whose
            ' name equals the combo zero-index string is dropped so it cannot be selected.
            If dtGroupInfo.Rows(0)("Line Item Name") = gstrComboZeroIndexString Then
                dtGroupInfo.Rows.RemoveAt(0)
            End If

            Dim dvSales As DataView = dtGroupInfo.DefaultView
            ' Sorting the DefaultView, not the table, orders the list by sort order and then by
            ' display name.
            dvSales.Sort = "[Sort Order], Name"

            lstLineItems.ListItem.DisplayMember = dtGroupInfo.Columns("Name").ColumnName
            lstLineItems.ListItem.ValueMember = dtGroupInfo.Columns("Line Item ID").ColumnName
            lstLineItems.ListItem.DataSource = dvSales
            lstShopInfo.ConfigureControl()
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    ''' <summary>
    ''' Formats every column except column 0 (Category) as a numeric, summed column; it must run
    ''' after RetrieveStructure, because it styles the columns that call creates.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            For intCounter As Integer = 1 To grdAllRecords.RootTable.Columns.Count - 1
                If optByQty.Checked Then
                    ' The decimal places come from the global rounding setting for the chosen
                    ' mode, e.g. a rounding of 2 gives "###,###,##0.00" and 0 gives "###,###,##0".
                    grdAllRecords.RootTable.Columns(intCounter).TotalFormatString = CType(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)), String)
                    grdAllRecords.RootTable.Columns(intCounter).FormatString = CType(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)), String)
                Else
                    grdAllRecords.RootTable.Columns(intCounter).TotalFormatString = CType(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)), String)
                    grdAllRecords.RootTable.Columns(intCounter).FormatString = CType(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)), String)
                End If
                ' A Sum aggregate gives each day column and the Total column a grand total, which
                ' btnShowZero_Click also reads.
                grdAllRecords.RootTable.Columns(intCounter).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(intCounter).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdAllRecords.RootTable.Columns(intCounter).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
            Next
            grdAllRecords.RootTable.Columns(0).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
            ' The last column is the Total column added after the day columns in ShowResult.
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far


            ' Two header lines so the date and weekday, joined with a line break in each column
            ' name, both show.
            grdAllRecords.RootTable.HeaderLines = 2
            grdAllRecords.ScrollBars = Janus.Windows.GridEX.ScrollBars.Automatic
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' When the decrypted configuration value equals "1" the shop list is hidden; in both
            ' branches the first shop is selected, so the shop check in IsValidate passes even
            ' when the list is not visible.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                Me.lstShopInfo.Visible = False
                Me.lstShopInfo.ListItem.SelectedIndex = 0
            Else
                Me.lstShopInfo.Visible = True
                Me.lstShopInfo.ListItem.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Insertion and VIEW disable the four record navigation buttons and Updation enables them; any
    ''' other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.Insertion Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
                Exit Sub
            End If
            If mode = EnumDataMode.Updation Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
                Exit Sub
            End If
            If mode = EnumDataMode.VIEW Then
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
    ''' This is a read-only report, so every data-entry button is disabled whatever the mode; export
    ''' and print stay enabled only when their names appear in the security list.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.VIEW)

            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: line items, shops, categories, date order, then range
    ''' length. The first failure shows a message, focuses the offending control and returns False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.VIEW, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If (lstLineItems.ListItem.SelectedItems.Count = 0) Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstLineItems.ListItem.Focus()
                Return False
            End If

            If (lstShopInfo.ListItem.SelectedItems.Count = 0) Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If

            If (lstCategories.ListItem.SelectedItems.Count = 0) Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstCategories.ListItem.Focus()
                Return False
            End If

            If (dtpFromDate.Value.Date > dtpToDate.Value.Date) Then
                Zenbevel.ShowErrorMessage(Zenbevel.GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If

            ' Ranges whose day difference exceeds 31 are rejected; this also bounds the number of
            ' day columns ShowResult creates.
            If DateDiff(DateInterval.Day, dtpFromDate.Value, dtpToDate.Value) > 31 Then
                ShowErrorMessage(GetMessageString("gMsgDtRangeCntBeGreaterThnMonth"))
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
    ''' Validates, queries one row per category and day, pivots those rows into category rows with
    ''' day columns and a Total, binds the grid, then formats it or reports that nothing was found.
    ''' </summary>
    Private Sub ShowResult()
        Dim dtInfo, dtMain As DataTable
        Dim drNewRow As DataRow
        Dim drRow As DataRow
        Dim strKey As String = String.Empty
        Dim dtDate As Date
        Dim sbDetail As New StringBuilder
        Dim dblVal As Double

        Try
            If IsValidate() = False Then Exit Sub

            ' The wait cursor and progress bar are undone on every path, including the Catch,
            ' before the exception is passed to the caller.
            Me.Cursor = Cursors.WaitCursor
            ShowProgressBar("", Me)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' Quantity and amounts are summed per category and per calendar day; style 120 with
            ' LEFT(...,10) cuts sale_date to its yyyy-mm-dd part, so all sales of one day group
            ' together.
            sbDetail.AppendLine(" Select tblDefCategory.field_name As Category, " & _
                                " LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) AS sale_date, SUM( " & _
                                " ISNULL(tblSalesLineItems.qty, 0)) AS qty, SUM(ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0)) AS Amount,")
            sbDetail.AppendLine("  SUM(isnull(tblsaleslineitems.product_discount_amount,0)* isnull(tblsaleslineitems.qty,0)) as Discount, ")
            sbDetail.AppendLine(" SUM(isnull((tblsaleslineitems.unit_price*tblsaleslineitems.qty),0)) as SalesAmt, ")

            sbDetail.AppendLine(" SUM(isnull(tblsaleslineitems.mem_discount_amount,0)* isnull(tblsaleslineitems.qty,0)) as Mem_Discount, SUM(isnull(tblSalesLineItems.product_mkt_Discount,0)) as mark_discount, SUM(" & _
                                 "   isnull(tblSalesLineItems.product_adj_Discount,0)) adjustment_amount,")

            sbDetail.AppendLine(" SUM( DISTINCT  isnull(tblsales.NT_amount,0))   AS totalamount2,")

            ' Net value per group is gross minus product discount times qty, minus member discount
            ' times qty, plus adjustment, minus market discount. For example, price 100 and qty 2
            ' with discounts 10 and 5, adjustment 0 and market 3 give 200 - 20 - 10 + 0 - 3 = 167.
            sbDetail.AppendLine(" ( SUM(ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0)) - SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0)")
            sbDetail.AppendLine(" * ISNULL(tblSalesLineItems.qty, 0)) - SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))")
            sbDetail.AppendLine(" + SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) ) AS totalamount")


            sbDetail.AppendLine(" From tblsales")
            sbDetail.AppendLine(" INNER JOIN tblsaleslineitems ON ")
            ' Line items are joined on both sale_id and shop_id, so lines match only the sale of
            ' the same shop.
            sbDetail.AppendLine(" tblsales.sale_id = tblsaleslineitems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id  ")
            sbDetail.AppendLine(" INNER JOIN tblDefShops ON")
            sbDetail.AppendLine(" tbldefshops.shop_id = tblsales.shop_id")
            sbDetail.AppendLine(" and tbldefshops.shop_id = tblsaleslineitems.shop_id")

            sbDetail.AppendLine(" INNER JOIN tblproductitem on")
            sbDetail.AppendLine(" tblproductitem.product_item_id = tblsaleslineitems.product_item_id")
            sbDetail.AppendLine(" INNER JOIN tbldefproducts on")
            sbDetail.AppendLine(" tblDefProducts.Product_ID = tblproductitem.Product_ID")
            sbDetail.AppendLine(" INNER JOIN tbldeflineitems on")
            sbDetail.AppendLine(" tbldeflineitems.line_item_id = tblDefProducts.line_item_id")

            ' Categories match on both category and line item, so a product counts only under a
            ' category of its own line item.
            sbDetail.AppendLine(" Inner JOIN     tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id AND" & _
                      " tblDefLineItems.line_item_id = tblDefCategory.line_item_id")
            ' The category and shop IN lists come from the list controls' selected IDs; IsValidate
            ' has already rejected empty selections.
            sbDetail.AppendLine(" WHERE  " & _
                " (convert(datetime, convert(varchar , left(tblSales.sale_date,11), 120), 102) >= '" & dtpFromDate.Value.ToString(gstrInsertionDateFormat) & "') and" & _
                " (convert(datetime, convert(varchar , left(tblSales.sale_date,11), 120), 102) <= '" & dtpToDate.Value.ToString(gstrInsertionDateFormat) & "' ) " & _
                " AND tblDefCategory.category_id IN (" & lstCategories.SelectedIDs & ")" & _
                " AND tblsales.shop_id IN (" & lstShopInfo.SelectedIDs & ") ")
            Application.DoEvents()
            ' Sales keeps lines with qty >= 0 and Return keeps qty < 0; with the combined option
            ' neither filter is added, so both kinds are included.
            If optSales.Checked = True Then
                sbDetail.AppendLine(" AND tblsaleslineitems.qty >= 0")
            ElseIf optReturn.Checked = True Then
                sbDetail.AppendLine(" AND tblsaleslineitems.qty < 0")
            End If
            ' Ordering by category keeps all rows of one category next to each other, which the
            ' pivot loop below relies on to build a single row per category.
            sbDetail.AppendLine(" GROUP BY tblDefCategory.field_name, " & _
                                " LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) " & _
                                "  ORDER BY tblDefCategory.field_name , sale_date")
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtMain = New DALReports().GetDataTable(sbDetail.ToString, Nothing, CommandType.Text)


            ' The old binding is cleared before the result table, whose column set changes with
            ' the date range, is rebuilt.
            grdAllRecords.DataSource = Nothing

            dtDate = dtpFromDate.Value.Date

            If dtMain.Rows.Count >= 0 Then
                dtInfo = New DataTable
                dtInfo.Columns.Add("Category", GetType(String))
                ' One column per day, inclusive of both ends: from the 1st to the 7th gives (7 -
                ' 1) + 1 = 7 columns.
                For intCounter As Int16 = 1 To CType(((dtpToDate.Value.Date - dtpFromDate.Value.Date).Days + 1), Int16)
                    Application.DoEvents()
                    ' Each column name is the display-format date, a line break and the weekday
                    ' name; the pivot loop rebuilds exactly this string from sale_date to find the
                    ' column, so both places must use the same format.
                    dtInfo.Columns.Add(dtDate.ToString(gstrDisplayDateFormat) & vbCrLf & dtDate.DayOfWeek.ToString, GetType(Double))
                    dtDate = dtDate.AddDays(1)
                Next
                dtInfo.Columns.Add("Total", GetType(Double))

            End If

            strKey = String.Empty

            dblVal = 0
            ' For each query row, every column of the result table is visited. When the category
            ' differs from strKey, which happens on the Category column because it comes first, a
            ' new row is started, the running total is reset and the row is added. Later columns
            ' of that row and rows of the same category only fill the matching day column.
            For Each drRow In dtMain.Rows
                Application.DoEvents()

                For Each dcolNew As DataColumn In dtInfo.Columns
                    Application.DoEvents()
                    If strKey = drRow("Category").ToString Then
                        Application.DoEvents()
                        If dcolNew.ColumnName = Convert.ToDateTime(drRow("Sale_Date")).ToString(gstrDisplayDateFormat) & vbCrLf & Convert.ToDateTime(drRow("Sale_Date")).DayOfWeek.ToString Then
                            ' The cell gets net value or quantity according to the option, and the
                            ' same amount is added to the category's running total.
                            drNewRow(dcolNew.Caption) = IIf(optByValue.Checked, drRow("totalamount"), drRow("qty"))
                            dblVal += drNewRow(dcolNew.Caption)
                        End If
                        strKey = drRow("Category").ToString
                    Else
                        Application.DoEvents()
                        dtDate = dtpFromDate.Value.Date
                        dblVal = 0
                        drNewRow = dtInfo.NewRow
                        drNewRow("Category") = drRow("Category")

                        If dcolNew.ColumnName = Convert.ToDateTime(drRow("Sale_Date")).ToString(gstrDisplayDateFormat) & vbCrLf & Convert.ToDateTime(drRow("Sale_Date")).DayOfWeek.ToString Then
                            drNewRow(dcolNew.Caption) = IIf(optByValue.Checked, drRow("totalamount"), drRow("qty"))
                            dblVal += drNewRow(dcolNew.Caption)
                        End If

                        strKey = drRow("Category")
                        dtInfo.Rows.Add(drNewRow)
                    End If
                    ' Total is rewritten on every column pass, so it ends as the sum of all day
                    ' cells of the category. For example, qty 3 on day 1 and qty 5 on day 3 give
                    ' Total 8.
                    drNewRow("Total") = dblVal
                Next

            Next

            grdAllRecords.DataSource = dtInfo
            ' RetrieveStructure rebuilds the grid columns from the new table, so each run shows
            ' the current date range.
            grdAllRecords.RetrieveStructure()


            If Not dtMain Is Nothing Then
                If dtMain.Rows.Count > 0 Then
                    Me.TabCategoryWiseSalesReport.SelectTab(Me.TabPgResult)
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()

                    ' Formatting and the title run only when the query returned rows; otherwise a
                    ' "no records" message is shown.
                    ApplyGridSettings()
                    Me.UiCtrlGridBar1.txtGridTitle.Text = "Category Wise Sale Report Dated ( " & Me.dtpFromDate.Value.ToString(gstrDisplayDateFormat) & " To " & Me.dtpToDate.Value.ToString(gstrDisplayDateFormat) & " )"
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch Ex As Exception
            EndProgressBar(Me)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Throw Ex
        End Try
    End Sub
    Private Sub frmShopSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()

            ' The From date is moved back six days from the control's current value, and the To
            ' date is set to the server's date.
            Me.dtpFromDate.Value = Me.dtpFromDate.Value.AddDays(-6)
            Me.dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date

            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.VIEW)
            Me.UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Every data-entry button on this report form just closes it.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnCancel.Click, btnExit.Click, btnNew.Click, btnDelete.Click
        Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click

    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Ctrl+X closes the form, but only while the Exit button is enabled.
            If (e.Control And e.KeyCode = Keys.X) AndAlso btnExit.Enabled Then
                Me.Close()
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler is shared by three lists, but only a change in the line item list does anything:
    ''' it reloads categories for the selected line item IDs.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned, lstLineItems.SelectedIndexChaned, lstCategories.SelectedIndexChaned
        Try
            Dim objCurrentList As uiListControl = CType(sender, uiListControl)

            Select Case objCurrentList.Name
                Case lstLineItems.Name
                    If objCurrentList.ListItem.SelectedIndex >= 0 Then
                        Dim dt As DataTable = New DAL.ShopSalesReportDAL().GetCategoriesByLineItems(e.IDs)
                        ' The old categories are cleared first, so if no categories come back the
                        ' list stays empty and IsValidate blocks the report.
                        lstCategories.ListItem.DataSource = Nothing

                        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                            lstCategories.ListItem.DisplayMember = dt.Columns("Category Name").ColumnName
                            lstCategories.ListItem.ValueMember = dt.Columns("Category ID").ColumnName
                            lstCategories.ListItem.DataSource = dt
                            ' No category is preselected after a reload; the user must choose
                            ' again.
                            lstCategories.ListItem.SelectedIndex = -1
                        End If
                    End If
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Selects every entry of all three lists; categories are selected as they stand before the
    ''' line item change event reloads them.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Dim intCounter As Integer
            For intCounter = 0 To lstLineItems.ListItem.Items.Count - 1
                lstLineItems.ListItem.SetSelected(intCounter, True)
            Next

            For intCounter = 0 To lstCategories.ListItem.Items.Count - 1
                lstCategories.ListItem.SetSelected(intCounter, True)
            Next

            For intCounter = 0 To lstShopInfo.ListItem.Items.Count - 1
                lstShopInfo.ListItem.SetSelected(intCounter, True)
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the visibility of each column, except Category, whose grid total is zero, and flips
    ''' the button caption between "Show 0" and "Hide 0". Each click reverses the previous one only
    ''' while the totals are unchanged.
    ''' </summary>
    Private Sub btnShowZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowZero.Click
        Try
            If grdAllRecords.RootTable Is Nothing Then Exit Sub

            Dim intIndex As Integer
            For intIndex = 1 To grdAllRecords.RootTable.Columns.Count - 1
                If grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(intIndex), Janus.Windows.GridEX.AggregateFunction.Sum) = 0 Then
                    grdAllRecords.RootTable.Columns(intIndex).Visible = Not grdAllRecords.RootTable.Columns(intIndex).Visible
                End If
            Next

            If btnShowZero.Text = "Show 0" Then
                btnShowZero.Text = "Hide 0"
            Else
                btnShowZero.Text = "Show 0"
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try

            ' Template index 0 restores the defaults: sales and returns, by quantity, only the
            ' first line item selected, no categories and the last seven days up to the server
            ' date.
            If Me.UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.optSalesReturn.Checked = True
                Me.optByQty.Checked = True
                lstLineItems.DeSelect()
                lstLineItems.ListItem.SelectedIndex = 0
                lstCategories.DeSelect()
                Me.dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date.AddDays(-6)
                Me.dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            Else
                ' Rows.Find looks each saved value up by control name, which requires the template
                ' table's primary key to be that name; a missing row makes the indexer throw, and
                ' the error is shown as a message.
                lstLineItems.SelectItemsByIDs(tbl.Rows.Find(lstLineItems.Name)("Key_Values"))
                lstCategories.SelectItemsByIDs(tbl.Rows.Find(lstCategories.Name)("Key_Values"))
                Me.optSalesReturn.Checked = tbl.Rows.Find(optSalesReturn.Name)("Key_Values")
                Me.optSales.Checked = tbl.Rows.Find(optSales.Name)("Key_Values")
                Me.optReturn.Checked = tbl.Rows.Find(optReturn.Name)("Key_Values")
                Me.optByQty.Checked = tbl.Rows.Find(optByQty.Name)("Key_Values")
                Me.optByValue.Checked = tbl.Rows.Find(optByValue.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
