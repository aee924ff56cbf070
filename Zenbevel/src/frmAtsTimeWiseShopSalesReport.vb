Imports DAL
Imports Utility
Partial Public Class frmAtsTimeWiseShopSalesReport
    Implements IGeneral, IReportsInterface
    ''' <summary>
    ''' Security control list for this form, filled in Load by GetFormSecurityControls.
    ''' ApplySecurity and FunAddReportPramaters treat a missing "btnPrint" or "btnExport" key as a
    ''' missing right. Load fills it before calling ApplySecurity, so any new caller must also run
    ''' after Load.
    ''' </summary>
    Dim mobjControlList As Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty

    Private Enum EnumGridDetail
        ProductCode
        ProductName
        Size
        Colour
        Quantity
        Rate
        Amount
    End Enum

    ''' <summary>
    ''' Takes the print button's picture from the shared large image list by the key "Print". Load
    ''' calls it once.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnRptPrint.ImageList = gobjMyBigImageListForOperationBar
        btnRptPrint.ImageKey = "Print"
    End Sub


    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' The data source is cleared first so the display and value member names are applied
            ' before the new shop table is bound.
            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            lstShopInfo.ListItem.DataSource = (New AtsInventorySnapshotDal).GetShops(gObjUserInfo)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Formats every column except index 0, which Save reads as the shop name. Each of these
    ''' columns is summed in the footer, right aligned, and given a number format. Its decimal count
    ''' comes from gintQtyRound in quantity mode and from gintAmountRound otherwise. For example, a
    ''' rounding of 2 gives "###,###,##0.00", so 1234.5 shows as 1,234.50, and a rounding of 0 drops
    ''' the decimals. Errors are shown to the user, not rethrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Dim objColumn As Janus.Windows.GridEX.GridEXColumn

        Try
            ' ShowResult calls this only after RetrieveStructure, so the columns already match the
            ' newly bound table.
            For Each objColumn In Me.grdAllRecords.RootTable.Columns
                If objColumn.Index > 0 Then
                    objColumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    objColumn.HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    objColumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

                    If optQty.Checked = True Then
                        objColumn.FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        objColumn.TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    Else
                        objColumn.FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                        objColumn.TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    End If

                End If
            Next
            ' Captions are applied after the formats, under this form's name and the grid name.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Adding and Browsing both disable all four navigation buttons and Editing enables them. Any
    ''' other mode leaves them as they are. This screen only ever passes Browsing.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.Adding Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Editing Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Browsing Then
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
    ''' The Mode argument is not read: the five data-entry buttons are always disabled, and
    ''' navigation is forced to the browsing state. The grid bar's export and print buttons are
    ''' switched off when the matching key is absent from mobjControlList. They are never switched
    ''' back on here.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Browsing)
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
    ''' <summary>
    ''' Returns False after showing a message and focusing the control at fault, and True only when
    ''' every check passes. Dates are compared by their date part only. For example, a from-value of
    ''' 23:00 and a to-value of 01:00 on the same day still pass.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
            ' A time range may run past midnight (the screen opens on the last 12 hours), so the
            ' times are not compared.
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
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
    ''' <summary>
    ''' Copies the grid into tblSalesReport inside a single transaction, so either every insert
    ''' commits or none does. The grid must already have been filled by ShowResult. It returns True
    ''' only after a commit. Any failure rolls back and the exception is rethrown to the caller.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Dim Connection As New SqlClient.SqlConnection(DAL.SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlClient.SqlTransaction = Connection.BeginTransaction
        Try
            Dim objDal As New AtsTimeWiseShopSalesReportDal
            Dim intRow As Integer
            Dim intCol As Integer
            Dim dateDate As Date
            Dim decSales As Double
            Dim strName As String
            Dim qry As String
            ' Only Record rows are written, so group and total rows in the grid are skipped.
            For intRow = 0 To grdAllRecords.RowCount - 1 Step 1
                With grdAllRecords.GetRow(intRow)
                    If .RowType = Janus.Windows.GridEX.RowType.Record Then
                        strName = .Cells(0).Value
                        ' Column 0 (the shop name) and the last column are left out. For a grid
                        ' with 5 columns, intCol runs 1, 2, 3.
                        For intCol = 1 To Me.grdAllRecords.RootTable.Columns.Count - 2 Step 1

                            ' Val turns a blank or non-numeric cell into 0, so such cells are
                            ' skipped along with real zeros and produce no row.
                            If Val(.Cells(intCol).Value) <> 0 Then

                                ' The column caption is converted to a Date by implicit
                                ' conversion. A caption that does not parse throws, and the catch
                                ' block then rolls back every insert made so far.
                                dateDate = Me.grdAllRecords.RootTable.Columns(intCol).Caption
                                decSales = .Cells(intCol).Value
                                ' The selected from-date and to-date are stored on every row in
                                ' yyyy-MMM-dd form, next to the period taken from the caption and
                                ' the cell value.
                                qry = " INSERT INTO tblSalesReport(shopname, [Month], Sales, StartDate, EndDate) VALUES " & _
                                    "    (@ShopName,'" & dateDate & "','" & decSales & "','" & dtpFromDate.Value.Date.ToString("yyyy-MMM-dd") & "', '" & dtpToDate.Value.Date.ToString("yyyy-MMM-dd") & "') "


                                DAL.SQLHelper.ExecuteNonQuery(Transaction, CommandType.Text, qry, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@ShopName", strName)})
                            End If

                        Next
                    End If
                End With
            Next
            Transaction.Commit()
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            ' The connection is disposed in Finally, so it is released on both commit and
            ' rollback.
            Connection.Dispose()
        End Try
        Return True

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function
    ''' <summary>
    ''' Builds the report settings the viewer needs: the report file, the company name and address
    ''' from system configuration, header flags, and print and export rights. It stores them in the
    ''' shared gObjMyAppHashTable under the frmClockWiseSales key. The rights are written as the
    ''' strings "True" or "False", using the same mobjControlList check as ApplySecurity.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim Hash As New Hashtable
        Hash.Add("ReportPath", "\Sales Reports\rptShopClockWiseSales.rpt")
        Hash.Add("StrCompanyName", Utility.Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
        Hash.Add("StrCompanyAddress", Utility.Utility.GetSystemConfigurationValue("Company_Address"))
        Hash.Add("ShowHeader", "True")
        Hash.Add("ShowAddress", "True")

        If mobjControlList("btnPrint") Is Nothing Then
            Hash.Add("PrintRights", "False")
        Else
            Hash.Add("PrintRights", "True")
        End If
        If mobjControlList("btnExport") Is Nothing Then
            Hash.Add("ExportRights", "False")
        Else
            Hash.Add("ExportRights", "True")
        End If

        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.frmClockWiseSales, Hash)
    End Sub

    ''' <summary>
    ''' Counts month boundaries between the two dates with DateDiff and shows one message box per
    ''' month, starting at the from-date. For example, from mid-January to mid-March gives 2, so it
    ''' shows Jan and Feb with their year.
    ''' </summary>
    Private Sub OldShowResult()
        Try
            Dim intMonths As Integer = DateDiff(DateInterval.Month, Me.dtpFromDate.Value, Me.dtpToDate.Value)
            Dim date1 As Date = Me.dtpFromDate.Value.Date

            For i As Integer = 1 To intMonths Step 1
                MsgBox(date1.ToString("MMM") & "-" & date1.Year)

                date1 = date1.AddMonths(1)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validates the criteria, queries sales per shop and hour of day, hands the rows to
    ''' MakeDAteAsColumn, then binds and formats the grid. The table that comes back from
    ''' MakeDAteAsColumn is what the grid shows and what Save later writes.
    ''' </summary>
    Private Sub ShowResult()

        Try

            Dim dbSales As New System.Text.StringBuilder
            Dim objClass As New AtsTimeWiseShopSalesReportDal

            If IsValidate() = False Then Exit Sub
            Cursor = Cursors.WaitCursor
            Dim qrySales As DataTable = New DataTable
            Dim dtSales As DataTable = New DataTable
            Dim strQry As String
            ' DoEvents is called repeatedly so the progress bar can paint before the long query
            ' blocks the UI thread.
            ShowProgressBar("", Me)
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            ' SalesDate turns each sale time into an hour label using SQL Server style 100 ("mon
            ' dd yyyy hh:miAM"). right(...,7) gives " 9:05PM", left 2 gives " 9", and ltrim plus
            ' the last two characters make "9 PM". A sale at 23:40 becomes "11 PM". The date
            ' filter covers whole days, from 00:00:00 on the from-date to 23:59:59 on the to-date.
            ' The time pickers are not used in this SQL; they are passed to MakeDAteAsColumn
            ' instead.
            strQry = "SELECT     TOP 100 PERCENT " &
                      "dbo.tblDefShops.shop_id, " &
                      "dbo.tblDefShops.shop_name," &
                      "ltrim(left(right(convert(varchar, dbo.tblSales.sale_date,100),7),2)) +' '+ right(convert(varchar, dbo.tblSales.sale_date,100),2)  AS SalesDate, " &
                      " SUM(ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Discount, " &
                      " SUM(ISNULL(dbo.tblSalesLineItems.qty, 0)) AS qty, " &
                      "SUM(ISNULL(dbo.tblSalesLineItems.Unit_price * dbo.tblSalesLineItems.qty, 0)) AS SalesAmt, " &
                      " SUM(ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0)) AS Mem_Discount, " &
                      " SUM(ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0)) AS mark_discount, " &
                        "SUM(ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0))  AS adjustment_amount " &
                     "FROM         dbo.tblDefProducts INNER JOIN " &
                          "dbo.tblSales INNER JOIN " &
                          "dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND  dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id INNER JOIN " &
                          "dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id INNER JOIN " &
                          "dbo.tblProductItem ON dbo.tblSalesLineItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID ON  " &
                        "dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID  INNER JOIN " &
                          "dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " &
                    "WHERE     tblSales.shop_id in (" & lstShopInfo.SelectedIDs & ")  and ( dbo.tblSales.sale_date >= '" & Me.dtpFromDate.Value.Date.ToString("dd/MMM/yyyy") & " 00:00:00.000') AND (  " &
                    "dbo.tblSales.sale_date <= '" & Me.dtpToDate.Value.Date.ToString("dd/MMM/yyyy") & " 23:59:59.000') "
            ' The product selection control supplies its own condition text, which is appended
            ' only when it is not empty.
            If ctrlProductSelection.WhereString.Length > 0 Then
                strQry += " and " + ctrlProductSelection.WhereString.ToString
            End If

            ' Returns keeps only line items with a negative quantity, and Sales keeps only
            ' positive ones. When the combined sales-and-returns option is chosen, neither filter
            ' is added and zero-quantity lines are kept as well.
            If optReturn.Checked Then
                strQry += " AND tblsaleslineitems.qty < 0 "
            ElseIf optSales.Checked Then
                strQry += " AND tblsaleslineitems.qty > 0 "
            End If
            System.Windows.Forms.Application.DoEvents()
            ' The GROUP BY repeats the exact hour expression, so each shop gets one row per hour
            ' label. Shops are listed by name in descending order.
            strQry += "GROUP BY dbo.tblDefShops.shop_id, dbo.tblDefShops.shop_name, " &
                       "ltrim(left(right(convert(varchar, dbo.tblSales.sale_date,100),7),2)) +' '+ right(convert(varchar, dbo.tblSales.sale_date,100),2)  " &
                      "ORDER BY dbo.tblDefShops.shop_name desc "
            If qrySales.Rows.Count > 0 Then qrySales.Rows.Clear()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            qrySales = objClass.GetDataTable(strQry)
            strQry = ""
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            ' The third argument is "Qty" when quantity mode is selected and "Value" otherwise.
            ' The same choice later decides which rounding ApplyGridSettings uses.
            qrySales = objClass.MakeDAteAsColumn(qrySales, dtpTimeFrom.Value, dtpTimeTo.Value, IIf(optQty.Checked, "Qty", "Value"))
            ' The old source and columns are cleared before RetrieveStructure, so no layout from
            ' the previous run is left on the new table.
            Me.grdAllRecords.DataSource = Nothing
            If Not Me.grdAllRecords.RootTable Is Nothing Then
                grdAllRecords.RootTable.Columns.Clear()
            End If
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            grdAllRecords.DataSource = qrySales
            grdAllRecords.RetrieveStructure()
            If Not qrySales Is Nothing Then
                ' Printing is enabled only when rows came back. An empty result shows the
                ' no-record message, and the grid is left bound to the empty table.
                If qrySales.Rows.Count > 0 Then
                    TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                    Me.Cursor = Cursors.Default
                    btnRptPrint.Enabled = True
                    System.Windows.Forms.Application.DoEvents()
                    ApplyGridSettings()
                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Clock Wise Shop Sales Report Dated ( {0} To {1} )", Me.dtpFromDate.Value.Date.ToString("dd/MMM/yyyy"), Me.dtpToDate.Value.Date.ToString("dd/MMM/yyyy"))

                    EndProgressBar(Me)

                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            ' The progress bar and cursor are reset before the error is rethrown, so the click
            ' handler's message box is not shown over a busy screen.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The security list is loaded first because ApplySecurity, at the end of this handler, reads
    ''' it. The report template is given the form, the shop list, the product control and both date
    ''' pickers before its ConfigureControl call.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            btnRptPrint.Enabled = False
            mobjControlList = GetFormSecurityControls(EnumProjectForms.frmClockWiseSales.ToString)
            ctrlProductSelection.ConfigureControl()
            SetButtonImages()
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            Me.UiCtrlReportTemplate1.Form = Me
            Me.UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
            Me.UiCtrlReportTemplate1.Control = Me.ctrlProductSelection
            Me.UiCtrlReportTemplate1.StartDateTimePicker = Me.dtpFromDate
            Me.UiCtrlReportTemplate1.EndDateTimePicker = Me.dtpToDate
            Me.UiCtrlReportTemplate1.ConfigureControl()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Browsing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every activation, so the MDI shop combo state is set again each time the user
    ''' returns to this form.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every data-entry button, and Exit, is routed here and closes the form. ApplySecurity
    ''' disables all of them except Exit.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnExit.Click, btnDelete.Click, btnNew.Click, btnUpdate.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click, btnLast.Click, btnNext.Click, btnFirst.Click

    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form only while the Exit button is enabled, so the shortcut follows the
    ''' button's state.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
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

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. The criteria are checked, then tblSalesReport is emptied, then the grid
    ''' is saved into it, then the settings are registered, and only then is the viewer opened. The
    ''' printed figures come from the grid as ShowResult last filled it, not from a new query.
    ''' </summary>
    Private Sub btnRptPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRptPrint.Click
        Try
            If IsValidate() = False Then Exit Sub
            ' The DELETE has no WHERE clause, so every row in tblSalesReport is removed before the
            ' new ones are written.
            Dim strDel As String = "DELETE FROM tblSalesReport"
            Dim objclass As New AtsTimeWiseShopSalesReportDal

            If objclass.ExecuteQuery(strDel, "") Then
                If Save() Then
                    FunAddReportPramaters()
                    Dim RptView As New rptViewer
                    RptView.Text = Me.Text
                    RptView.Show()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Template index 0 restores the defaults: sales and returns together, value mode, a date range
    ''' from one year before server time up to now, and a time range covering the last 12 hours. Any
    ''' other template restores the five option buttons and the two time pickers from tbl, keyed by
    ''' control name. The date pickers are not set on this path.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If Me.UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                optSalesReturn.Checked = True
                optValue.Checked = True
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().AddYears(-1)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime()
                dtpTimeFrom.Value = CBOCollectionDAL.GetServerDateTime.AddHours(-12)
                dtpTimeTo.Value = CBOCollectionDAL.GetServerDateTime
                Exit Sub
            End If

            ' Rows.Find needs tbl's primary key to be the control-name column. A name that is not
            ' found returns Nothing, and the indexer then throws, which ends up in the error
            ' message below.
            optSalesReturn.Checked = tbl.Rows.Find(optSalesReturn.Name)("Key_Values")
            optSales.Checked = tbl.Rows.Find(optSales.Name)("Key_Values")
            optReturn.Checked = tbl.Rows.Find(optReturn.Name)("Key_Values")
            optValue.Checked = tbl.Rows.Find(optValue.Name)("Key_Values")
            optQty.Checked = tbl.Rows.Find(optQty.Name)("Key_Values")

            dtpTimeFrom.Value = tbl.Rows.Find(dtpTimeFrom.Name)("Key_Values")
            dtpTimeTo.Value = tbl.Rows.Find(dtpTimeTo.Name)("Key_Values")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try


    End Sub
End Class
