' Builds a weekday-by-weekday sales report for chosen shops, products and dates, shows it in a
' grid, and sends the grid contents to a printed report. Generating the report validates the
' criteria and queries sales line items grouped by shop and weekday name. The rows are then
' reshaped through the data access layer's MakeDAteAsColumn, bound to grdAllRecords, and the
' numeric columns are formatted. Printing validates again, empties tblSalesReport, and writes the
' grid's nonzero cells (or the column totals in summary mode) back into it in one transaction. It
' then places report parameters in the application-wide table and opens the viewer. The security
' control list loaded when the form loads decides whether export and print are enabled and which
' rights the report receives.
Imports Utility
Imports Utility.ModUtlGlobalFunctions

Imports System.Drawing.Drawing2D
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Drawing.Image
Imports System.IO.StringReader
Imports System.Data.SqlClient
Imports Utility.ModUtlGlobalFunctions.enumEmailFolderNames
Imports Janus.Windows.GridEX


Public Class frmAtsWeeklyShopSalesReport : Implements IGeneral
    Implements IReportsInterface

    Private Enum EnumGridDetail

        ProductCode = 0
        ProductName = 1
        Size = 2
        Colour = 3
        Quantity = 4
        Rate = 5
        Amount = 6

    End Enum

#Region "Declarations"

    ''' <summary>
    ''' Security controls the user may use on this form, keyed by control name. It is loaded in the
    ''' Load handler and read by ApplySecurity and FunAddReportPramaters, where a missing btnExport
    ''' or btnPrint entry means that right is withheld.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty

#End Region

