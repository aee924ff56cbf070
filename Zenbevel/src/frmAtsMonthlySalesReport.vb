' A report form that totals sales for each selected shop and each month in a date range, and shows
' the result in a grid. The generate button calls IsValidate, then ShowResult, which builds a
' grouped SQL query from the chosen shops, products, dates and sales/returns option. ShowResult
' hands the rows to AtsMonthlySalesReportDal to turn months into columns, binds the result to
' grdAllRecords and formats it with ApplyGridSettings. The print button empties tblSalesReport and
' has Save copy every non-zero grid cell into it. It then stores the report parameters in the
' global hash table and opens rptViewer. The security list loaded in Load is read by ApplySecurity
' and FunAddReportPramaters, so Load must run before either of them.
Imports System.Data.SqlClient
Imports DAL.SQLHelper

Public Class frmAtsMonthlySalesReport

    Implements IGeneral
    Implements IReportsInterface

#Region "Enum "

    Private Enum EnumGridDetail
        ProductCode
        ProductName
        Size
        Colour
        Quantity
        Rate
        Amount
    End Enum

#End Region

#Region "Variable Declaration"
    ''' <summary>
    ''' The security controls granted to this form, loaded in Load. A key that returns Nothing means
    ''' the right is not granted: ApplySecurity then disables that grid-bar button, and
    ''' FunAddReportPramaters passes that right as "False".
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty
    Dim AllowRowLoading As Boolean = False
#End Region

#Region "Set Buttons Images"

    ''' <summary>
    ''' The print button takes the "Print" image from the shared operation-bar image list.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

        Me.btnRptPrint.ImageList = gobjMyImageListForOperationBar
        Me.btnRptPrint.ImageKey = "Print"

    End Sub

#End Region

#Region "FillCombos"

    ''' <summary>
    ''' The list is unbound first, and the display and value members are set before the new
    ''' DataSource. The binding therefore shows the "Shop" column and returns the "Shop ID" column
    ''' for the shops that GetShops allows for the current user.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            Dim objShopsDb As New DAL.AtsInventorySnapshotDal

            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            lstShopInfo.ListItem.DataSource = objShopsDb.GetShops(gObjuserinfo)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "GetAll Records"

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

#End Region

