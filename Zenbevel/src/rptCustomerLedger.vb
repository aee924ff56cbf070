' Builds an on-screen and printable ledger for one customer over a date range. Each run goes
' through IsValidate, then proLedgerReport, which drops and refills the database table
' tblCustomerAccountLedger with that customer's sales and receipts plus a running balance, then
' GoForSelectionCriteria, which creates or alters the views vwCustomerAccountLedger and
' vwCustomerOpeningBalance around the selected customer and dates. The print path then hands
' report parameters to a viewer. The grid path reads those views into a master table, adds an
' opening-balance row, and links a table of sale line items to it through a DataRelation. The
' table and both views are shared database objects that are rewritten on every run, so each run
' replaces the data of the one before.
Imports DAL
Imports Utility
Imports System.Text

''' <summary>
''' Implements both interfaces. Most data-entry members of IGeneral are empty here, and the empty
''' Boolean functions return False, the default for a function that reaches its end without a
''' Return.
''' </summary>
Public Class rptCustomerLedger
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Filled at load from GetFormSecurityControls. FunAddReportPramaters treats a control name
    ''' that is present in this collection as a granted right, so the collection must be set before
    ''' anything is printed.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
#Region " Enumeration "
    ''' <summary>
    ''' The order must match the column order of the grid query in btnGenerateReport_Click. Columns
    ''' and new-row cells are addressed by these values.
    ''' </summary>
    Public Enum EnumGrid
        VDate
        VType
        PayMode
        RefNo
        Description
        Purchasing
        Payment
        Balance
        Opening
        MemNo
        MemName
        ShopID
        MemID
        Type
    End Enum
    ''' <summary>
    ''' Values index the columns of the detail child table. From Code onward they match the column
    ''' order of the Purchase Detail query built in btnGenerateReport_Click, so adding or moving a
    ''' column there shifts every later column here.
    ''' </summary>
    Public Enum EnumGridDetail
        RefNo
        SaleDate
        ShopID
        MemberID
        Code
        Name
        SizeName
        ColorName
        Price
        Qty
        GrossTotal
        Discount
        Tax
        NetTotal
        Type
    End Enum
#End Region