#Region "Functions"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

        btnRptPrint.ImageList = gobjMyBigImageListForOperationBar
        btnRptPrint.ImageKey = "Print"

    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try
            Dim objAtsInventorySnapshotDal As New DAL.AtsInventorySnapshotDal
            ' The source is cleared before the member names are set, so they are applied when the
            ' new shop table is bound rather than against a previous source.
            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            ' Shops come from the inventory snapshot DAL for the current user; the "Shop" column
            ' is displayed and the "Shop ID" column is the value.
            lstShopInfo.ListItem.DataSource = objAtsInventorySnapshotDal.GetShops(gObjUserInfo)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try

            Dim column As GridEXColumn

            ' Column 0 is the label column, whose cell Save stores as the shop name, so it is left
            ' as text. Every later column is numeric and gets a summed total, right alignment and
            ' a number format.
            For Each column In grdAllRecords.RootTable.Columns
                If column.Index > 0 Then
                    column.AggregateFunction = AggregateFunction.Sum
                    column.TextAlignment = TextAlignment.Far
                    column.HeaderAlignment = TextAlignment.Far
                    If optQty.Checked = True Then
                        ' Decimal places come from the global quantity rounding setting:
                        ' gintQtyRound = 2 gives "###,###,##0.00" and 0 gives no decimals. The
                        ' same string also formats the total row.
                        column.FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintQtyRound))
                        column.TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintQtyRound))
                    Else
                        ' Value mode uses the amount rounding setting the same way.
                        column.FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintAmountRound))
                        column.TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintAmountRound))
                    End If


                End If
            Next

            ' Captions are applied after the formats, looked up by form name and grid name.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try


    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") _
       Implements IGeneral.SetNavigationButtons
        Try
            ' New and Browse disable record navigation and Edit enables it. The only call in this
            ' form passes Browse, so the navigation buttons stay off.
            If mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Browse Then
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

    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try


            ' The form is read-only, so the record editing buttons are switched off whatever Mode
            ' is passed.
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Browse)
            grdAllRecords.Enabled = True
            ' Export and print on the grid bar are disabled only when the user's security list
            ' lacks the matching entry; otherwise they keep their designer state.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try


            ' Only the date parts are compared, so a range that starts and ends on the same day
            ' passes.
            If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            ElseIf ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            ElseIf lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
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
        Dim nCurRowIndex As Integer

        Dim strInsertQry As String
        Dim nColIndex As Integer
        Dim dblSales As Double
        Dim strProductName As String
        Dim dtFromDate As Date

        Dim cnn As New SqlConnection(DAL.SQLHelper.CON_STR)
        cnn.Open()
        Dim trans As SqlTransaction = cnn.BeginTransaction
        Try
            Dim objAtsWeeklyShopSalesReportDal As New DAL.AtsWeeklyShopSalesReportDal
            ' The Month column holds a fixed base date advanced one day per grid column, so column
            ' n maps to the base plus n-1 days. For example, column 3 is stored as the base plus 2
            ' days.
            dtFromDate = CDate("01-Feb-2009")

            ' Summary mode writes one 'Group' row per day column, holding that column's grid
            ' total.
            If chkViewSummary.Checked = True Then

                ' Columns 1 to Count-2 are written, so the label column 0 and the last column are
                ' both skipped.
                For nColIndex = 1 To grdAllRecords.RootTable.Columns.Count - 2
                    dblSales = grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(nColIndex), AggregateFunction.Sum)

                    strInsertQry = " INSERT INTO tblSalesReport(shopname, [Month], Sales,StartDate,EndDate) VALUES " & _
                    "    ('Group','" & dtFromDate & "','" & dblSales & "','" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "','" & dtpToDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "') "

                    DAL.SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strInsertQry, Nothing, 0)
                    dtFromDate = dtFromDate.AddDays(1)
                Next
            Else

                ' Detail mode walks every grid row but inserts only record rows. Other row types
                ' are passed over while the day counter still advances.
                For nCurRowIndex = 0 To grdAllRecords.RowCount - 1
                    Dim gridRow As GridEXRow = grdAllRecords.GetRow(nCurRowIndex)
                    ' The base date is reset for each row, so every row's columns map to the same
                    ' days.
                    dtFromDate = CDate("01-Feb-2009")
                    ' The first cell is stored as the shop name. A Nothing value becomes an empty
                    ' string when it is placed in the parameter.
                    strProductName = gridRow.Cells(0).Value
                    For nColIndex = 1 To grdAllRecords.RootTable.Columns.Count - 2
                        If gridRow.RowType = RowType.Record Then
                            ' Cells whose numeric value is zero are not inserted (Val of empty
                            ' text is also zero), so only days with sales reach the table.
                            If Val(gridRow.Cells(nColIndex).Value) <> 0 Then
                                dblSales = Val(gridRow.Cells(nColIndex).Value)

                                strInsertQry = " INSERT INTO tblSalesReport(shopname, [Month], Sales,StartDate,EndDate) VALUES " & _
                                "    (@ShopName,'" & dtFromDate & "','" & dblSales & "','" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "','" & dtpToDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "') "

                                ' The shop name is passed as a SQL parameter rather than being
                                ' joined into the statement text.
                                Dim shopNameParams() As SqlParameter = {New SqlParameter("@ShopName", If(strProductName, String.Empty))}
                                DAL.SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strInsertQry, shopNameParams, 0)

                            End If
                        End If
                        ' The date advances outside the zero check, so a skipped cell does not
                        ' shift the later columns onto the wrong day.
                        dtFromDate = dtFromDate.AddDays(1)
                    Next
                Next
            End If

            ' All inserts commit together. Any failure rolls back every insert made by this call
            ' and rethrows the error.
            trans.Commit()

        Catch ex As Exception
            trans.Rollback()
            Throw ex ' Some error occured. Transaction will be rolled back inside catch
        Finally
            cnn.Close()
        End Try

        ' This line is reached only after a commit, so True means every row was written. Failures
        ' reach the caller as exceptions instead.
        Return True

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim ObjHashTable As New Hashtable

        ' The report file is given relative to the report folder.
        ObjHashTable.Add("ReportPath", "\Sales Reports\rptShopWeekWiseSales.rpt")

        ' Company name and address for the report header come from system configuration.
        ObjHashTable.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
        ObjHashTable.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
        ObjHashTable.Add("ShowHeader", "True")
        ObjHashTable.Add("ShowAddress", "True")
        ' Rights are passed as the strings "True" or "False", using the same btnPrint and
        ' btnExport checks as ApplySecurity.
        If mobjControlList("btnPrint") Is Nothing Then
            ObjHashTable.Add("PrintRights", "False")
        Else
            ObjHashTable.Add("PrintRights", "True")
        End If
        If mobjControlList("btnExport") Is Nothing Then
            ObjHashTable.Add("ExportRights", "False")
        Else
            ObjHashTable.Add("ExportRights", "True")
        End If
        ' The parameters are stored under the record-not-found criteria key before
        ' btnRptPrint_Click creates the viewer.
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.RptRecordNotFoundCriteria, ObjHashTable)
    End Sub

    Private Sub OldShowResult()
        Try
            Dim intIndex, numMonths As Integer
            numMonths = DateDiff(DateInterval.Month, dtpFromDate.Value, dtpToDate.Value, _
            FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            Dim tmpDate As Date = dtpFromDate.Value.Date
            For intIndex = 1 To numMonths
                MsgBox(tmpDate.ToString("MMM") + "-" + CStr(tmpDate.Year))
                tmpDate = tmpDate.AddMonths(1)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub ShowResult()
        Try

            Dim strBuilder As New System.Text.StringBuilder

            Dim objAtsWeeklyShopSalesReportDal As New DAL.AtsWeeklyShopSalesReportDal

            'Validations
            If IsValidate() = False Then
                Return
            End If

            Me.Cursor = Cursors.WaitCursor

            Dim strSql As String

            Dim datTableForReport As New DataTable
            Dim GetDataTable As New DataTable

            ' The progress bar is shown and DoEvents lets the UI repaint while the query is built
            ' and run.
            ShowProgressBar("", Me)
            Application.DoEvents()
            Application.DoEvents()

            ' Line items are grouped by shop and by the weekday name of the sale date, summing
            ' quantity and gross amount (unit price times quantity). Product and member discounts
            ' are multiplied by quantity, while market and adjustment discounts are summed as
            ' stored. ISNULL turns missing values into 0. The range runs from midnight of the from
            ' date to 23:59:59 of the to date, written as invariant yyyy-MM-dd so the text does
            ' not depend on the user's culture.
            strSql = "SELECT     TOP 100 PERCENT dbo.tblDefShops.shop_id, dbo.tblDefShops.shop_name, " & _
                    "datename(Weekday,tblSales.sale_date) AS SalesDate,  " & _
                    "SUM(ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Discount, " & _
                    " SUM(ISNULL(dbo.tblSalesLineItems.qty, 0)) AS qty, SUM(ISNULL(dbo.tblSalesLineItems.Unit_price * dbo.tblSalesLineItems.qty, 0)) AS SalesAmt, " & _
                    " SUM(ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Mem_Discount,  " & _
                    "SUM(ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0)) AS mark_discount, " & _
                    "SUM(ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0))  AS adjustment_amount FROM " & _
                    "        dbo.tblDefProducts INNER JOIN dbo.tblSales INNER JOIN dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND " & _
                    " dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id INNER JOIN dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
                    "dbo.tblProductItem ON dbo.tblSalesLineItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID " & _
                    "ON  dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID  " & _
                    "INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                    "WHERE     tblSales.shop_id in (" & lstShopInfo.SelectedIDs & ")  and ( dbo.tblSales.sale_date >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & " 00:00:00.000') AND (  dbo.tblSales.sale_date <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & " 23:59:59.000') "

            ' The product selection control adds its WHERE fragment only when that fragment is
            ' non-empty.
            If ctrlProductSelection.WhereString.Length > 0 Then
                strSql = strSql & " and " & ctrlProductSelection.WhereString.ToString
            End If
            Application.DoEvents()
            ' Returns keep negative quantities and Sales keeps positive ones. With the combined
            ' sales-and-return option no sign filter is added, so both are summed together.
            If optReturn.Checked Then
                strSql = strSql & " AND tblsaleslineitems.qty < 0 "

            ElseIf optSales.Checked Then
                strSql = strSql & " AND tblsaleslineitems.qty > 0 "
            End If

            Application.DoEvents()
            ' The grouping keys match the selected shop and weekday columns, and rows are ordered
            ' by shop name descending.
            strSql = strSql & "GROUP BY dbo.tblDefShops.shop_id, dbo.tblDefShops.shop_name, datename(Weekday,tblSales.sale_date) " & _
             "ORDER BY dbo.tblDefShops.shop_name desc "

            If datTableForReport.Rows.Count > 0 Then
                datTableForReport.Rows.Clear()
            End If
            Application.DoEvents()
            Application.DoEvents()
            ' The raw grouped rows are fetched first. MakeDAteAsColumn then reshapes them using
            ' the same date range and a "Qty" or "Value" mode chosen by optQty.
            datTableForReport = objAtsWeeklyShopSalesReportDal.GetDataTable(strSql)
            strSql = ""
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            datTableForReport = objAtsWeeklyShopSalesReportDal.MakeDAteAsColumn(datTableForReport, dtpFromDate.Value, dtpToDate.Value, IIf(optQty.Checked = True, "Qty", "Value"))

            ' The grid is unbound first, and RetrieveStructure rebuilds its columns from the new
            ' table. That is why ApplyGridSettings runs only after binding.
            Me.grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Me.grdAllRecords.DataSource = datTableForReport
            Me.grdAllRecords.RetrieveStructure()

            If Not datTableForReport Is Nothing Then
                If datTableForReport.Rows.Count > 0 Then
                    ' Print is enabled only once the result has rows, so Save has grid data from a
                    ' successful run.
                    TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                    Me.Cursor = Cursors.Default
                    btnRptPrint.Enabled = True
                    Application.DoEvents()
                    ApplyGridSettings()
                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Week Day Wise Sales Report Dated ( {0} To {1} )", dtpFromDate.Value.Date.ToString("dd/MMM/yyyy"), dtpToDate.Value.Date.ToString("dd/MMM/yyyy"))
                    EndProgressBar(Me)

                Else
                    ' With no rows the progress bar is closed and the user is told that nothing
                    ' was found; the print button keeps its earlier state.
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default


                End If
            End If

        Catch ex As Exception
            ' Cleanup runs before the rethrow, so an error does not leave the progress bar or the
            ' wait cursor showing.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

#End Region

#Region "Form Events"

    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Print stays off until ShowResult produces rows.
            btnRptPrint.Enabled = False
            ' The security list must be loaded before ApplySecurity runs below and before
            ' FunAddReportPramaters reads it.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            SetButtonImages()
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True

            ' The report template is given the form, shop list, product control and both date
            ' pickers before ConfigureControl runs.
            With UiCtrlReportTemplate1
                .Form = Me
                .ShopList = Me.lstShopInfo
                .Control = ctrlProductSelection
                .StartDateTimePicker = dtpFromDate
                .EndDateTimePicker = dtpToDate
                .ConfigureControl()
            End With
            SetConfigurationBaseSetting()
            ' Browse mode is applied last, after every control has been configured.
            ApplySecurity(Utility.EnumDataMode.Browse)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnDelete.Click, btnCancel.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        ' Exit and every record editing button share this handler and close the form. The editing
        ' buttons are disabled by ApplySecurity.
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnNext.Click, btnPrevious.Click, btnFirst.Click

    End Sub

#End Region

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while Exit is enabled.
            If e.Control And e.KeyCode = Keys.X AndAlso btnExit.Enabled = True Then Me.Close()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' ShowResult cleans up and rethrows on error, so the message is shown here.
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnRptPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRptPrint.Click
        Try
            'Validations
            If IsValidate() = False Then
                Return
            End If
            Dim strSql As String
            ' The whole report table is emptied first, so the viewer sees only the rows that Save
            ' writes from the current grid.
            strSql = "DELETE FROM tblSalesReport"

            Dim objAtsWeeklyShopSalesReportDal As New DAL.AtsWeeklyShopSalesReportDal

            ' Save runs only if the delete succeeds, and the parameters and viewer follow only a
            ' successful save.
            If objAtsWeeklyShopSalesReportDal.ExecuteQuery(strSql, "") Then
                If Save() Then
                    FunAddReportPramaters()

                    Dim frmRptShow As New rptViewer
                    frmRptShow.Text = Me.Text
                    frmRptShow.Show()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub


    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As System.Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned

    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Template 0 resets the criteria to defaults: sales and returns together, value mode,
            ' detail mode, and a one-year range ending at the server's current time.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then

                Me.optSalesReturn.Checked = True
                Me.optValue.Checked = True
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddYears(-1)
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
                Me.chkViewSummary.Checked = False


            Else

                ' Other templates restore each option from the template table. Rows are looked up
                ' through the table's primary key by control name, and each Key_Values entry must
                ' convert with CBool.
                Me.optSalesReturn.Checked = CBool(tbl.Rows.Find(optSalesReturn.Name)("Key_Values"))
                Me.optSales.Checked = CBool(tbl.Rows.Find(optSales.Name)("Key_Values"))
                Me.optReturn.Checked = CBool(tbl.Rows.Find(optReturn.Name)("Key_Values"))


                Me.optValue.Checked = CBool(tbl.Rows.Find(optValue.Name)("Key_Values"))
                Me.optQty.Checked = CBool(tbl.Rows.Find(optQty.Name)("Key_Values"))
                Me.chkViewSummary.Checked = CBool(tbl.Rows.Find(chkViewSummary.Name)("Key_Values"))

            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
