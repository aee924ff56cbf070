' Builds a ledger for one chosen supplier over a date range and shows it either in a two-level
' grid or through a Crystal report viewer. A click on generate or print first runs
' proLedgerReport, which refills a database work table with every purchase, payment and return for
' that supplier plus a running balance. GoForSelectionCriteria then recreates two database views
' from the current form values: one limits the work table to the date range, and one computes the
' opening balance before that range. The grid path reads both views, plus invoice and return line
' items, into a DataSet joined by a relation. The print path passes its parameters through a
' shared hashtable. Each run rewrites the views and the work table, so they only describe the last
' supplier and dates requested.
Imports System.Text
Imports Utility.Utility
Imports System.Data.SqlClient
Imports DAL
Imports Microsoft.Reporting.WinForms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports MessageBoxManager

Public Class rptSupplierLedger
    Implements IGeneral, IReportsInterface
    ''' <summary>
    ''' Name-value list of the controls this form's user is allowed, loaded once at form load.
    ''' FunAddReportPramaters reads it to decide print and export rights, so it must be filled
    ''' before any print.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty

    ''' <summary>
    ''' Positions of the columns returned by the ledger query in btnGenerateReport_Click, used as
    ''' column indexes in the grid. Only the order counts, so index 6 lands on the query's Payment
    ''' column and index 7 on its Supplies column, whatever the member names say. Adding or
    ''' reordering query columns shifts every index here.
    ''' </summary>
    Public Enum EnumGrid
        SupplierID
        VDate
        VType
        PayMode
        Ref
        Description
        Purchasing
        Payment
        Balance
        Opening
        Code
        Name
        Type
    End Enum

    ''' <summary>
    ''' Column positions of the purchase detail query, in the same order as its SELECT list, used to
    ''' address the grid's child table.
    ''' </summary>
    Public Enum EnumGridDetail
        SupplierID
        [Date]
        Vtype
        InvoiceNo
        Code
        Name
        SizeName
        ColorName
        Rate
        Qty
        GrossTotal
        Discount
        NetTotal
    End Enum