#Region "Apply Grid Settings"

    ''' <summary>
    ''' Column 0 holds the shop, and Save reads cell 0 as the shop name. Every later column is
    ''' summed and right-aligned, and its format comes from the quantity or amount rounding setting.
    ''' For example, gintQtyRound = 2 gives "###,###,##0.00", so 1234.5 shows as 1,234.50; a
    ''' rounding of 0 shows no decimals.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Dim col As Janus.Windows.GridEX.GridEXColumn
        Try

            For Each col In grdAllRecords.RootTable.Columns

                If col.Index > 0 Then
                    col.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    col.HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

                    If Me.optQty.Checked Then
                        col.FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        col.TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    Else
                        col.FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                        col.TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    End If

                End If

            Next

            ' Captions are applied after formatting and are looked up by this form's name and the
            ' grid's name.
            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Configuration Base Settings"

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

#End Region

#Region "Set Navigation Buttons"

    ''' <summary>
    ''' Blank and Save disable the four navigation buttons and Edit enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.EnumDataMode.Blank Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf mode = Utility.EnumDataMode.Edit Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf mode = Utility.EnumDataMode.Save Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "ReSet Controls"

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

#End Region

#Region "Apply Security"

    ''' <summary>
    ''' Mode is ignored. Every data-entry button is disabled and the navigation buttons are switched
    ''' off, because this form only reports. Export and print on the grid bar are only ever disabled
    ''' here, never enabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            SetNavigationButtons(Utility.EnumDataMode.Save)
            Me.grdAllRecords.Enabled = True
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

#End Region

#Region "Validate"

    ''' <summary>
    ''' The checks run in order and stop at the first failure, which shows a message, focuses the
    ''' control and returns False. Only the date parts are compared, so equal from and to dates
    ''' pass. Mode and Condition are not used.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Me.dtpFromDate.Value.Date > Me.dtpToDate.Value.Date Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If

            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                Me.ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If

            If Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                Me.lstShopInfo.ListItem.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Fill Model"

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

#End Region

    ''' <summary>
    ''' The connection and the transaction are opened before the Try block. Only Record rows are
    ''' written, so group and total rows are skipped. Columns 1 to Count-2 are read, so the last
    ''' grid column is shown and totalled but not saved. Any failed insert rolls back every insert
    ''' of this call and rethrows the error; the connection is closed in all cases. True is returned
    ''' only when the commit succeeded.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim objCon As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objCon.Open()
        Dim objTrans As SqlClient.SqlTransaction = objCon.BeginTransaction()
        Dim objDal As AtsMonthlySalesReportDal

        Try
            objDal = New AtsMonthlySalesReportDal()

            For GRdRowCount As Integer = 0 To Me.grdAllRecords.RowCount - 1
                Dim Row As Janus.Windows.GridEX.GridEXRow = grdAllRecords.GetRow(GRdRowCount)
                If Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                    Dim strShopName As String = CStr(Row.Cells.Item(0).Value)

                    For GridColumnCount As Integer = 1 To grdAllRecords.RootTable.Columns.Count - 2
                        ' Val returns 0 for empty or non-numeric cells, so such cells are skipped
                        ' along with real zeros.
                        If Val(Row.Cells.Item(GridColumnCount).Value) <> 0 Then
                            ' The column caption is expected in month-year form. Prefixing "1-"
                            ' yields the first day of that month, so "Mar-2023" becomes
                            ' 1-Mar-2023.
                            Dim dblColumnDate As Date = CDate("1-" & grdAllRecords.RootTable.Columns.Item(GridColumnCount).Caption)
                            Dim dblValue As Double = CDbl(Row.Cells.Item(GridColumnCount).Value)
                            Dim Query As String = " INSERT INTO tblSalesReport(shopname, [Month], Sales) VALUES " & _
                                                  "    (@ShopName, @Month, @Sales) "
                            ' @Month and @Sales are passed as strings made with the current
                            ' culture, so SQL Server converts them to the column types.
                            Dim arrParams() As SqlClient.SqlParameter = { _
                                New SqlClient.SqlParameter("@ShopName", If(strShopName, String.Empty)), _
                                New SqlClient.SqlParameter("@Month", CStr(dblColumnDate)), _
                                New SqlClient.SqlParameter("@Sales", CStr(dblValue))}
                            SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, Query, arrParams, 0)
                        End If
                    Next
                End If
            Next

            objTrans.Commit()
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objCon.Close()
        End Try

        Return True
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' This function has no body, so VB returns Nothing for it.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' The report parameters for rptShopWiseSales are collected, including the company name and
    ''' address from configuration and the print and export rights as "True"/"False" strings. They
    ''' are stored in the global application hash table under rptPrmtrHashTable. Hashtable.Add
    ''' throws if that key is already present, so each print relies on the key having been removed
    ''' after the previous one.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim rptPrmtrHashTable As New Hashtable

        rptPrmtrHashTable.Add("ReportPath", "\Sales Reports\rptShopWiseSales.rpt")
        rptPrmtrHashTable.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
        rptPrmtrHashTable.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
        rptPrmtrHashTable.Add("ShowHeader", "True")
        rptPrmtrHashTable.Add("ShowAddress", "True")

        If mobjControlList("btnPrint") Is Nothing Then
            rptPrmtrHashTable.Add("PrintRights", "False")
        Else
            rptPrmtrHashTable.Add("PrintRights", "True")
        End If

        If mobjControlList("btnExport") Is Nothing Then
            rptPrmtrHashTable.Add("ExportRights", "False")
        Else
            rptPrmtrHashTable.Add("ExportRights", "True")
        End If
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.rptPrmtrHashTable, rptPrmtrHashTable)
    End Sub

#Region "Old Show Result"

    Private Sub OldShowResult()
        Try
            Dim intMonth As Integer = CInt(DateDiff(DateInterval.Month, Me.dtpFromDate.Value, Me.dtpToDate.Value))
            Dim CurrentDate As Date = Me.dtpFromDate.Value.Date
            For cnt As Integer = 1 To intMonth

                MsgBox(CurrentDate.ToString("MMM") & "-" & CurrentDate.Year)
                CurrentDate = CurrentDate.AddMonths(1)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The query's rows are grouped by shop and month. The DAL then pivots them into one column per
    ''' month and binds them to the grid. The progress bar and wait cursor stay up until the grid is
    ''' filled or no rows are found.
    ''' </summary>
    Private Sub ShowResult()
        Try
            ShowProgressBar("", Me)
            Application.DoEvents()

            Dim output As New System.Text.StringBuilder
            Dim objDal As New AtsMonthlySalesReportDal
            Me.Cursor = Cursors.WaitCursor
            Dim tblSaleReport As DataTable
            Dim strQry As String
            tblSaleReport = New DataTable()
            Dim tblEmpty As New DataTable()

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            ' The month label is built from two SQL Server date styles: the first 3 characters of
            ' style 100 give the month name, and the first 4 of style 102 (yyyy.mm.dd) give the
            ' year, so a sale on 5 Mar 2023 is labelled "Mar-2023". Discount and Mem_Discount are
            ' per-unit discounts multiplied by qty. The shop IDs from the list are placed directly
            ' into the IN clause. The date bounds are written with the invariant culture and cover
            ' whole days: 1 Jan 2023 to 31 Mar 2023 gives '2023-01-01 00:00:00.000' to '2023-03-31
            ' 23:59:59.000'.
            strQry = "SELECT     TOP 100 PERCENT dbo.tblDefShops.shop_id, dbo.tblDefShops.shop_name, " & _
                     "left(convert(varchar,dbo.tblSales.sale_date,100),3) +'-'+ left(convert(varchar, dbo.tblSales.sale_date,102),4) AS SalesDate, " & _
                     " SUM(ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Discount, " & _
                     " SUM(ISNULL(dbo.tblSalesLineItems.qty, 0)) AS qty, SUM(ISNULL(dbo.tblSalesLineItems.Unit_price * dbo.tblSalesLineItems.qty, 0)) " & _
                     "AS SalesAmt,  SUM(ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Mem_Discount, " & _
                     " SUM(ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0)) AS mark_discount, SUM(ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0)) " & _
                     " AS adjustment_amount FROM " & _
                     "        dbo.tblDefProducts INNER JOIN dbo.tblSales INNER JOIN dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND " & _
                     " dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id INNER JOIN dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
                     "dbo.tblProductItem ON dbo.tblSalesLineItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID ON " & _
                     " dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID  INNER JOIN " & _
                     "dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                     "WHERE     tblSales.shop_id in (" & Me.lstShopInfo.SelectedIDs & ")  " & _
                     "and ( dbo.tblSales.sale_date >= '" & Me.dtpFromDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & " 00:00:00.000') " & _
                     "AND (  dbo.tblSales.sale_date <= '" & Me.dtpToDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & " 23:59:59.000') "

            ' The End_date Is Null condition on tblDefProductPrice is only added together with a
            ' product filter from the selection control.
            If Me.ctrlProductSelection.WhereString.Length > 0 Then
                Application.DoEvents()
                strQry += " AND tblDefProductPrice.End_date Is Null and " & Me.ctrlProductSelection.WhereString.ToString()
            End If


            ' Returns keep negative-quantity lines and Sales keeps positive ones. Any other option
            ' adds no condition, so both are included. Zero-quantity lines drop out under either
            ' filter.
            If Me.optReturn.Checked = True Then
                Application.DoEvents()
                strQry += " AND tblsaleslineitems.qty < 0 "
            ElseIf Me.optSales.Checked = True Then
                Application.DoEvents()
                strQry += " AND tblsaleslineitems.qty > 0 "
            End If
            ' GROUP BY repeats the month-label expression because SQL Server requires every
            ' non-aggregated select expression to be grouped. Shops are ordered by name,
            ' descending.
            strQry += "GROUP BY dbo.tblDefShops.shop_id," & _
                        " dbo.tblDefShops.shop_name," & _
                        " left(convert(varchar,dbo.tblSales.sale_date,100),3) +'-'+ left(convert(varchar, dbo.tblSales.sale_date,102),4) ORDER BY dbo.tblDefShops.shop_name desc "
            If tblSaleReport.Rows.Count > 0 Then
                tblSaleReport.Rows.Clear()
            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            tblSaleReport = objDal.GetDataTable(strQry)
            strQry = ""
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            ' The DAL receives the full date range and "Qty" or "Value" according to optQty. Its
            ' result decides the grid's columns, and ApplyGridSettings later applies the matching
            ' rounding to them.
            tblSaleReport = objDal.MakeDAteAsColumn(tblSaleReport, Me.dtpFromDate.Value, Me.dtpToDate.Value, IIf(Me.optQty.Checked, "Qty", "Value"))

            ' The grid is unbound, rebound and its structure retrieved again, so the columns match
            ' the months of this run rather than the previous one.
            grdAllRecords.DataSource = Nothing

            Application.DoEvents()
            Application.DoEvents()


            grdAllRecords.DataSource = tblSaleReport
            Me.grdAllRecords.RetrieveStructure()
            Me.AllowRowLoading = True
            If Not tblSaleReport Is Nothing Then
                If tblSaleReport.Rows.Count > 0 Then
                    ' The print button is only enabled here, after a result with rows, so Save
                    ' reads a filled grid. The title dates use the current culture's month names.
                    Me.TabCategoryWiseSalesReport.SelectTab(Me.TabPgResult)
                    Me.Cursor = Cursors.Default
                    Me.btnRptPrint.Enabled = True
                    Application.DoEvents()
                    ApplyGridSettings()
                    Me.UiCtrlGridBar1.txtGridTitle.Text = String.Format("Month Wise Shop Sales Report ( {0} To {1} )", Me.dtpFromDate.Value.ToString("dd/MMM/yyyy"), Me.dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ' When no rows are found, the progress bar is closed before the message box so
                    ' it does not stay over the dialog.
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default

                End If
            End If

        Catch ex As Exception
            ' The progress bar and cursor are restored before the error is rethrown.
            ' btnGenerateReport_Click then shows the message.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The security list is loaded first because ApplySecurity, called last, reads it. The report
    ''' template control is given the shop list, the date pickers and the product control before its
    ''' own ConfigureControl runs.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.btnRptPrint.Enabled = False
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)

            ctrlProductSelection.ConfigureControl()
            SetButtonImages()
            Me.lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            Me.lstShopInfo.ConfigureControl()
            Me.lstShopInfo.ShowMagnifierButton = True
            Me.lstShopInfo.ShowResetAllButton = True

            Me.UiCtrlReportTemplate1.Form = Me
            Me.UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
            Me.UiCtrlReportTemplate1.StartDateTimePicker = Me.dtpFromDate
            Me.UiCtrlReportTemplate1.EndDateTimePicker = Me.dtpToDate
            Me.UiCtrlReportTemplate1.Control = Me.ctrlProductSelection
            Me.UiCtrlReportTemplate1.ConfigureControl()
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.EnumDataMode.Save)
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try

            ' The MDI shop combo is switched off each time this form is activated.
            ModUtlGlobalFunctions.SetShopComboOnMDI(False)

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' New, Save, Update, Delete, Cancel and Exit all just close this report form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnDelete.Click, btnExit.Click, btnNew.Click, btnSave.Click, btnUpdate.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click

    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form, but only while the Exit button is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control And e.KeyCode = Windows.Forms.Keys.X Then
                If Me.btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' The report is only built once validation passes. Any error from ShowResult is shown as a
    ''' message here.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate(Utility.EnumDataMode.Save) = False Then
                Exit Sub
            End If
            ShowResult()

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' All rows are deleted from tblSalesReport first, so the table holds only the current grid
    ''' once Save has run. The report parameters are added and the viewer is opened only if both the
    ''' delete and Save report success. This handler has no Try block.
    ''' </summary>
    Private Sub btnRptPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRptPrint.Click
        If IsValidate(Utility.EnumDataMode.Save) = False Then
            Exit Sub
        End If
        Dim strQuery As String = "DELETE FROM tblSalesReport"
        Dim objDeleteQueryExecutingDal As New AtsMonthlySalesReportDal
        If objDeleteQueryExecutingDal.ExecuteQuery(strQuery, "") Then
            If Save() Then
                FunAddReportPramaters()
                Dim rptFrmMain As New rptViewer
                rptFrmMain.Text = Me.Text
                rptFrmMain.Show()
            End If
        End If
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Template index 0 restores the defaults: sales and returns, values, and the year up to the
    ''' server's current time. Any other template restores the option buttons from tbl, whose rows
    ''' are found by each control's name in the "Key_Values" column. Rows.Find needs tbl to have a
    ''' primary key, and a missing row makes the lookup throw; the error is shown as a message. The
    ''' dates are not changed for saved templates.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange

        Try

            If Me.UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.optSalesReturn.Checked = True
                Me.optValue.Checked = True
                Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddYears(-1)
                Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
            Else

                Me.optSalesReturn.Checked = CBool(tbl.Rows.Find(Me.optSalesReturn.Name)("Key_Values"))
                Me.optSales.Checked = CBool(tbl.Rows.Find(Me.optSales.Name)("Key_Values"))
                Me.optReturn.Checked = CBool(tbl.Rows.Find(Me.optReturn.Name)("Key_Values"))
                Me.optValue.Checked = CBool(tbl.Rows.Find(Me.optValue.Name)("Key_Values"))
                Me.optQty.Checked = CBool(tbl.Rows.Find(Me.optQty.Name)("Key_Values"))

            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