#Region " Implementation "

    ''' <summary>
    ''' Addresses columns of the root table and its first child table by position, so it only works
    ''' after RetrieveStructure has built them from the bound DataSet. Errors are shown to the user
    ''' rather than rethrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try

            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            grdAllRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            grdAllRecords.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
            grdAllRecords.FilterRowInfoText = "Search here...."

            ' The format follows the rounding setting. With gintAmountRound = 0 it is ###,###,##0,
            ' so 1234.56 shows as 1,235. With 2 it is ###,###,##0.00, so the same value shows as
            ' 1,234.56.
            grdAllRecords.RootTable.Columns(EnumGrid.Purchasing).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Purchasing).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            ' The Sum aggregate gives the grid its totals row. Balance below gets a format but no
            ' aggregate, because it is a running figure and summing it would not give a total.
            grdAllRecords.RootTable.Columns(EnumGrid.Purchasing).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.Payment).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Payment).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Payment).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.Balance).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            ' These columns carry link and sort keys. MemNo and MemName are read directly for the
            ' grid title instead of being shown.
            grdAllRecords.RootTable.Columns(EnumGrid.ShopID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.MemID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.MemName).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.MemNo).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.Opening).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.Type).Visible = False
            ' Captions are applied after the visibility changes and before the child-table
            ' settings below.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords)
            ' Together with the position-based and enum-based hides below, this hides detail
            ' positions 0 to 3 (invoice number, shop, member and sale date in the detail query's
            ' order) and Type. These columns exist only to match detail rows to their parent
            ' ledger row through the relation.
            grdAllRecords.RootTable.ChildTables(0).Columns(1).Visible = False
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Price).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            ' Quantity uses the separate quantity rounding setting, not the amount setting used by
            ' the money columns.
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.GrossTotal).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.GrossTotal).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.GrossTotal).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Discount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Discount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Discount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.NetTotal).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.NetTotal).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.NetTotal).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Tax).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Tax).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Tax).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.ChildTables(0).Columns(2).Visible = False
            grdAllRecords.RootTable.ChildTables(0).Columns(3).Visible = False
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.SaleDate).Visible = False
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Type).Visible = False
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.RefNo).Visible = False
            ' Shows a header above each expanded set of detail rows, so the item lines are set
            ' apart from the ledger row they belong to.
            grdAllRecords.RootTable.ChildTables(0).TableHeader = Janus.Windows.GridEX.InheritableBoolean.True


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The form is read-only. Every edit button is disabled, and SetNavigationButtons with MoveLast
    ''' disables all four navigation buttons. The Mode argument is not consulted.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.MoveLast)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function


    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, showing a message and focusing the
    ''' control at fault. Only the date parts are compared, so a From of the 10th at 18:00 and a To
    ''' of the 10th at 09:00 count as the same day and pass.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            If UiCtrlCustomerCode.Text.Length <= 0 Then
                ShowErrorMessage(GetMessageString("gMsgSelectValidCustomer"))
                UiCtrlCustomerCode.Focus()
                Return False
            End If

            If Not IsDate(dtpFromDate.Value) Then
                ShowErrorMessage(GetMessageString("gMsgFromDateValidation"))
                ' After the message, From is pushed back one month so the user starts from a fresh
                ' value.
                dtpFromDate.Value = dtpFromDate.Value.AddMonths(-1)
                dtpFromDate.Focus()
                Return False
            End If
            If Not IsDate(dtpToDate.Value) Then
                ShowErrorMessage(GetMessageString("gMsgToDateValidation"))
                ' To is reset from the server clock, consistent with ReSetControls.
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime()
                dtpToDate.Focus()
                Return False
            End If
            If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False

            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' From is one month before the server date, so 15 Mar gives 15 Feb. To is set from the
    ''' server clock, not the local clock.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date.AddMonths(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            UiCtrlCustomerCode.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

    ''' <summary>
    ''' Any failure while loading the image is ignored, leaving the button as it was.
    ''' </summary>
    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages
        Try
            btnPrint.Text = String.Empty
            btnPrint.ImageList = gobjMyBigImageListForOperationBar
            btnPrint.ImageKey = "Print"

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Product_Detail is converted with CBool. Setting Checked raises
    ''' chkProductDetail_CheckedChanged, which returns at once while the grid has no RootTable, as
    ''' it does at load.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
        Try
            chkProductDetail.Checked = CBool(GetSystemConfigurationValue("Product_Detail"))

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' New and MoveLast disable all four navigation buttons and Edit enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.MoveLast Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function


    ''' <summary>
    ''' Collects everything the report viewer needs into a Hashtable and publishes it under gRParam
    ''' in gObjMyAppHashTable. It must be called after GoForSelectionCriteria has rebuilt the views,
    ''' because the date parameters here only label the report, while the rows come from the views.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

        Try

            Dim gObjReportParam As New Collections.Hashtable

            gObjReportParam.Add("ReportPath", "\Account Reports\RptCustomerReport.rpt")
            gObjReportParam.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            gObjReportParam.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))


            ' Dates are passed as text in day/month/year order, independent of
            ' gstrDisplayDateFormat used for the grid title.
            gObjReportParam.Add("strDate", Format(dtpFromDate.Value, "dd/MM/yyyy"))
            gObjReportParam.Add("EndDate", Format(dtpToDate.Value, "dd/MM/yyyy"))

            ' The amount rounding count is passed under this key as an integer, not a Boolean.
            gObjReportParam.Add("blnEnablePointInValue", gintAmountRound)

            ' The configuration value is read as text and converted with Convert.ToBoolean, so it
            ' must be the text True or False or the conversion throws.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
                gObjReportParam.Add("ShowHeader", True)
            Else
                gObjReportParam.Add("ShowHeader", False)
            End If
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then
                gObjReportParam.Add("ShowAddress", True)
            Else
                gObjReportParam.Add("ShowAddress", False)
            End If
            'Add Pemission here

            'btnPrint
            If mobjControlList("btnPrint") Is Nothing Then
                gObjReportParam.Add("PrintRights", "False")
            Else
                gObjReportParam.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                gObjReportParam.Add("ExportRights", "False")
            Else
                gObjReportParam.Add("ExportRights", "True")
            End If
            ' Hashtable.Add throws ArgumentException if gRParam is still present from an earlier
            ' print. The exception is rethrown to the click handler, which shows it and opens no
            ' viewer.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.gRParam, gObjReportParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " RTP "



    ''' <summary>
    ''' Handles both the Generate and the Print buttons. The shared steps run first, and the
    ''' button's Name then picks the output.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnGenerateReport.Click, btnPrint.Click
        Try
            ' Validation failures leave before any database object is touched.
            If Not IsValidate() Then Exit Sub
            ShowProgressBar("", Me)
            Dim objSender As Button = DirectCast(sender, Button)
            ' The order matters. proLedgerReport may move dtpFromDate forward and fills
            ' tblCustomerAccountLedger, and GoForSelectionCriteria then bakes the adjusted dates
            ' and the customer into the views that both outputs read.
            proLedgerReport()
            ' False only when view creation failed. The error has then already been shown, and
            ' neither output is produced.
            Dim blnReturn As Boolean = GoForSelectionCriteria()
            If objSender.Name = btnPrint.Name Then
                If blnReturn Then
                    FunAddReportPramaters()
                    Dim objReportViewer As New rptViewer()
                    objReportViewer.Text = Me.Text
                    objReportViewer.Show()
                End If
            ElseIf objSender.Name = btnGenerateReport.Name Then

                If blnReturn Then
                    Dim strqryGrid As New StringBuilder
                    strqryGrid = New StringBuilder
                    ' Reads the rebuilt views, which already hold only the selected customer and
                    ' dates, so this query has no WHERE clause. LEFT(...,11) with style 102 strips
                    ' the time from voucher dates so they can match the detail SaleDate in the
                    ' relation.
                    strqryGrid.AppendLine(" SELECT     convert(datetime,Convert(varchar, left(vwCustomerAccountLedger.voucher_date,11),102),102) [V Date], vwCustomerAccountLedger.voucher_type [V Type], vwCustomerAccountLedger.Payment_mode [Pay Mode], ")
                    strqryGrid.AppendLine(" vwCustomerAccountLedger.Reference [Ref. No],  vwCustomerAccountLedger.description [Decription], vwCustomerAccountLedger.debit_amount [Purchaing], vwCustomerAccountLedger.credit_amount [Payment],  ")
                    ' Balance here is the running ledger balance plus the opening balance. For
                    ' example, a ledger balance of 150 and an opening of 630 show as 780.
                    strqryGrid.AppendLine(" isnull(vwCustomerAccountLedger.Balance,0) + isnull(vwCustomerOpeningBalance.Opening,0) as Balance, vwCustomerOpeningBalance.Opening, tblMemberInfo.member_no, tblMemberInfo.member_name,  ")
                    strqryGrid.AppendLine(" tblMemberInfo.shop_id, tblMemberInfo.member_id ,")
                    ' Type codes: Purchase gives 1, Receipt gives 2, anything else gives 3. Detail
                    ' lines are all Type 1, so only Purchase rows can have item lines.
                    strqryGrid.AppendLine(" case when(vwCustomerAccountLedger.voucher_type = 'Purchase') then 1 else case when( vwCustomerAccountLedger.voucher_type = 'Receipt') then 2 else 3 end end as Type")
                    ' The right outer join keeps the single opening-balance row even when the
                    ' ledger view is empty, leaving the ledger columns null. The inner join to
                    ' tblMemberInfo then needs a member with the same member_id and shop_id as
                    ' that view row.
                    strqryGrid.AppendLine(" FROM         vwCustomerAccountLedger AS vwCustomerAccountLedger RIGHT OUTER JOIN ")
                    strqryGrid.AppendLine("   vwCustomerOpeningBalance AS vwCustomerOpeningBalance ON  ")
                    strqryGrid.AppendLine(" vwCustomerAccountLedger.member_id = vwCustomerOpeningBalance.member_id AND  ")
                    strqryGrid.AppendLine(" vwCustomerAccountLedger.shop_id = vwCustomerOpeningBalance.shop_id INNER JOIN ")
                    strqryGrid.AppendLine(" tblMemberInfo AS tblMemberInfo ON vwCustomerOpeningBalance.member_id = tblMemberInfo.member_id AND  ")
                    strqryGrid.AppendLine(" vwCustomerOpeningBalance.shop_id = tblMemberInfo.shop_id ")
                    Dim dtCustomer As DataTable = (New DAL.DALReports).GetDataTable(strqryGrid.ToString, , CommandType.Text)
                    dtCustomer.TableName = "Customer Ledger"

                    ' Rows count is checked first, so an empty result gets no opening row.
                    If dtCustomer.Rows.Count <> 0 Then

                        Dim dblOpening As Double = 0
                        ' Opening is read from the first query row. Because the opening view
                        ' yields a single row joined to every ledger row, each row carries the
                        ' same value. A null gives an empty string, TryParse fails, and dblOpening
                        ' stays 0.
                        Double.TryParse(dtCustomer.Rows(0).Item("Opening").ToString, dblOpening)
                        Dim drNewRow As DataRow = dtCustomer.NewRow
                        ' The opening amount is written into Description with the amount format.
                        ' With rounding 2, an opening of 630 reads "Opening Balance >> 630.00".
                        ' Columns not set here stay null.
                        drNewRow(EnumGrid.Description) = "Opening Balance >> " & dblOpening.ToString(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        drNewRow(EnumGrid.Balance) = dblOpening
                        ' Inserting at position 0 puts the opening row before all ledger rows,
                        ' which keep their query order after it.
                        dtCustomer.Rows.InsertAt(drNewRow, 0)

                    End If
                    strqryGrid = New StringBuilder
                    ' Line items of every sale to any member in the date range. The query does not
                    ' filter by customer, so the relation decides which lines appear under which
                    ' ledger row.
                    strqryGrid.AppendLine(" SELECT     convert(varchar,tblSales.sale_id) as invoice_no, tblSales.shop_id, tblSales.member_id, CONVERT(datetime, CONVERT(varchar, LEFT(tblSales.sale_date, 11), 102), 102) as SaleDate ,  ")
                    strqryGrid.AppendLine(" case when(tblDefLineItems.IsAssortmentEnabled = 0) then  tblDefProducts.Product_code else tblDefProducts.Product_code + '-'+ tblDefSizes.field_code + '-' + tblDefCombinitions.field_code end as [Product Code], ")
                    strqryGrid.AppendLine(" tblDefProducts.item_name [Product Name],  tblDefSizes.field_name [Size Name],  ")
                    strqryGrid.AppendLine(" tblDefCombinitions.field_name AS [Color Name], tblSalesLineItems.Unit_price Price, tblSalesLineItems.qty Qty,  ")
                    ' Example: qty 2 at price 50, product discount 5, member discount 3,
                    ' adjustment 2, marketing discount 1, VAT 4. Gross is 100, Discount is 5 + 3 −
                    ' 2 + 1 = 7, and Net is 100 − 7 + 4 = 97. Every row is tagged Type 1 to match
                    ' Purchase ledger rows.
                    strqryGrid.AppendLine(" qty * Unit_Price  as [Gross Total], tblSalesLineItems.product_discount_amount +  tblSalesLineItems.mem_discount_amount - tblSalesLineItems.product_adj_Discount + tblSalesLineItems.product_mkt_Discount as Discount, pro_vat as Tax , (qty * Unit_Price) - (tblSalesLineItems.product_discount_amount +  tblSalesLineItems.mem_discount_amount - tblSalesLineItems.product_adj_Discount + tblSalesLineItems.product_mkt_Discount) + pro_vat as [Net Total] , 1 as Type ")
                    strqryGrid.AppendLine(" FROM         tblSales INNER JOIN ")
                    strqryGrid.AppendLine(" tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN ")
                    strqryGrid.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN ")
                    strqryGrid.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                    strqryGrid.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                    strqryGrid.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN ")
                    strqryGrid.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id ")
                    ' The sale date is stripped of its time and compared inclusively with the From
                    ' and To dates, written as yyyy-MM-dd.
                    strqryGrid.AppendLine(" WHERE     (CONVERT(datetime, CONVERT(varchar, LEFT(tblSales.sale_date, 11), 102), 102) BETWEEN '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '" & _
                                            dtpToDate.Value.ToString("yyyy-MM-dd") & "')  ")
                    strqryGrid.AppendLine(" and tblSales.member_id is not null  ")
                    Dim dtDetail As DataTable = (New DAL.DALReports).GetDataTable(strqryGrid.ToString, , CommandType.Text)
                    dtDetail.TableName = "Purchase Detail"
                    Dim ds As New DataSet
                    ds.Tables.Add(dtCustomer)
                    ds.Tables.Add(dtDetail)
                    ' Each array holds five columns (indices 0 to 4), and the pairs must line up
                    ' position by position and in type.
                    Dim dcPrimary(4), dcForeign(4) As DataColumn
                    dcPrimary(0) = dtCustomer.Columns("shop_id")
                    ' DataColumnCollection looks names up without regard to case, so "Member_iD"
                    ' finds member_id.
                    dcPrimary(1) = dtCustomer.Columns("Member_iD")
                    dcPrimary(2) = dtCustomer.Columns("V Date")
                    dcPrimary(3) = dtCustomer.Columns("Type")
                    dcPrimary(4) = dtCustomer.Columns("Ref. No")

                    dcForeign(0) = dtDetail.Columns("shop_id")
                    dcForeign(1) = dtDetail.Columns("Member_iD")
                    dcForeign(2) = dtDetail.Columns("SaleDate")
                    dcForeign(3) = dtDetail.Columns("Type")
                    ' The varchar invoice_no pairs with the ledger's Ref. No, which is also a
                    ' converted sale_id.
                    dcForeign(4) = dtDetail.Columns("invoice_no")

                    ' createConstraints is False, so detail rows with no matching ledger row, such
                    ' as other customers' sales, are kept without raising a constraint error and
                    ' never appear under any parent.
                    ds.Relations.Add("Purchase Detail", dcPrimary, dcForeign, False)
                    grdAllRecords.DataSource = dtCustomer
                    ' RetrieveStructure(True) rebuilds the root and child tables from the DataSet,
                    ' which throws away earlier column settings. That is why ApplyGridSettings and
                    ' the detail visibility are reapplied right after.
                    grdAllRecords.RetrieveStructure(True)
                    ApplyGridSettings()
                    ' Called directly to apply the Product Detail checkbox to the newly built
                    ' child table.
                    chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
                    ' Row 0 is the inserted opening row with no member fields, so the name (column
                    ' 10) and number (column 9) are read from row 1. With fewer than two rows this
                    ' indexing throws, and the error is shown by the Catch.
                    UiCtrlGridBar1.txtGridTitle.Text = "Customer Ledger: " & dtCustomer.Rows(1).Item(10).ToString & "  ( " & _
                    dtCustomer.Rows(1).Item(9).ToString & " ) " & vbNewLine & "  From " & dtpFromDate.Value.Date.ToString(gstrDisplayDateFormat) & " to " & _
                     dtpToDate.Value.Date.ToString(gstrDisplayDateFormat)
                    ' Switches to the result tab only after the grid is fully configured.
                    TabDayWiseSalesReport.SelectedTab = tabpgResult
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' The progress bar is closed on every path, including the early errors.
            EndProgressBar(Me)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds tblCustomerAccountLedger for the selected customer and shop. Any existing table is
    ''' dropped, a UNION of vouchers creates the table through SELECT INTO, and a running balance is
    ''' then written into each row. It can also move dtpFromDate, which changes what every later
    ''' step queries.
    ''' </summary>
    Private Sub proLedgerReport()
        Try
            Dim dtRecords As DataTable
            Dim strQuery As String
            Dim dlDataLayer As New DALReports
            ' A row is returned only if a user table with this name exists, and only then is it
            ' dropped, because SELECT INTO below fails if the table is already there.
            strQuery = "select * from dbo.sysobjects where id = object_id(N'[dbo].[tblCustomerAccountLedger]') and OBJECTPROPERTY(id, N'IsUserTable') = 1 "
            dtRecords = dlDataLayer.GetDataTable(strQuery)
            If dtRecords.Rows.Count > 0 Then
                strQuery = ""
                strQuery = " drop table  tblCustomerAccountLedger "
                dlDataLayer.ExecuteQuery(strQuery)
            End If
            Dim objCustomerClosing As New CustomerAccountClosingDAL
            ' If the customer's first opening date is on or after From, From moves to the day
            ' after it. For example, an opening on the 10th with From on the 5th gives From on the
            ' 11th. Both dates pass through a day-only format first, so times are ignored.
            Dim dtCusmerStartDate As Date = CustomerAccountClosingDAL.GetFirstOpeningDate(UiCtrlCustomerCode.CustomerID)
            If CDate(Format(dtCusmerStartDate, "dd/MMM/yyyy")) >= CDate(Format(dtpFromDate.Value, "dd/MMM/yyyy")) Then
                dtpFromDate.Value = dtCusmerStartDate.AddDays(1)
            End If
            strQuery = ""

            ' Each branch produces one voucher row per source record. The Opening branch ends with
            ' 1=0, so it contributes no rows. A credit sale is a Purchase debit. A cash sale
            ' appears twice, as a Purchase debit and a Receipt credit of the same amount, so it
            ' nets to zero: a cash sale of 300 adds 300 and then takes 300. CustPayment receipts
            ' are debits and CustReceipt receipts are credits. Dates are stripped of time through
            ' style 106 and compared inclusively.
            strQuery = strQuery & "  select Derived.* INTO tblCustomerAccountLedger  from  " & _
                        " (SELECT   tblMemberClosing.member_id, tblMemberInfo.Shop_id,tblMemberInfo.member_no, tblMemberInfo.member_name, closing_date AS voucher_date," & _
                        " 'Opening' AS voucher_type, '' AS reference, '' AS payment_mode," & _
                        " '' AS description,  case when (isnull(closing_balance,0) > 0) then isnull(closing_balance,0) else 0 end as Debit_amount," & _
                       " Case when (isnull(closing_balance,0) < 0) then ABS(isnull(closing_balance,0)) else 0 End as Credit_amount,0 as Balance " & _
                        "  FROM        tblMemberClosing, tblMemberInfo " & _
                        " WHERE     (tblMemberInfo.member_id = '" & UiCtrlCustomerCode.CustomerID & "' ) and (tblMemberInfo.shop_id = '" & UiCtrlCustomerCode.SelectedCustomerShopID & "' ) AND" & _
                        " (member_closing_id =  " & _
                        "(SELECT     MAX(member_closing_id) AS last_closing_id  " & _
                        "FROM          tblMemberClosing  WHERE      (member_id = '" & UiCtrlCustomerCode.CustomerID & "') and  " & _
                        "(Shop_id = '" & UiCtrlCustomerCode.SelectedCustomerShopID & "'))) and 1=0 " & _
                         " UNION " & _
                        " SELECT tblSales.member_id, " & _
                        " tblMemberInfo.Shop_id,tblMemberInfo.member_no, tblMemberInfo.member_name, tblSales.sale_date AS voucher_date, " & _
                       " 'Purchase' AS voucher_type,  convert(varchar, tblSales.sale_id) AS reference, 'Credit' AS payment_mode, " & _
                       " tblSales.adjustment_comments AS description, tblSales.NT_amount AS debit_amount, " & _
                     " 0 AS credit_amount,0 as Balance " & _
                        "   FROM  tblSales INNER JOIN  tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id  " & _
                        "AND  tblSales.shop_id = tblMemberInfo.shop_id " & _
                        " WHERE  (tblSales.member_id = '" & UiCtrlCustomerCode.CustomerID & "' ) and (tblSales.MemberShopid = '" & UiCtrlCustomerCode.SelectedCustomerShopID & "') AND" & _
                        " (tblSales.isCreditSale = '1')   and convert(datetime,Replace(Convert(varchar(11),tblSales.sale_date ,106),' ','-'))  between '" & _
                    Format(dtpFromDate.Value, "dd-MMM-yyyy") & "' and '" & Format(dtpToDate.Value, "dd-MMM-yyyy") & "' " & _
                        " UNION " & _
                        " SELECT     tblSales.member_id, " & _
                        " tblMemberInfo.Shop_id,tblMemberInfo.member_no, tblMemberInfo.member_name, tblSales.sale_date AS  " & _
                        "voucher_date, 'Receipt' AS voucher_type,  convert(varchar, tblSales.sale_id) AS Referance, 'Cash' AS payment_mode, " & _
                        " tblSales.adjustment_comments AS description, 0 AS debit_amount, " & _
                       " tblSales.NT_amount AS credit_amount,0 as Balance " & _
                        " FROM tblSales INNER JOIN  tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND  " & _
                        "tblSales.shop_id = tblMemberInfo.shop_id  " & _
                         " WHERE     (tblSales.member_id = '" & UiCtrlCustomerCode.CustomerID & "') and  (tblSales.MemberShopid = '" & UiCtrlCustomerCode.SelectedCustomerShopID & "')  AND" & _
                        " (tblSales.isCreditSale   IS NULL or tblSales.isCreditSale = '0')  and  convert(datetime,Replace(Convert(varchar(11),tblSales.sale_date ,106),' ','-'))  " & _
                    " between '" & Format(dtpFromDate.Value, "dd-MMM-yyyy") & "' and '" & Format(dtpToDate.Value, "dd-MMM-yyyy") & "' " & _
                        " UNION " & _
                        " SELECT tblSales.member_id, tblMemberInfo.Shop_id, tblMemberInfo.member_no  , " & _
                        "tblMemberInfo.member_name, tblSales.sale_date AS voucher_date, 'Purchase' AS voucher_type,  " & _
                        "convert(varchar, tblSales.sale_id) AS Referance, 'Cash' AS payment_mode, tblSales.adjustment_comments  " & _
                        "AS description, tblSales.NT_amount AS debit_amount,  " & _
                        " 0 AS credit_amount ,0 as Balance " & _
                        " FROM   tblSales INNER JOIN   tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND  " & _
                    "tblSales.shop_id = tblMemberInfo.shop_id " & _
                       " WHERE     (tblSales.member_id = '" & UiCtrlCustomerCode.CustomerID & "' ) and  (tblSales.MemberShopid = '" & UiCtrlCustomerCode.SelectedCustomerShopID & "')  AND" & _
                       " (tblSales.isCreditSale  IS NULL or tblSales.isCreditSale = '0') and  convert(datetime,Replace(Convert(varchar(11),tblSales.sale_date ,106),' ','-'))  " & _
                " between '" & Format(dtpFromDate.Value, "dd-MMM-yyyy") & "' and '" & Format(dtpToDate.Value, "dd-MMM-yyyy") & "' " & _
                        " UNION " & _
                        " SELECT     tblMemberInfo.member_id, " & _
                        " tblMemberInfo.Shop_id,tblMemberInfo.member_no, tblMemberInfo.member_name,  " & _
                        "tblMemberReceipts.transaction_date AS voucher_date,   Case tblMemberReceipts.transaction_type   " & _
                        "when 'CustReceipt' then 'Receipt'   when 'CustPayment' then 'Payment' end AS voucher_type,   " & _
                        " Convert( varchar,tblMemberReceipts.receipt_no) AS Referance, tblPaymentType.payment_type AS payment_mode,  " & _
                        " tblMemberReceipts.comments AS description,   Case tblMemberReceipts.transaction_type   " & _
                        "when 'CustPayment'  then tblMemberReceipts.amount   when 'CustReceipt' then 0  end  " & _
                        "as  debit_amount,    Case tblMemberReceipts.transaction_type   when 'CustReceipt' " & _
                        "then tblMemberReceipts.amount    when 'CustPayment' then 0 end as  credit_amount   ,0 as Balance   " & _
                        " FROM  tblPaymentType INNER JOIN  tblMemberReceipts ON tblPaymentType.payment_type_id = " & _
                        "tblMemberReceipts.payment_type_id INNER JOIN  tblMemberInfo ON tblMemberReceipts.member_id = tblMemberInfo.member_id   " & _
                        " AND dbo.tblMemberReceipts.shop_id = dbo.tblMemberInfo.shop_id" & _
                        " WHERE      (dbo.tblMemberInfo.member_id = '" & UiCtrlCustomerCode.CustomerID & "'  )  and (dbo.tblMemberInfo.Shop_id = '" & UiCtrlCustomerCode.SelectedCustomerShopID & "'  ) " & _
                        "   and  convert(datetime,Replace(Convert(varchar(11),tblMemberReceipts.transaction_date,106),' ','-'))  " & _
                " between '" & Format(dtpFromDate.Value, "dd-MMM-yyyy") & "' and '" & Format(dtpToDate.Value, "dd-MMM-yyyy") & "' " & _
                        ")   Derived ORDER BY voucher_date asc  "

            ' UNION, unlike UNION ALL, removes rows that are identical in every column. SELECT
            ' INTO creates the table with the first branch's column names, so later aliases such
            ' as Referance do not rename anything.
            dlDataLayer.ExecuteQuery(strQuery)
            strQuery = ""
            ' Clears Balance before the running pass, although every branch already selects 0.
            strQuery = " update tblCustomerAccountLedger set Balance = 0 "
            dlDataLayer.ExecuteQuery(strQuery)
            strQuery = ""
            ' The variable accumulates debit minus credit as the update visits each row and stores
            ' the running total in Balance. For example, debits of 100 and 50 followed by a credit
            ' of 40 give balances of 100, 150 and 110.
            strQuery = " Declare @mybalance FLOAT  "
            strQuery = strQuery & " set @mybalance = 0 "
            strQuery = strQuery & " update tblCustomerAccountLedger set @mybalance = (@mybalance + debit_amount - credit_amount),Balance = @mybalance "
            dlDataLayer.ExecuteQuery(strQuery)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Creates or alters two views so they point at the current customer, shop and date range. The
    ''' grid query and the printed report both read these views, so this must run after
    ''' proLedgerReport and before either output. It returns True on success. On an exception it
    ''' shows the message and reaches the end without a Return, which yields False.
    ''' </summary>
    Public Function GoForSelectionCriteria() As Boolean
        Try
            Dim strQuery As String = ""
            Dim dtRecords As New DataTable
            Dim dlDataLayer As New DALReports
            ' A row here means the view already exists, which chooses ALTER over CREATE. The two
            ' branches build the same view body.
            strQuery = "select * from dbo.sysobjects where id = object_id(N'[dbo].[vwCustomerAccountLedger]') and OBJECTPROPERTY(id, N'IsView') = 1 "
            dtRecords = dlDataLayer.GetDataTable(strQuery)

            If dtRecords.Rows.Count < 1 Then
                strQuery = "CREATE VIEW dbo.vwCustomerAccountLedger as "

                ' TOP 100 PERCENT is what lets the view text carry an ORDER BY. Company name and
                ' address are attached to every row from tblRCMSConfiguration for use by the
                ' report.
                strQuery = strQuery + "  SELECT     TOP 100 PERCENT   member_id,shop_id, member_no, member_name, voucher_date, voucher_type, Reference, " & _
                "Payment_mode, description, debit_amount, credit_amount,"
                strQuery = strQuery + "  Balance,(SELECT    config_value"
                strQuery = strQuery + " From tblRCMSConfiguration"
                strQuery = strQuery + " WHERE     (config_name = 'Invoice_Company_Name')) As COMPANYNAME,"
                strQuery = strQuery + " (SELECT     config_value"
                strQuery = strQuery + " From tblRCMSConfiguration"
                strQuery = strQuery + " WHERE     (config_name = 'company_address')) AS ADDRESS"
                strQuery = strQuery + "  From dbo.tblCustomerAccountLedger"
                ' Restricts ledger rows to From through To by day, with both bounds written as
                ' yyyy-MM-dd and converted with style 102.
                strQuery = strQuery + " where  Convert(varchar(10),voucher_date,102) between Convert(Datetime,'" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "',102) " & _
                "AND Convert(Datetime,'" & Format(dtpToDate.Value, "yyyy-MM-dd") & "',102)"
                strQuery = strQuery + " ORDER BY voucher_date"

                dlDataLayer.ExecuteQuery(strQuery)

            Else
                ' Same body as the CREATE branch, so the view's columns stay the same either way.
                strQuery = "Alter view vwCustomerAccountLedger as "
                strQuery = strQuery + "   SELECT     TOP 100 PERCENT   member_id, shop_id,member_no, member_name, " & _
                                "voucher_date, voucher_type, Reference, " & _
                "Payment_mode, description, debit_amount, credit_amount,"
                strQuery = strQuery + "                    Balance,(SELECT    config_value"
                strQuery = strQuery + " From tblRCMSConfiguration"
                strQuery = strQuery + " WHERE     (config_name = 'Invoice_Company_Name')) As COMPANYNAME,"
                strQuery = strQuery + " (SELECT     config_value"
                strQuery = strQuery + " From tblRCMSConfiguration"
                strQuery = strQuery + " WHERE     (config_name = 'company_address')) AS ADDRESS"
                strQuery = strQuery + "  From dbo.tblCustomerAccountLedger"
                strQuery = strQuery + " where  Convert(varchar(10),voucher_date,102) between Convert(Datetime,'" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "',102) " & _
                "AND Convert(Datetime,'" & Format(dtpToDate.Value, "yyyy-MM-dd") & "',102)"
                strQuery = strQuery + " ORDER BY voucher_date"

                dlDataLayer.ExecuteQuery(strQuery)
            End If
            ' The opening balance view is rebuilt the same way, CREATE if it is absent and ALTER
            ' otherwise.
            strQuery = "select * from dbo.sysobjects where id = object_id(N'[dbo].[vwCustomerOpeningBalance]') and OBJECTPROPERTY(id, N'IsView') = 1 "
            dtRecords = New DataTable

            dtRecords = dlDataLayer.GetDataTable(strQuery)

            If dtRecords.Rows.Count < 1 Then
                strQuery = "CREATE VIEW vwCustomerOpeningBalance as "
                ' The customer and shop IDs are written into the view as unquoted literals, so
                ' they appear as numeric columns. member_no is filled with the customer ID as
                ' well. The outer SUM over the three parts below gives a single Opening row.
                strQuery = strQuery + " select " & UiCtrlCustomerCode.CustomerID & " as member_no," & _
                UiCtrlCustomerCode.CustomerID & " as member_id," & UiCtrlCustomerCode.SelectedCustomerShopID & " as shop_id, sum(closing_balance) as Opening from (  "

                ' Part one is the closing balance of the customer's latest closing dated before
                ' From.
                strQuery = strQuery + " Select closing_balance from tblMemberClosing where Member_id=" & UiCtrlCustomerCode.CustomerID & " and shop_id=" & UiCtrlCustomerCode.SelectedCustomerShopID & " and  " & _
                            "member_closing_id =(SELECT MAX(member_closing_id) AS last_closing_id  " & _
                            "FROM tblMemberClosing   WHERE  (member_id = " & UiCtrlCustomerCode.CustomerID & ")  " & _
                            "and (shop_id = " & UiCtrlCustomerCode.SelectedCustomerShopID & ")  and closing_date<'" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "') "

                strQuery = strQuery + " UNION ALL "
                ' Part two is credit sales dated after the latest closing, regardless of that
                ' closing's date, and before From. SUM returns null when there are no such sales,
                ' and the outer SUM ignores it.
                strQuery = strQuery + "Select Sum(tblSales.NT_amount) AS Balance  FROM " & _
                "tblSales where (tblSales.member_id =  " & UiCtrlCustomerCode.CustomerID & ") and (tblSales.membershopid =  " & UiCtrlCustomerCode.SelectedCustomerShopID & ") AND (tblSales.isCreditSale=1) and " & _
                " tblSales.sale_date > (SELECT  " & _
                        "   closing_date AS last_closing_date" & _
                        "  FROM  tblMemberClosing  WHERE     member_closing_id = " & _
                       "  (SELECT     MAX(member_closing_id) AS  last_closing_id    FROM          tblMemberClosing " & _
                       "   WHERE      (member_id = " & UiCtrlCustomerCode.CustomerID & ") and (Shop_id = " & UiCtrlCustomerCode.SelectedCustomerShopID & "))) And tblSales.sale_date < '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "'"
                strQuery = strQuery + " UNION ALL "
                ' Part three is CustPayment amounts minus CustReceipt amounts over the same
                ' window, each wrapped in ISNULL so an empty side counts as 0.
                strQuery = strQuery + " Select (Select ISNULL(sum(amount),0) as Debit from tblMemberReceipts where Member_id=" & UiCtrlCustomerCode.CustomerID & " and shop_id=" & UiCtrlCustomerCode.SelectedCustomerShopID & "  and Transaction_date>(SELECT     closing_date AS last_closing_date " & _
                          "  FROM         tblMemberClosing  WHERE     member_closing_id =  " & _
                          " (SELECT     MAX(member_closing_id) AS  last_closing_id    FROM          tblMemberClosing " & _
                          "   WHERE      (member_id = " & UiCtrlCustomerCode.CustomerID & ") and (shop_id = " & UiCtrlCustomerCode.SelectedCustomerShopID & "))) And Transaction_date < '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "' and Transaction_type='CustPayment')-" & _
                          "(Select ISNULL(sum(amount),0) as Credit from tblMemberReceipts where Member_id=" & UiCtrlCustomerCode.CustomerID & " and Shop_id=" & UiCtrlCustomerCode.SelectedCustomerShopID & " and Transaction_date>(SELECT     closing_date AS last_closing_date " & _
                          "  FROM         tblMemberClosing  WHERE     member_closing_id =  " & _
                          " (SELECT     MAX(member_closing_id) AS   last_closing_id    FROM          tblMemberClosing " & _
                          "   WHERE      (member_id = " & UiCtrlCustomerCode.CustomerID & ") and (shop_id = " & UiCtrlCustomerCode.SelectedCustomerShopID & "))) And Transaction_date < '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "' and Transaction_type='CustReceipt') as [Receipt Balance] "
                ' The three parts stack into one column named after the first part and are summed.
                ' For example, a closing of 500, credit sales of 200, and payments of 50 against
                ' receipts of 120 give 500 + 200 + (50 − 120) = 630.
                strQuery = strQuery + ") Balance"
                dlDataLayer.ExecuteQuery(strQuery)

            Else
                strQuery = "Alter view vwCustomerOpeningBalance as  "
                strQuery = strQuery + " select " & UiCtrlCustomerCode.CustomerID & " as member_no," & _
              UiCtrlCustomerCode.CustomerID & " as member_id," & UiCtrlCustomerCode.SelectedCustomerShopID & " as shop_id, sum(closing_balance) as Opening from (  "

                strQuery = strQuery + " Select closing_balance from tblMemberClosing where Member_id=" & UiCtrlCustomerCode.CustomerID & " and shop_id=" & UiCtrlCustomerCode.SelectedCustomerShopID & "  and  " & _
                            "member_closing_id =(SELECT MAX(member_closing_id) AS last_closing_id  " & _
                            "FROM tblMemberClosing   WHERE  (member_id = " & UiCtrlCustomerCode.CustomerID & ") and (Shop_id = " & UiCtrlCustomerCode.SelectedCustomerShopID & ") " & _
                            " and closing_date<'" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "') "

                strQuery = strQuery + " UNION ALL "
                strQuery = strQuery + "Select Sum(tblSales.NT_amount) AS Balance  FROM " & _
                "tblSales where (tblSales.member_id =  " & UiCtrlCustomerCode.CustomerID & ") AND (tblSales.membershopid=  " & UiCtrlCustomerCode.SelectedCustomerShopID & ") and (tblSales.isCreditSale=1) and " & _
                " tblSales.sale_date > (SELECT  " & _
                        "   closing_date AS last_closing_date" & _
                        "  FROM  tblMemberClosing  WHERE     member_closing_id = " & _
                       "  (SELECT     MAX(member_closing_id) AS  last_closing_id    FROM          tblMemberClosing " & _
                       "   WHERE      (member_id = " & UiCtrlCustomerCode.CustomerID & ") and (Shop_id = " & UiCtrlCustomerCode.SelectedCustomerShopID & "))) And tblSales.sale_date < '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "'"
                strQuery = strQuery + " UNION ALL "
                strQuery = strQuery + " Select (Select ISNULL(sum(amount),0) as Debit from tblMemberReceipts where Member_id=" & UiCtrlCustomerCode.CustomerID & " and shop_id=" & UiCtrlCustomerCode.SelectedCustomerShopID & " and Transaction_date>(SELECT     closing_date AS last_closing_date " & _
                          "  FROM         tblMemberClosing  WHERE     member_closing_id =  " & _
                          " (SELECT     MAX(member_closing_id) AS  last_closing_id    FROM          tblMemberClosing " & _
                          "   WHERE      (member_id = " & UiCtrlCustomerCode.CustomerID & ") and (shop_id = " & UiCtrlCustomerCode.SelectedCustomerShopID & "))) And Transaction_date < '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "' and Transaction_type='CustPayment')-" & _
                          "(Select ISNULL(sum(amount),0) as Credit from tblMemberReceipts where Member_id=" & UiCtrlCustomerCode.CustomerID & " and shop_id=" & UiCtrlCustomerCode.SelectedCustomerShopID & " and Transaction_date>(SELECT     closing_date AS last_closing_date " & _
                          "  FROM         tblMemberClosing  WHERE     member_closing_id =  " & _
                          " (SELECT     MAX(member_closing_id) AS   last_closing_id    FROM          tblMemberClosing " & _
                          "   WHERE      (member_id = " & UiCtrlCustomerCode.CustomerID & ") and (Shop_id = " & UiCtrlCustomerCode.SelectedCustomerShopID & "))) And Transaction_date < '" & Format(dtpFromDate.Value, "yyyy-MM-dd") & "' and Transaction_type='CustReceipt') as [Receipt Balance] "
                strQuery = strQuery + ") Balance"
                dlDataLayer.ExecuteQuery(strQuery)
            End If

            ' Reached only when both views were written without error.
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Ctrl+N resets the criteria only while btnNew is enabled, and Ctrl+X closes the form only
    ''' while btnExit is enabled. And binds looser than =, so each test is Control together with the
    ''' key match.
    ''' </summary>
    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            If (e.Control And e.KeyCode = Keys.N) Then
                'Check if user has right to add new record
                If btnNew.Enabled Then
                    ReSetControls()
                End If

            ElseIf (e.Control And e.KeyCode = Keys.X) Then
                'Check if user has right to exit
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' mobjControlList is loaded first because later printing reads it. The configuration setting
    ''' comes before ApplySecurity and ReSetControls, and the template control is configured last,
    ''' after the criteria controls have their defaults.
    ''' </summary>
    Private Sub rptShopSalePosition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillCombos()

            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.MoveLast)
            ReSetControls()
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub rptShopSalePosition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
    ''' <summary>
    ''' Every data-entry button, as well as Exit, simply closes the form. ApplySecurity disables all
    ''' of them except Exit.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnDelete.Click, btnSave.Click, btnUpdate.Click, btnNew.Click, btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' A non-empty code shows the customer's name. An empty code resets CustomerID to 0 and clears
    ''' the name, so stale IDs are not used in the queries.
    ''' </summary>
    Private Sub UiCtrlCustomerCode_GetCustomer(ByVal sender As uiCtrlCustomerCode) Handles UiCtrlCustomerCode.GetCustomer
        Try
            If UiCtrlCustomerCode.Text.Length >= 1 Then
                txtCustomerName.Text = UiCtrlCustomerCode.CustomerName
            Else
                UiCtrlCustomerCode.CustomerID = 0
                txtCustomerName.Text = String.Empty
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Index 0 clears the criteria. Any other template fills the code and name from tbl, whose rows
    ''' are found by the control's Name through Rows.Find. Rows.Find needs a primary key on tbl and
    ''' throws if none is set, which the Catch reports.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                UiCtrlCustomerCode.txtCustomerCode.Text = String.Empty
                txtCustomerName.Text = String.Empty
            Else
                UiCtrlCustomerCode.txtCustomerCode.Text = tbl.Rows.Find(UiCtrlCustomerCode.Name)("Key_Values")
                txtCustomerName.Text = tbl.Rows.Find(txtCustomerName.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exits while no result has been bound. Otherwise Name follows the checkbox, and Size and
    ''' Color follow it only when product_code_only is the exact text False; in every other case
    ''' they stay hidden.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            If grdAllRecords.RootTable Is Nothing Then Exit Sub
            grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridDetail.Name).Visible = chkProductDetail.Checked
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
End Class