#Region "Function"
#Region "Implemented"
    ''' <summary>
    ''' Sets formats, totals and hidden columns on the parent ledger table and on the first child
    ''' table. It assumes RetrieveStructure has already built both, which btnGenerateReport_Click
    ''' does just before calling it. Errors are shown rather than raised.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            With grdAllRecords
                .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
                .AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                .FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                .FilterRowInfoText = "Search here...."

                ' With gintAmountRound = 2 the pattern becomes "###,###,##0.00", so 1234567.5
                ' shows as 1,234,567.50; with 0 it shows 1,234,568 with no decimal part. The same
                ' pattern is built again for each amount column below, and gintQtyRound plays this
                ' role for quantities.
                .RootTable.Columns(EnumGrid.Purchasing).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.Columns(EnumGrid.Purchasing).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                ' Sum puts a total for this column in the grid's total row; the Balance column
                ' below gets a format but no aggregate.
                .RootTable.Columns(EnumGrid.Purchasing).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .RootTable.Columns(EnumGrid.Purchasing).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

                .RootTable.Columns(EnumGrid.Payment).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.Columns(EnumGrid.Payment).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.Columns(EnumGrid.Payment).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .RootTable.Columns(EnumGrid.Payment).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .RootTable.Columns(EnumGrid.Balance).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.Columns(EnumGrid.Balance).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                ' Supplier ID, code, name, opening and type stay in the data for the relation and
                ' the title line, but are hidden from view.
                .RootTable.Columns(EnumGrid.SupplierID).Visible = False
                .RootTable.Columns(EnumGrid.Name).Visible = False
                .RootTable.Columns(EnumGrid.Code).Visible = False
                .RootTable.Columns(EnumGrid.Opening).Visible = False
                .RootTable.Columns(EnumGrid.Type).Visible = False
                ' Captions are applied after the parent formatting and before the child settings,
                ' looked up by this form's name and the grid's name.
                ApplyGridCaptions(Me.Name, .Name, grdAllRecords, "")

                'settings for grdChild
                .RootTable.ChildTables(0).Columns(EnumGridDetail.Date).Visible = False
                .RootTable.ChildTables(0).Columns(EnumGridDetail.Rate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

                .RootTable.ChildTables(0).Columns(EnumGridDetail.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
                .RootTable.ChildTables(0).Columns(EnumGridDetail.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
                .RootTable.ChildTables(0).Columns(EnumGridDetail.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


                .RootTable.ChildTables(0).Columns(EnumGridDetail.GrossTotal).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.ChildTables(0).Columns(EnumGridDetail.GrossTotal).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.ChildTables(0).Columns(EnumGridDetail.GrossTotal).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                .RootTable.ChildTables(0).Columns(EnumGridDetail.Discount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.ChildTables(0).Columns(EnumGridDetail.Discount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.ChildTables(0).Columns(EnumGridDetail.Discount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                .RootTable.ChildTables(0).Columns(EnumGridDetail.NetTotal).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.ChildTables(0).Columns(EnumGridDetail.NetTotal).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
                .RootTable.ChildTables(0).Columns(EnumGridDetail.NetTotal).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                ' The relation's four key columns are hidden in the child, because each child row
                ' sits under a parent row that already shows them.
                .RootTable.ChildTables(0).Columns(EnumGridDetail.SupplierID).Visible = False
                .RootTable.ChildTables(0).Columns(EnumGridDetail.Date).Visible = False
                .RootTable.ChildTables(0).Columns(EnumGridDetail.Vtype).Visible = False
                .RootTable.ChildTables(0).Columns(EnumGridDetail.InvoiceNo).Visible = False
                ' Shows a header above each child table.
                .RootTable.ChildTables(0).TableHeader = Janus.Windows.GridEX.InheritableBoolean.True
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ignores Mode and always disables every edit button and all four navigation buttons, since
    ''' this form only reads data.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.None)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Loads all suppliers into the combo and inserts a placeholder row with ID 0 at position 0.
    ''' IsValidate and ReSetControls both rely on the placeholder being index 0.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim objDAL As New DAL.SupplierDAL
            Dim objDs As DataTable
            Dim objDataRow As DataRow
            objDs = objDAL.GetAll("")
            cboSupplier.ValueMember = "Supplier ID"
            cboSupplier.DisplayMember = "Supplier Name"
            objDataRow = objDs.NewRow()
            objDataRow.Item("Supplier ID") = 0
            objDataRow.Item("Supplier Name") = "---Select---"
            objDs.Rows.InsertAt(objDataRow, 0)
            cboSupplier.DataSource = objDs
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Returns True only when a real supplier is chosen and the from date does not come after the
    ''' to date. On either failure it shows a message and focuses the control concerned.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Index 0 is the placeholder added by FillCombos and -1 means nothing is selected, so
            ' both are rejected.
            If cboSupplier.SelectedIndex < 1 Then
                ShowErrorMessage(GetMessageString("gMsgSupplierValidation"))
                cboSupplier.Focus()
                Return False
            End If
            ' The from date is cut to its day while the to date keeps its time, so choosing the
            ' same day for both passes. Exit Function here returns the default Boolean, False.
            If dtpFromDate.Value.Date > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Exit Function
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sets the product detail checkbox from the Product_Detail configuration value. CBool raises
    ''' if the value cannot be read as a Boolean, and that error is shown.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            chkProductDetail.Checked = CBool(GetSystemConfigurationValue("Product_Detail"))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the filters to their starting state: the to date becomes today on the server and the
    ''' supplier goes back to the placeholder.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' The month is subtracted from the picker's current value, not from today, so each
            ' call moves it one more month back: the 15th of one month becomes the 15th of the
            ' month before, and a second call goes back one month further.
            dtpFromDate.Value = dtpFromDate.Value.AddMonths(-1)
            ' Takes the date part of the server's clock, not the local machine's.
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            cboSupplier.SelectedIndex = 0
            cboSupplier.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    ''' <summary>
    ''' Replaces the print button's text with the Print image from the shared image list. Any error
    ''' is ignored and the button keeps its designed look.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        Try
            btnPrint.Text = String.Empty
            btnPrint.ImageList = gobjMyBigImageListForOperationBar
            btnPrint.ImageKey = "Print"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Add and None disable the four navigation buttons and Update enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Add Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Update Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.None Then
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
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Gathers the report file path, company details, date range, rounding and rights into one
    ''' hashtable. It stores that table in the shared application hashtable under the
    ''' ReportParameters key, ready for the report viewer that opens right after.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim hshForm As New Hashtable
            ' Path of the report file, passed as a relative path.
            hshForm.Add("ReportPath", "\Account Reports\RptVendorLedger.rpt")

            hshForm.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            hshForm.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            ' Both dates are passed as text in day, month name, year form rather than as date
            ' values.
            hshForm.Add("strDate", Format(dtpFromDate.Value, "dd/MMM/yyyy"))
            hshForm.Add("EndDate", Format(dtpToDate.Value, "dd/MMM/yyyy"))
            ' The rounding digit count is passed unchanged under this key.
            hshForm.Add("blnEnablePointInValue", gintAmountRound)
            ' Convert.ToBoolean accepts only True or False text here and raises on anything else;
            ' the error goes to the caller.
            If (Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString)) Then
                hshForm.Add("ShowHeader", True)
            Else
                hshForm.Add("ShowHeader", False)
            End If
            If (Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString)) Then
                hshForm.Add("ShowAddress", True)
            Else
                hshForm.Add("ShowAddress", False)
            End If
            'Adding rights
            If (mobjControlList.Item("btnPrint") Is Nothing) = True Then
                ' A right is granted when the control's name is in the list loaded at form load.
                ' It is passed as the text True or False, not as a Boolean.
                hshForm.Add("PrintRights", "False")
            Else
                hshForm.Add("PrintRights", "True")
            End If

            If (mobjControlList.Item("btnExport") Is Nothing) = True Then
                hshForm.Add("ExportRights", "False")
            Else
                hshForm.Add("ExportRights", "True")
            End If
            ' Hashtable.Add raises if the ReportParameters key is already present, so the entry
            ' from any earlier print must be removed before this runs again.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportParameters, hshForm)


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region "All Events goes here."

    ''' <summary>
    ''' Serves both the generate and print buttons, told apart by the sender's name. Both paths
    ''' first rebuild the database work table and views. Print then opens the report viewer;
    ''' generate loads the results into the grid and switches to the results tab.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click, btnPrint.Click
        Try
            ' Validation fails before the progress bar starts, but the Finally block below still
            ' runs on this early exit.
            If IsValidate() = False Then
                Exit Sub
            End If
            ShowProgressBar("", Me)
            Dim btn As Button = CType(sender, Button)
            Dim blnFlag As Boolean
            ' Must run before GoForSelectionCriteria, because it may move the from date forward
            ' and the views built next use that adjusted date.
            proLedgerReport()
            ' Returns False only when building the views failed, in which case the message has
            ' already been shown and neither output is produced.
            blnFlag = GoForSelectionCriteria()
            If btn.Name = btnPrint.Name Then
                If (blnFlag <> False) Then
                    FunAddReportPramaters()
                    Dim frmPurchaseSummaryReport As New rptViewer
                    frmPurchaseSummaryReport.Text = Me.Text
                    frmPurchaseSummaryReport.Show()
                End If

            ElseIf btn.Name = btnGenerateReport.Name Then
                If (blnFlag <> False) Then
                    Dim dt1 As DataTable
                    Dim dt2 As DataTable
                    Dim DS As DataSet
                    Dim strQuery As New StringBuilder
                    ' Reads ledger rows already limited to the supplier and date range by the two
                    ' views; the query has no WHERE clause of its own.
                    strQuery.AppendLine(" SELECT    tblDefSuppliers.Supplier_ID,  convert(datetime,Convert(varchar, left(vwvendorLedger.voucher_date,11),102),102) [V Date], vwvendorLedger.voucher_type [V Type], vwvendorLedger.Payment_mode [Pay Mode],  vwvendorLedger.Reference [Ref. No], vwvendorLedger.comment Description,  ")
                    strQuery.AppendLine(" vwvendorLedger.debit_amount Payment, vwvendorLedger.credit_amount Supplies, isnull(vwvendorLedger.Balance,0) Balance ,  vwOpeningBalanceVendor.Opening ,")
                    strQuery.AppendLine(" tblDefSuppliers.field_name, tblDefSuppliers.field_code,  ")
                    ' Type is 1 for purchases, 2 for returns and 3 for anything else. It is a
                    ' relation key matching the VType values 1 and 2 in the detail query, so only
                    ' purchase and return lines can have child rows.
                    strQuery.AppendLine(" case when(vwvendorLedger.voucher_type = 'Purchase') then 1 else case when( vwvendorLedger.voucher_type = 'Return') then 2 else 3 end end as Type")
                    ' The RIGHT OUTER JOIN keeps the supplier's row from the opening balance view
                    ' even when no ledger row falls in the range. The result is one row with empty
                    ' ledger fields, a Balance of 0 and the opening amount.
                    strQuery.AppendLine(" FROM         vwvendorLedger AS vwvendorLedger RIGHT OUTER JOIN ")
                    strQuery.AppendLine("   vwOpeningBalanceVendor AS vwOpeningBalanceVendor ON vwvendorLedger.Vendor_id = vwOpeningBalanceVendor.Vendor_id INNER JOIN ")
                    strQuery.AppendLine(" tblDefSuppliers AS tblDefSuppliers ON vwOpeningBalanceVendor.Vendor_id = tblDefSuppliers.supplier_id ")


                    ' Runs the built text as a plain command with no parameters.
                    dt1 = New DAL.DALReports().GetDataTable(strQuery.ToString, Nothing, CommandType.Text)
                    dt1.TableName = "Supplier Ledger"
                    ' Every row carries the same Opening value from the view, so the first row's
                    ' value is used to build a synthetic first line.
                    If dt1.Rows.Count <> 0 Then
                        Dim OPening As Double
                        ' TryParse leaves 0 when the value is empty or not a number.
                        Double.TryParse(dt1.Rows(0)("Opening").ToString, OPening)
                        Dim dr As DataRow = dt1.NewRow
                        ' Column 5 is Description and column 8 is Balance. All other columns stay
                        ' empty, so this row has no supplier, date or type and matches no child
                        ' rows. For example, an opening of 2500 with two decimals reads "Opening
                        ' Balance >> 2,500.00".
                        dr(5) = "Opening Balance >> " & OPening.ToString(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound)))
                        dr(8) = OPening
                        dt1.Rows.InsertAt(dr, 0)
                    End If

                    ' Detail query: one row per purchased or returned item in the date range, for
                    ' all suppliers. The relation below attaches each row to its ledger line.
                    strQuery = New StringBuilder
                    strQuery.AppendLine(" SELECT     tblSupplierInvoice.supplier_id, CONVERT(datetime, CONVERT(varchar, LEFT(tblSupplierInvoice.invoice_date, 11), 102), 102) AS Date, 1 as VType ,  tblSupplierInvoice.Invoice_no, ")
                    strQuery.AppendLine(" CASE WHEN (tblDefLineItems.IsAssortmentEnabled = 0)   ")
                    ' Products without assortment use their code alone; the others add size and
                    ' colour codes, giving code-size-colour.
                    strQuery.AppendLine(" THEN tblDefProducts.Product_code ELSE tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code END AS [Product Code],  ")
                    strQuery.AppendLine(" tblDefProducts.item_name AS [Product Name], tblDefSizes.field_name AS Size, tblDefCombinitions.field_name AS Color,   ")
                    strQuery.AppendLine(" ISNULL(tblProductionInventory.Product_Unit_Price, 0) AS Rate, tblProductionInventory.transfer_quantity AS Qty,   ")
                    strQuery.AppendLine(" ISNULL(tblProductionInventory.Product_Unit_Price, 0) * tblProductionInventory.transfer_quantity AS [Gross Total],   ")
                    strQuery.AppendLine(" ISNULL(tblProductionInventory.Product_Discount_amount, 0) AS Discount, ISNULL(tblProductionInventory.Product_Unit_Price, 0)   ")
                    strQuery.AppendLine(" * tblProductionInventory.transfer_quantity - ISNULL(tblProductionInventory.Product_Discount_amount, 0) AS [Net Total]  ")
                    strQuery.AppendLine(" FROM         tblSupplierInvoice INNER JOIN  ")
                    ' Invoice lines are found through the shop and batch number they share with
                    ' inventory rows of batch type Purchase.
                    strQuery.AppendLine("   tblProductionInventory ON tblSupplierInvoice.shop_id = tblProductionInventory.shop_id AND   ")
                    strQuery.AppendLine(" tblSupplierInvoice.batch_no = tblProductionInventory.Batch_No INNER JOIN  ")
                    strQuery.AppendLine(" tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  ")
                    strQuery.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN  ")
                    strQuery.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN  ")
                    strQuery.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN  ")
                    strQuery.AppendLine(" tblDefLineItems ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id  ")
                    ' Dates are compared by day and bounded at both ends by the picker dates in
                    ' yyyy-MM-dd form.
                    strQuery.AppendLine(" WHERE     (tblProductionInventory.batch_type = N'Purchase') and " _
                    & "CONVERT(datetime, CONVERT(varchar, LEFT(tblSupplierInvoice.invoice_date, 11), 102), 102) between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'  ")
                    ' Closing invoices are excluded here, as they are from the ledger rows.
                    strQuery.AppendLine(" AND tblSupplierInvoice.invoice_no <> 'ClosingInv' ")

                    ' The union takes its column names from the first SELECT, so return numbers
                    ' arrive under Invoice_no, which is where the relation below looks for them.
                    strQuery.AppendLine(" union all ")
                    strQuery.AppendLine(" SELECT     tblSuppPurchaseReturn.supplier_id, CONVERT(datetime, CONVERT(varchar, LEFT(tblSuppPurchaseReturn.return_date, 11), 102), 102) AS Date,  ")
                    strQuery.AppendLine(" 2 AS VType, tblSuppPurchaseReturn.return_no, CASE WHEN (tblDefLineItems.IsAssortmentEnabled = 0)  ")
                    strQuery.AppendLine(" THEN tblDefProducts.Product_code ELSE tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code END AS [Product Code], ")
                    strQuery.AppendLine(" tblDefProducts.item_name AS [Product Name], tblDefSizes.field_name AS Size, tblDefCombinitions.field_name AS Color,  ")
                    ' Return quantity and gross are negated, and net is price times the negated
                    ' quantity minus discount. Example with price 50, quantity 3 and discount 10:
                    ' a purchase line has gross 150 and net 140, while a return line has gross
                    ' -150 and net -160.
                    strQuery.AppendLine(" ISNULL(tblProductionInventory.Product_Unit_Price, 0) AS Rate, tblProductionInventory.transfer_quantity * -1 AS Qty,  ")
                    strQuery.AppendLine(" ISNULL(tblProductionInventory.Product_Unit_Price, 0) * tblProductionInventory.transfer_quantity * -1 AS [Gross Total],  ")
                    strQuery.AppendLine(" ISNULL(tblProductionInventory.Product_Discount_amount, 0) AS Discount, ISNULL(tblProductionInventory.Product_Unit_Price, 0)  ")
                    strQuery.AppendLine(" * (- tblProductionInventory.transfer_quantity) - ISNULL(tblProductionInventory.Product_Discount_amount, 0)  AS [Net Total] ")
                    strQuery.AppendLine(" FROM         tblProductionInventory INNER JOIN ")
                    strQuery.AppendLine("   tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN ")
                    strQuery.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                    strQuery.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                    strQuery.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN ")
                    strQuery.AppendLine(" tblDefLineItems ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id INNER JOIN ")
                    strQuery.AppendLine(" tblSuppPurchaseReturn ON tblProductionInventory.Batch_No = tblSuppPurchaseReturn.return_batchno AND  ")
                    strQuery.AppendLine(" tblProductionInventory.shop_id = tblSuppPurchaseReturn.shop_id ")
                    strQuery.AppendLine(" WHERE     (tblProductionInventory.batch_type = N'Return') AND CONVERT(datetime, CONVERT(varchar, LEFT(tblSuppPurchaseReturn.return_date, 11), 102), 102)  ")
                    strQuery.AppendLine("   BETWEEN '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'  ")


                    ' The table name becomes the name of the child band.
                    dt2 = New DAL.DALReports().GetDataTable(strQuery.ToString, Nothing, CommandType.Text)
                    dt2.TableName = "Purchase Detail"

                    ' Both tables must belong to one DataSet before a relation between them can be
                    ' added.
                    DS = New DataSet
                    DS.Tables.Add(dt1)
                    DS.Tables.Add(dt2)

                    ' The ledger keys (supplier, date, reference, type) line up by array position
                    ' with the detail keys (supplier, date, invoice number, VType). The order of
                    ' the assignments does not matter, only the index each column goes into.
                    Dim D1(3) As DataColumn
                    D1(0) = dt1.Columns("Supplier_ID")
                    D1(1) = dt1.Columns("V Date")
                    D1(3) = dt1.Columns("Type")
                    D1(2) = dt1.Columns("Ref. No")

                    Dim D2(3) As DataColumn
                    D2(0) = dt2.Columns("Supplier_ID")
                    D2(1) = dt2.Columns("Date")
                    D2(3) = dt2.Columns("VType")
                    D2(2) = dt2.Columns("Invoice_No")

                    ' False means no unique or foreign key constraints are created. Duplicate
                    ' ledger keys, the keyless opening row and detail rows without a parent are
                    ' therefore all allowed.
                    DS.Relations.Add("Supplies Detail", D1, D2, False)

                    ' The grid is bound to the ledger table; the detail rows reach it only through
                    ' the relation.
                    grdAllRecords.DataSource = dt1
                    ' Rebuilds the grid columns from the data, including the child table from the
                    ' relation, which ApplyGridSettings then formats.
                    grdAllRecords.RetrieveStructure(True)
                    ApplyGridSettings()
                    ' Called directly so the product columns follow the checkbox after the grid
                    ' structure is rebuilt.
                    chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
                    ' Row 1 is read because row 0 is the opening line, which has no supplier
                    ' fields; index 11 is field_code and index 10 is field_name. With no rows at
                    ' all, no opening line was added, this read raises, and the message is shown.
                    UiCtrlGridBar1.txtGridTitle.Text = "Supplier Ledger: " & dt1.Rows(1).Item(11).ToString & "  ( " & dt1.Rows(1).Item(10).ToString & " ) " & vbCrLf & "  From " & dtpFromDate.Value.Date.ToString(gstrDisplayDateFormat) & " to " & dtpToDate.Value.Date.ToString(gstrDisplayDateFormat)
                    TabSupplierLedgerReport.SelectedTab = tabpgResults
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs on every path, including the early exit after failed validation.
            EndProgressBar(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Shows product name, size and colour in the child table only while the box is checked. Size
    ''' and colour stay hidden whenever the product_code_only setting is anything other than the
    ''' exact text False.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            ' Before the first generate there is no grid structure, so nothing is done.
            If grdAllRecords.RootTable Is Nothing = True Then Exit Sub
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Name).Visible = chkProductDetail.Checked
            ' The setting is compared as text, so the case and spelling must match exactly.
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.SizeName).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.ColorName).Visible = chkProductDetail.Checked
            Else
                grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.SizeName).Visible = False
                grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.ColorName).Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the work table tblVendorAccountLedgerwithDebitCredit for the chosen supplier. It
    ''' creates the table if missing or empties it, moves the from date past the supplier's first
    ''' opening date, and inserts every purchase, cash settlement, payment and return with no date
    ''' limit. It then fills the running Balance. Errors are passed to the caller.
    ''' </summary>
    Private Sub proLedgerReport()
        Try
            Dim _objDALReports As New DALReports
            ' Checks the system catalogue for a user table with this name; an empty result means
            ' the table must be created.
            Dim strQuery As String = "select * from dbo.sysobjects where id = object_id(N'[dbo].[tblVendorAccountLedgerwithDebitCredit]') and OBJECTPROPERTY(id, N'IsUserTable') = 1"
            Dim dt As DataTable = _objDALReports.GetDataTable(strQuery)
            ' The table has no key and every column allows NULL; amounts are stored as float.
            If dt.Rows.Count < 1 Then
                strQuery = " CREATE TABLE [dbo].[tblVendorAccountLedgerwithDebitCredit] ("
                strQuery += "     [Vendor_id] [int] NULL ,"
                strQuery += "     [Vendor_no] [nvarchar] (50) NULL ,"
                strQuery += "     [Vendor_name] [nvarchar] (50) NULL ,"
                strQuery += "     [voucher_date] [datetime] NULL ,"
                strQuery += "     [voucher_type] [nvarchar] (20) NULL ,"
                strQuery += "     [Reference] [nvarchar] (50) NULL ,"
                strQuery += "     [Payment_mode] [nvarchar] (20) NULL ,"
                strQuery += "     [comment] [nvarchar] (250) NULL ,"
                strQuery += "     [debit_amount] [float] NULL ,"
                strQuery += "     [credit_amount] [float] NULL ,"
                strQuery += "     [Balance] [float] NULL"
                strQuery += "      ) ON [PRIMARY]"
                _objDALReports.ExecuteQuery(strQuery, "", Nothing)
            Else
                strQuery = ""
                ' Removes every row regardless of supplier, so the table holds only the current
                ' run's supplier.
                strQuery = " DELETE FROM tblVendorAccountLedgerwithDebitCredit "
                _objDALReports.ExecuteQuery(strQuery, "", Nothing)
            End If


            Dim _objSupplierAccountClosing As New SupplierAccountClosingDAL
            ' If the supplier's first opening date is on or after the from date, the from date
            ' becomes the day after the opening date. For example, an opening on the 10th with a
            ' from date of the 1st gives a from date of the 11th. That new date then feeds the
            ' views and the grid query.
            Dim OpeningDate As Date = SupplierAccountClosingDAL.GetFirstOpeningDate(cboSupplier.SelectedValue)
            ' Formatting to day-month-year text and back drops the time of day, so only calendar
            ' days are compared.
            If CDate(Format(OpeningDate, "dd/MMM/yyyy")) >= CDate(Format(dtpFromDate.Value, "dd/MMM/yyyy")) Then
                dtpFromDate.Value = OpeningDate.AddDays(1)
            End If

            strQuery = ""
            ' The column list fixes the order that each of the four SELECTs below must follow.
            strQuery = "  INSERT INTO tblVendorAccountLedgerwithDebitCredit"
            strQuery += " (Vendor_id, Vendor_no, Vendor_name, voucher_date, voucher_type, Reference, Payment_mode, comment, debit_amount, credit_amount, Balance)"
            ' Purchases: the full invoice cost goes to credit_amount and debit_amount is 0.
            ' Closing invoices are excluded.
            strQuery += " SELECT     tblSupplierInvoice.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,Convert(varchar(10),tblSupplierInvoice.invoice_date,103),103) AS trans_date,"
            strQuery += "                       'Purchase' AS transaction_type, tblSupplierInvoice.invoice_no, tblSupplierInvoice.payment_mode, tblSupplierInvoice.GRN_Comment AS comments, 0 AS debit_amount,"
            ' Credit is the invoice amount plus loading, freight and other expenses, adjustment
            ' and sales tax, each counted as 0 when NULL. Example: 10,000 + 200 + 300 + 0 + 0 +
            ' 1,700 = 12,200.
            strQuery += "                       (isnull(tblSupplierInvoice.invoice_amount,0)+ isnull(tblSupplierInvoice.LoadingExp,0)+ isnull(tblSupplierInvoice.FreightExp,0)+ isnull(tblSupplierInvoice.OtherExp,0) + isnull(adjustment_amount, 0)) + isnull(tblSupplierInvoice.sales_tax, 0)"
            strQuery += "                        AS credit_amount, 0 AS balance"
            strQuery += "  FROM         tblSupplierInvoice INNER JOIN"
            strQuery += "                       tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id"
            strQuery += "  WHERE     (tblSupplierInvoice.supplier_id = '" & cboSupplier.SelectedValue & "')" & vbCrLf
            strQuery += "  AND tblSupplierInvoice.invoice_no<>'ClosingInv'"
            strQuery += "  Union All" & vbCrLf
            strQuery += "  SELECT     tblSupplierInvoice.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,Convert(varchar(10),tblSupplierInvoice.invoice_date,103),103) AS trans_date,"
            ' Cash invoices appear a second time as a payment of the same total on the debit side,
            ' so a cash purchase nets to zero in the balance. This part does not exclude closing
            ' invoices.
            strQuery += "                      'Payment' AS trans_type, tblSupplierInvoice.invoice_no, 'Cash' AS payment_mode, tblSupplierInvoice.GRN_Comment AS comments, (isnull(tblSupplierInvoice.invoice_amount,0)+ isnull(tblSupplierInvoice.LoadingExp,0)+ isnull(tblSupplierInvoice.FreightExp,0)+ isnull(tblSupplierInvoice.OtherExp,0) + isnull(adjustment_amount, 0))"
            strQuery += "                     + isnull(tblSupplierInvoice.sales_tax, 0) AS debit_amount, 0 AS credit_amount, 0 AS balance"
            strQuery += "  FROM         tblSupplierInvoice INNER JOIN"
            strQuery += "                       tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id"
            strQuery += "  WHERE     (tblSupplierInvoice.supplier_id = '" & cboSupplier.SelectedValue & "') AND (tblSupplierInvoice.payment_mode = 'Cash')" & vbCrLf
            strQuery += "  Union All" & vbCrLf
            ' Payments recorded against the supplier account go to debit with their amount and no
            ' invoice number.
            strQuery += "  SELECT     tblSupplierAccounts.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,convert(varchar(10),tblSupplierAccounts.tranaction_date,103),103) AS trans_date,"
            strQuery += "                      'Payment' AS transaction_type, '' AS invoice_no, tblSuppPaymentType.payment_type, tblSupplierPayments.comments,"
            strQuery += "                       tblSupplierAccounts.amount AS debit_amount, 0 AS credit_amount, 0 AS balance"
            strQuery += "  FROM         tblSupplierPayments INNER JOIN"
            strQuery += "                       tblSuppPaymentType ON tblSupplierPayments.payment_type_id = tblSuppPaymentType.payment_type_id INNER JOIN"
            strQuery += "                       tblSupplierAccounts ON tblSupplierPayments.supplier_id = tblSupplierAccounts.supplier_id AND"
            strQuery += "                      tblSupplierPayments.supplier_payment_id = tblSupplierAccounts.transaction_id INNER JOIN"
            strQuery += "                      tblDefSuppliers ON tblSupplierAccounts.supplier_id = tblDefSuppliers.supplier_id"
            strQuery += "  WHERE     (tblSupplierAccounts.transaction_type = 'Payment') AND (tblSupplierAccounts.supplier_id = '" & cboSupplier.SelectedValue & "')" & vbCrLf
            strQuery += "  Union All" & vbCrLf
            strQuery += "  SELECT     tblSuppPurchaseReturn.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,convert(varchar(10),tblSuppPurchaseReturn.return_date,103),103) AS trans_date,"
            strQuery += "                       tblSupplierAccounts.transaction_type,tblSuppPurchaseReturn.return_no AS invoice_no, 'Credit' as payment_mode, tblSuppPurchaseReturn.comments,"
            ' Returns are stored as a negated debit, so a return of 500 enters as a debit of -500
            ' and lowers the running balance by 500.
            strQuery += "                       (- tblSupplierAccounts.amount) AS debit_amount, 0 AS credit_amount, 0 AS balance"
            strQuery += "  FROM         tblSuppPurchaseReturn INNER JOIN"
            strQuery += "                      tblDefSuppliers ON tblSuppPurchaseReturn.supplier_id = tblDefSuppliers.supplier_id INNER JOIN"
            strQuery += "                      tblSupplierAccounts ON tblSuppPurchaseReturn.supplier_id = tblSupplierAccounts.supplier_id AND"
            strQuery += "                      tblSuppPurchaseReturn.return_id = tblSupplierAccounts.transaction_id"
            strQuery += "  WHERE     (tblSuppPurchaseReturn.supplier_id = '" & cboSupplier.SelectedValue & "') AND (tblSupplierAccounts.transaction_type = 'return')"
            ' Rows are inserted ordered by day, then by type in descending text order.
            strQuery += "  ORDER BY trans_date ,transaction_type desc"
            _objDALReports.ExecuteQuery(strQuery, "", Nothing)

            strQuery = ""
            strQuery = "   Declare @mybalance FLOAT "
            strQuery += " set @mybalance = 0"
            ' The variable assignment inside the UPDATE carries a running total from row to row,
            ' so each row's Balance is the sum so far of debit minus credit. Example: a credit of
            ' 1,000 followed by a debit of 400 gives balances of -1,000 and -600. The totals
            ' follow the order in which the engine visits the rows.
            strQuery += " update tblVendorAccountLedgerwithDebitCredit set @mybalance = (@mybalance +debit_amount - credit_amount),Balance = @mybalance"
            _objDALReports.ExecuteQuery(strQuery, "", Nothing)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Recreates two views from the current supplier and dates on every call and returns True once
    ''' both are rebuilt. On any error it shows the message and returns False, which stops both the
    ''' print and grid paths.
    ''' </summary>
    Public Function GoForSelectionCriteria() As Boolean
        Try
            'Supplier Ledger Report
            Dim objDALReports As New DALReports
            Dim dt4 As New DataTable
            ' Creates the view when it is missing; otherwise ALTER VIEW replaces its definition.
            ' Both branches carry the same body.
            Dim strQuery As String = "select * from dbo.sysobjects where id = object_id(N'[dbo].[vwvendorLedger]') and OBJECTPROPERTY(id, N'IsView') = 1"
            dt4 = objDALReports.GetDataTable(strQuery)
            If dt4.Rows.Count < 1 Then
                strQuery = "CREATE VIEW dbo.vwvendorLedger as "
                strQuery += " SELECT     Vendor_id, Vendor_no, Vendor_name, voucher_date, voucher_type, Reference, Payment_mode, comment, debit_amount, credit_amount, "
                strQuery += "                 Balance,(SELECT    config_value"
                strQuery += " From tblRCMSConfiguration"
                strQuery += " WHERE     (config_name = 'Invoice_Company_Name')) As COMPANYNAME,"
                strQuery += " (SELECT     config_value"
                strQuery += " From tblRCMSConfiguration"
                strQuery += " WHERE     (config_name = 'company_address')) AS ADDRESS"
                strQuery += " From dbo.tblVendorAccountLedgerwithDebitCredit"
                ' The from and to dates are written into the view as text, so the view keeps the
                ' last run's dates until it is rebuilt. Company name and address are read from
                ' configuration rows each time the view is queried.
                strQuery += " where  Convert(varchar(10),voucher_date,102) between Convert(Datetime,'" & Format(dtpFromDate.Value, "dd/MMM/yyyy") & "',102) AND Convert(Datetime,'" & Format(dtpToDate.Value, "dd/MMM/yyyy") & "',102)"
                objDALReports.ExecuteQuery(strQuery, "", Nothing)
            Else
                strQuery = "Alter view vwvendorLedger as "
                strQuery += " SELECT     Vendor_id, Vendor_no, Vendor_name, voucher_date, voucher_type, Reference, Payment_mode, comment, debit_amount, credit_amount, "
                strQuery += "                 Balance,(SELECT    config_value"
                strQuery += " From tblRCMSConfiguration"
                strQuery += " WHERE     (config_name = 'Invoice_Company_Name')) As COMPANYNAME,"
                strQuery += " (SELECT     config_value"
                strQuery += " From tblRCMSConfiguration"
                strQuery += " WHERE     (config_name = 'company_address')) AS ADDRESS"
                strQuery += " From dbo.tblVendorAccountLedgerwithDebitCredit"
                strQuery += " where  Convert(varchar(10),voucher_date,102) between Convert(Datetime,'" & Format(dtpFromDate.Value, "dd/MMM/yyyy") & "',102) AND Convert(Datetime,'" & Format(dtpToDate.Value, "dd/MMM/yyyy") & "',102)"
                objDALReports.ExecuteQuery(strQuery, "", Nothing)
            End If

            ' Opening balance view: debit minus credit over the chosen supplier's transactions
            ' dated before the from date, with a row for that supplier even when no such
            ' transactions exist.
            strQuery = "select * from dbo.sysobjects where id = object_id(N'[dbo].[vwOpeningBalanceVendor]') and OBJECTPROPERTY(id, N'IsView') = 1 "
            dt4 = New DataTable
            dt4 = objDALReports.GetDataTable(strQuery)
            If dt4.Rows.Count < 1 Then
                strQuery = "CREATE VIEW vwOpeningBalanceVendor as "
                strQuery += " SELECT     ISNULL(DERIVEDTBL.Opening, 0) AS Opening, dbo.tblDefSuppliers.supplier_id AS Vendor_id"
                ' With no rows before the from date the sums are NULL, and ISNULL turns the result
                ' into 0.
                strQuery += " FROM         (SELECT     ISNULL(SUM(debit_amount) - SUM(credit_amount), 0) AS Opening, supplier_id"
                strQuery += " FROM ("
                strQuery += "  SELECT     tblSupplierInvoice.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,Convert(varchar(10),tblSupplierInvoice.invoice_date,103),103) AS trans_date,"
                strQuery += "                       'Purchase' AS transaction_type, tblSupplierInvoice.invoice_no, tblSupplierInvoice.payment_mode, '' AS comments, 0 AS debit_amount,"
                ' In the opening balance, sales_tax is used as a percentage of invoice plus
                ' adjustment. Example: (10,000 + 0) + 10,000 * 17 / 100 = 11,700. A NULL
                ' adjustment counts as 0; a NULL invoice_amount makes the whole base 0.
                strQuery += "                       isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0) + isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0) , 0) * isnull(tblSupplierInvoice.sales_tax, 0)"
                strQuery += "                       / 100 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSupplierInvoice INNER JOIN"
                strQuery += "                       tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id"
                strQuery += "  WHERE     (tblSupplierInvoice.supplier_id = '" & cboSupplier.SelectedValue & "')" & vbCrLf
                ' Closing invoices are always included, whatever their date.
                strQuery += "  and invoice_no='ClosingInv' "
                ' This UNION removes duplicates across the closing invoices and the other
                ' purchases, so rows equal in every column are counted once.
                strQuery += "  Union "
                strQuery += "  SELECT     tblSupplierInvoice.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,Convert(varchar(10),tblSupplierInvoice.invoice_date,103),103) AS trans_date,"
                strQuery += "                       'Purchase' AS transaction_type, tblSupplierInvoice.invoice_no, tblSupplierInvoice.payment_mode, '' AS comments, 0 AS debit_amount,"
                strQuery += "                       isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0) + isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0) , 0) * isnull(tblSupplierInvoice.sales_tax, 0)"
                strQuery += "                       / 100 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSupplierInvoice INNER JOIN"
                strQuery += "                       tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id"
                strQuery += "  WHERE     (tblSupplierInvoice.supplier_id = '" & cboSupplier.SelectedValue & "')"
                ' Ordinary purchases are skipped on any day, compared as dd/mm/yyyy text, on which
                ' the supplier has a closing invoice. The cash, payment and return parts below
                ' apply the same day filter.
                strQuery += "  and convert(varchar,tblSupplierInvoice.invoice_date,103) not in( "
                strQuery += "  select distinct convert(varchar,tblSupplierInvoice.invoice_date,103) from tblsupplierinvoice "
                strQuery += "  where invoice_no='ClosingInv'  and supplier_id='" & cboSupplier.SelectedValue & "')" & vbCrLf
                strQuery += "  Union All" & vbCrLf
                strQuery += "  SELECT     tblSupplierInvoice.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,Convert(varchar(10),tblSupplierInvoice.invoice_date,103),103) AS trans_date,"
                ' Unlike the ledger table, these amounts leave out loading, freight and other
                ' expenses.
                strQuery += "                      'Payment' AS trans_type, tblSupplierInvoice.invoice_no, 'Cash' AS payment_mode, '' AS comments, isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0)"
                strQuery += "                      + isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0) , 0) * isnull(tblSupplierInvoice.sales_tax, 0) / 100 AS debit_amount, 0 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSupplierInvoice INNER JOIN"
                strQuery += "                       tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id"
                strQuery += "  WHERE     (tblSupplierInvoice.supplier_id = '" & cboSupplier.SelectedValue & "') AND (tblSupplierInvoice.payment_mode = 'Cash')"
                strQuery += "  AND convert(varchar,tblSupplierInvoice.invoice_date,103) not in("
                strQuery += "  select distinct convert(varchar,tblSupplierInvoice.invoice_date,103) from tblsupplierinvoice "
                strQuery += "  where invoice_no='ClosingInv' and supplier_id='" & cboSupplier.SelectedValue & "')" & vbCrLf
                strQuery += "  Union All" & vbCrLf
                strQuery += "  SELECT     tblSupplierAccounts.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,convert(varchar(10),tblSupplierAccounts.tranaction_date,103),103) AS trans_date,"
                strQuery += "                      'Payment' AS transaction_type, '' AS invoice_no, tblSuppPaymentType.payment_type, tblSupplierPayments.comments,"
                strQuery += "                       tblSupplierAccounts.amount AS debit_amount, 0 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSupplierPayments INNER JOIN"
                strQuery += "                       tblSuppPaymentType ON tblSupplierPayments.payment_type_id = tblSuppPaymentType.payment_type_id INNER JOIN"
                strQuery += "                       tblSupplierAccounts ON tblSupplierPayments.supplier_id = tblSupplierAccounts.supplier_id AND"
                strQuery += "                      tblSupplierPayments.supplier_payment_id = tblSupplierAccounts.transaction_id INNER JOIN"
                strQuery += "                      tblDefSuppliers ON tblSupplierAccounts.supplier_id = tblDefSuppliers.supplier_id"
                strQuery += "  WHERE     (tblSupplierAccounts.transaction_type = 'Payment') AND (tblSupplierAccounts.supplier_id = '" & cboSupplier.SelectedValue & "')"
                strQuery += "  AND convert(varchar,tblSupplierAccounts.tranaction_date,103) not in( "
                strQuery += "  select distinct convert(varchar,tblSupplierInvoice.invoice_date,103) from tblsupplierinvoice "
                strQuery += "  where invoice_no='ClosingInv' and supplier_id='" & cboSupplier.SelectedValue & "') " & vbCrLf
                strQuery += "  Union All" & vbCrLf
                strQuery += "  SELECT     tblSuppPurchaseReturn.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,convert(varchar(10),tblSuppPurchaseReturn.return_date,103),103) AS trans_date,"
                strQuery += "                       tblSupplierAccounts.transaction_type,tblSuppPurchaseReturn.return_no AS invoice_no, 'Credit' as payment_mode, tblSuppPurchaseReturn.comments,"
                strQuery += "                       (- tblSupplierAccounts.amount) AS debit_amount, 0 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSuppPurchaseReturn INNER JOIN"
                strQuery += "                      tblDefSuppliers ON tblSuppPurchaseReturn.supplier_id = tblDefSuppliers.supplier_id INNER JOIN"
                strQuery += "                      tblSupplierAccounts ON tblSuppPurchaseReturn.supplier_id = tblSupplierAccounts.supplier_id AND"
                strQuery += "                      tblSuppPurchaseReturn.return_id = tblSupplierAccounts.transaction_id"
                strQuery += "  WHERE     (tblSuppPurchaseReturn.supplier_id = '" & cboSupplier.SelectedValue & "') AND (tblSupplierAccounts.transaction_type = 'return')"
                strQuery += "  AND convert(varchar,tblSupplierAccounts.tranaction_date,103) not in( "
                strQuery += "  select distinct convert(varchar,tblSupplierInvoice.invoice_date,103) from tblsupplierinvoice "
                strQuery += "  where invoice_no='ClosingInv' and supplier_id='" & cboSupplier.SelectedValue & "')"
                ' Only transactions before the from date are summed, grouped by supplier.
                strQuery += " ) as tblVendorAccountLedgerwithDebitCredit WHERE     (Trans_date < '" & Format(dtpFromDate.Value.Date, "dd/MMM/yyyy") & "') GROUP BY supplier_id) DERIVEDTBL RIGHT OUTER JOIN "
                ' The RIGHT OUTER JOIN with the supplier table, filtered on the chosen ID, yields
                ' a row for that supplier even when nothing came before the from date; its Opening
                ' is then 0.
                strQuery += "  dbo.tblDefSuppliers ON DERIVEDTBL.supplier_id = dbo.tblDefSuppliers.supplier_id where dbo.tblDefSuppliers.supplier_id= " & cboSupplier.SelectedValue & ""
                objDALReports.ExecuteQuery(strQuery, "", Nothing)
            Else
                ' Same body as the CREATE branch, so any change must be made in both places.
                strQuery = "Alter view vwOpeningBalanceVendor as "
                strQuery += " SELECT     ISNULL(DERIVEDTBL.Opening, 0) AS Opening, dbo.tblDefSuppliers.supplier_id AS Vendor_id"
                strQuery += " FROM         (SELECT     ISNULL(SUM(debit_amount) - SUM(credit_amount), 0) AS Opening, supplier_id"
                strQuery += " FROM    ( "
                strQuery += "  SELECT     tblSupplierInvoice.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,Convert(varchar(10),tblSupplierInvoice.invoice_date,103),103) AS trans_date,"
                strQuery += "                       'Purchase' AS transaction_type, tblSupplierInvoice.invoice_no, tblSupplierInvoice.payment_mode, '' AS comments, 0 AS debit_amount,"
                strQuery += "                       isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0) + isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0) , 0) * isnull(tblSupplierInvoice.sales_tax, 0)"
                strQuery += "                       / 100 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSupplierInvoice INNER JOIN"
                strQuery += "                       tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id"
                strQuery += "  WHERE     (tblSupplierInvoice.supplier_id = '" & cboSupplier.SelectedValue & "')" & vbCrLf
                strQuery += "  and invoice_no='ClosingInv' "
                strQuery += "  Union "
                strQuery += "  SELECT     tblSupplierInvoice.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,Convert(varchar(10),tblSupplierInvoice.invoice_date,103),103) AS trans_date,"
                strQuery += "                       'Purchase' AS transaction_type, tblSupplierInvoice.invoice_no, tblSupplierInvoice.payment_mode, '' AS comments, 0 AS debit_amount,"
                strQuery += "                       isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0) + isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0) , 0) * isnull(tblSupplierInvoice.sales_tax, 0)"
                strQuery += "                       / 100 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSupplierInvoice INNER JOIN"
                strQuery += "                       tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id"
                strQuery += "  WHERE     (tblSupplierInvoice.supplier_id = '" & cboSupplier.SelectedValue & "')"
                strQuery += "  and convert(varchar,tblSupplierInvoice.invoice_date,103) not in( "
                strQuery += "  select distinct convert(varchar,tblSupplierInvoice.invoice_date,103) from tblsupplierinvoice "
                strQuery += "  where invoice_no='ClosingInv'  and supplier_id='" & cboSupplier.SelectedValue & "')" & vbCrLf
                strQuery += "  Union All" & vbCrLf
                strQuery += "  SELECT     tblSupplierInvoice.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,Convert(varchar(10),tblSupplierInvoice.invoice_date,103),103) AS trans_date,"
                strQuery += "                      'Payment' AS trans_type, tblSupplierInvoice.invoice_no, 'Cash' AS payment_mode, '' AS comments, isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0), 0)"
                strQuery += "                      + isnull(tblSupplierInvoice.invoice_amount + isnull(adjustment_amount, 0) , 0) * isnull(tblSupplierInvoice.sales_tax, 0) / 100 AS debit_amount, 0 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSupplierInvoice INNER JOIN"
                strQuery += "                       tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id"
                strQuery += "  WHERE     (tblSupplierInvoice.supplier_id = '" & cboSupplier.SelectedValue & "') AND (tblSupplierInvoice.payment_mode = 'Cash')"
                strQuery += "  AND convert(varchar,tblSupplierInvoice.invoice_date,103) not in("
                strQuery += "  select distinct convert(varchar,tblSupplierInvoice.invoice_date,103) from tblsupplierinvoice "
                strQuery += "  where invoice_no='ClosingInv' and supplier_id='" & cboSupplier.SelectedValue & "')" & vbCrLf
                strQuery += "  Union All" & vbCrLf
                strQuery += "  SELECT     tblSupplierAccounts.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,convert(varchar(10),tblSupplierAccounts.tranaction_date,103),103) AS trans_date,"
                strQuery += "                      'Payment' AS transaction_type, '' AS invoice_no, tblSuppPaymentType.payment_type, tblSupplierPayments.comments,"
                strQuery += "                       tblSupplierAccounts.amount AS debit_amount, 0 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSupplierPayments INNER JOIN"
                strQuery += "                       tblSuppPaymentType ON tblSupplierPayments.payment_type_id = tblSuppPaymentType.payment_type_id INNER JOIN"
                strQuery += "                       tblSupplierAccounts ON tblSupplierPayments.supplier_id = tblSupplierAccounts.supplier_id AND"
                strQuery += "                      tblSupplierPayments.supplier_payment_id = tblSupplierAccounts.transaction_id INNER JOIN"
                strQuery += "                      tblDefSuppliers ON tblSupplierAccounts.supplier_id = tblDefSuppliers.supplier_id"
                strQuery += "  WHERE     (tblSupplierAccounts.transaction_type = 'Payment') AND (tblSupplierAccounts.supplier_id = '" & cboSupplier.SelectedValue & "')"
                strQuery += "  AND convert(varchar,tblSupplierAccounts.tranaction_date,103) not in( "
                strQuery += "  select distinct convert(varchar,tblSupplierInvoice.invoice_date,103) from tblsupplierinvoice "
                strQuery += "  where invoice_no='ClosingInv' and supplier_id='" & cboSupplier.SelectedValue & "') " & vbCrLf
                strQuery += "  Union All" & vbCrLf
                strQuery += "  SELECT     tblSuppPurchaseReturn.supplier_id, tblDefSuppliers.field_code, tblDefSuppliers.field_name, convert(datetime,convert(varchar(10),tblSuppPurchaseReturn.return_date,103),103) AS trans_date,"
                strQuery += "                       tblSupplierAccounts.transaction_type,tblSuppPurchaseReturn.return_no AS invoice_no, 'Credit' as payment_mode, tblSuppPurchaseReturn.comments,"
                strQuery += "                       (- tblSupplierAccounts.amount) AS debit_amount, 0 AS credit_amount, 0 AS balance"
                strQuery += "  FROM         tblSuppPurchaseReturn INNER JOIN"
                strQuery += "                      tblDefSuppliers ON tblSuppPurchaseReturn.supplier_id = tblDefSuppliers.supplier_id INNER JOIN"
                strQuery += "                      tblSupplierAccounts ON tblSuppPurchaseReturn.supplier_id = tblSupplierAccounts.supplier_id AND"
                strQuery += "                      tblSuppPurchaseReturn.return_id = tblSupplierAccounts.transaction_id"
                strQuery += "  WHERE     (tblSuppPurchaseReturn.supplier_id = '" & cboSupplier.SelectedValue & "') AND (tblSupplierAccounts.transaction_type = 'return')"
                strQuery += "  AND convert(varchar,tblSupplierAccounts.tranaction_date,103) not in( "
                strQuery += "  select distinct convert(varchar,tblSupplierInvoice.invoice_date,103) from tblsupplierinvoice "
                strQuery += "  where invoice_no='ClosingInv' and supplier_id='" & cboSupplier.SelectedValue & "')"
                strQuery += " ) as tblVendorAccountLedgerwithDebitCredit WHERE     (trans_date < '" & Format(dtpFromDate.Value.Date, "dd/MMM/yyyy") & "') GROUP BY supplier_id) DERIVEDTBL RIGHT OUTER JOIN "
                strQuery += "  dbo.tblDefSuppliers ON DERIVEDTBL.supplier_id = dbo.tblDefSuppliers.supplier_id where dbo.tblDefSuppliers.supplier_id= " & cboSupplier.SelectedValue & ""
                objDALReports.ExecuteQuery(strQuery, "", Nothing)
            End If
            ' Reached only when both views were rebuilt without error.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#Region "Key press events for Shortcut"

    ''' <summary>
    ''' Ctrl+N resets the filters only while btnNew is enabled, which ApplySecurity prevents after
    ''' load. Ctrl+X closes the form while btnExit is enabled.
    ''' </summary>
    Private Sub rptShopSalePosition_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.N Then 'For New Record
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try


    End Sub
#End Region
    ''' <summary>
    ''' The order matters: the security list is loaded first for later print rights, and the combo
    ''' is filled before ReSetControls selects its index 0. ApplySecurity runs after
    ''' SetButtonImages.
    ''' </summary>
    Private Sub rptShopSalePosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            SetConfigurationBaseSetting()
            SetButtonImages()
            ApplySecurity(Utility.EnumDataMode.None)
            ReSetControls()
            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub rptShopSalePosition_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Every button wired here, including the disabled edit buttons, simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnNew.Click, btnCancel.Click
        Me.Close()

    End Sub

#End Region


    ''' <summary>
    ''' Applies a saved report template. The first template entry clears the supplier; any other
    ''' entry looks up the saved supplier ID in tbl.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If Me.UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                cboSupplier.SelectedIndex = 0
            Else
                ' Rows.Find needs tbl to have a primary key. The row whose key is the combo's
                ' control name holds the supplier ID in Key_Values, converted with CInt. If no row
                ' matches, Find returns Nothing, the read raises, and the message is shown.
                cboSupplier.SelectedValue = CInt(tbl.Rows.Find(Me.cboSupplier.Name)("Key_Values"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

End Class
