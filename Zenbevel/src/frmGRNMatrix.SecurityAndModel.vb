' Part of a goods-received form that sets up the record grid and turns buttons on or off by data
' mode and user rights. It also deletes a GRN, fills the supplier, line-item, purchase-order and
' barcode-template lists, and copies the entry controls into a SupplierInvoice model.
' ApplySecurity stores the mode in LastMode and checks mobjControlList for each button right.
' FillModel reads Mode, intPkId, PrevInvDate and strDeletedIds, which other members of the class
' maintain. FillPO filters purchase orders by cboSupplier's selected value, so FillCombos binds
' cboSupplier before calling it.
Imports System.Collections.Specialized
Imports System.Data.DataSet
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGrid
Imports System.Security.Cryptography
Imports C1.Win.C1TrueDBGrid
Imports System.Math
Imports DAL
Imports Model
Imports Utility

Partial Public Class frmGRNMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "Variable"


#End Region

#Region "Methods"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim intCounter As Integer

            ' Every column is first hidden and stripped of its format, so only the columns
            ' switched on below are shown, whatever the data source returns.
            For intCounter = 0 To grdAllRecords.RootTable.Columns.Count - 1
                grdAllRecords.RootTable.Columns(intCounter).FormatString = ""
                grdAllRecords.RootTable.Columns(intCounter).Visible = False
            Next
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            ' Columns are addressed by position, so a change in the column order of the grid's
            ' data source moves these formats and visibility flags onto other fields.
            grdAllRecords.RootTable.Columns(10).FormatString = Utility.gstrDisplayDateFormat
            grdAllRecords.RootTable.Columns(8).FormatString = Utility.gstrDisplayDateFormat
            ' Column 2 shows the display date followed by a 12-hour time with AM/PM.
            grdAllRecords.RootTable.Columns(2).FormatString = Utility.gstrDisplayDateFormat & " hh:mm:ss tt"


            grdAllRecords.RootTable.Columns(6).FormatString = IIf(Utility.gintAmountRound = 0, "", "########0." & New String("0", Utility.gintAmountRound))

            grdAllRecords.RootTable.Columns(1).Visible = True
            grdAllRecords.RootTable.Columns(2).Visible = True
            grdAllRecords.RootTable.Columns(3).Visible = True

            ' The decimals come from gintQtyRound. For example, 3 gives ###,###,##0.000 and 0
            ' gives ###,###,##0. The total row gets the same pattern so that it lines up with the
            ' cells.
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(6).Visible = True
            ' Same scheme for amounts using gintAmountRound. With 2 the format is ###,###,##0.00.
            ' This assignment replaces the ungrouped format set on this column earlier in the
            ' method.
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(9).Visible = True
            grdAllRecords.RootTable.Columns(10).Visible = True
            grdAllRecords.RootTable.Columns(11).Visible = True
            grdAllRecords.RootTable.Columns(17).Visible = True
            grdAllRecords.RootTable.Columns(23).Visible = True
            ' The width is applied to every column, hidden ones included, so a column that is made
            ' visible later also shows at 100.
            For intCounter = 0 To grdAllRecords.RootTable.Columns.Count - 1
                grdAllRecords.RootTable.Columns(intCounter).Width = 100
            Next
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            ' The total row is switched on here, which is what makes the TotalFormatString values
            ' set above take effect.
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            LastMode = Mode
            ' Modes are matched by comparing their names as strings, and a mode not listed here
            ' changes no buttons in these branches.
            If Mode.ToString = Utility.EnumDataMode.Disabled.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' In Disabled mode the navigation buttons are set as for Browse.
                SetNavigationButtons(Utility.EnumDataMode.Browse, "")
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = Utility.EnumDataMode.Add.ToString Then
                cboSupplier.Enabled = True
                UiCtrlAddSupplier1.Visible = True
                btnNew.Enabled = False
                ' With no btnSave entry in mobjControlList, Save stays disabled, whatever the shop
                ' or group.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else

                    ' Admin and Shop group users in a shop for which IsNonReplicatedShop returns
                    ' False get Save, Cancel, Delete and Update disabled. Every other user gets
                    ' Save and Cancel. The plain And means both sides are evaluated.
                    If Not Utility.IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) And _
                                    (gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Admin Or _
                                     gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop) Then
                        btnCancel.Enabled = False
                        btnSave.Enabled = False
                        btnDelete.Enabled = False
                        btnUpdate.Enabled = False
                    Else
                        btnSave.Enabled = True
                        btnCancel.Enabled = True
                        btnUpdate.Enabled = False
                        btnDelete.Enabled = False
                    End If
                End If
                chkPOHistory.Enabled = True
                btnReport.Enabled = False
                btnReportNew.Enabled = False
                btnGenerateBarcode.Enabled = False
                SetNavigationButtons(Mode, "")
                ' The record grid is disabled while adding, so the selected record cannot change
                ' during entry.
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = Utility.EnumDataMode.Update.ToString Then

                cboSupplier.Enabled = False
                UiCtrlAddSupplier1.Visible = False
                ' In Update mode the PO history option is cleared and locked, and the supplier
                ' cannot be changed.
                chkPOHistory.Checked = False
                chkPOHistory.Enabled = False
                ' Same rule as in Add mode, but here the Update, New and Delete buttons are opened
                ' instead of Save and Cancel.
                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    If Not Utility.IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) And _
                                  (gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Admin Or _
                                   gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop) Then
                        btnCancel.Enabled = False
                        btnSave.Enabled = False
                        btnUpdate.Enabled = False
                        btnNew.Enabled = False
                    Else
                        btnUpdate.Enabled = True
                        btnNew.Enabled = True
                        btnDelete.Enabled = True
                        btnSave.Enabled = False
                        btnCancel.Enabled = False
                    End If
                End If
                ' Delete has its own right check after the Update block, so its result replaces
                ' the Delete state that block set.
                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    If Not Utility.IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) And _
                             (gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Admin Or
                              gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop) Then
                        btnDelete.Enabled = False
                    Else
                        btnDelete.Enabled = True
                    End If
                End If
                If mobjControlList("btnExport") Is Nothing Then
                    UiCtrlGridBar1.btnExport.Enabled = False
                    UiCtrlGridBar2.btnExport.Enabled = False
                End If
                ' Print rights control the report, new-report and barcode buttons as well as the
                ' print buttons on both grid bars.
                If mobjControlList("btnPrint") Is Nothing Then
                    btnReport.Enabled = False
                    btnReportNew.Enabled = False
                    btnGenerateBarcode.Enabled = False
                    UiCtrlGridBar1.btnPrint.Enabled = False
                    UiCtrlGridBar2.btnPrint.Enabled = False
                Else
                    btnReport.Enabled = True
                    btnReportNew.Enabled = True
                    btnGenerateBarcode.Enabled = True
                    UiCtrlGridBar1.btnPrint.Enabled = True
                    UiCtrlGridBar2.btnPrint.Enabled = True
                End If
                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            ElseIf Mode.ToString = Utility.EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If

            ' These checks run after every mode and only ever disable buttons. They cover
            ' UiCtrlGridBar1 alone, so Export and Print on UiCtrlGridBar2 are gated only in Update
            ' mode.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            ' Mode is reset to Browse before anything else, so the later validation and reload run
            ' in Browse.
            Mode = Utility.EnumDataMode.Browse
            If TabGRN.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If
            ' The posting check runs only when the AllowGRNPosting setting equals the string form
            ' of True. The GRN is identified by the batch number in txtBatchNo.
            If Utility.GetSystemConfigurationValue("AllowGRNPosting") = True.ToString Then
                Dim objDAL As New GRNDAL
                If objDAL.IsPosting_Exists(gObjUserInfo.ShopInfo.ShopID, txtBatchNo.Text, False, Date.MinValue) Then
                    ShowErrorMessage("You can not delete GRN Matrix when Posting exists")
                    Exit Function
                End If
            End If
            ' The back-end delete validation runs before the user is asked to confirm. If it
            ' fails, nothing is deleted and no prompt appears.
            If IsValidate(Utility.EnumDataMode.Browse, "BackEndDeleteValidation") Then
                Dim res As DialogResult = DialogResult.Yes
                ' Button2 is the default, so pressing Enter answers with the second button rather
                ' than confirming the delete.
                res = (ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2))
                If (res = DialogResult.Yes) Then
                    Dim objDAL As New GRNDAL
                    If objDAL.Deleted(mobjModel) Then
                        ' The detail row position is saved before the reload and then clamped. For
                        ' example, row 7 with 5 rows left becomes row 4. With no rows left,
                        ' RowCount - 1 is -1 and the row is not set.
                        Dim currentPosition As Int32 = grdDtlRecords.Row
                        GetAllRecords("")
                        ShowDetail("")
                        If currentPosition > Me.grdDtlRecords.RowCount - 1 Then
                            currentPosition = Me.grdDtlRecords.RowCount - 1
                        End If
                        If currentPosition >= 0 Then
                            grdDtlRecords.Row = currentPosition
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        ' No Try block here, so a failure in any lookup goes to the caller.
        Dim dt As DataTable = New SupplierDAL().GetAll("")
        ' A placeholder row with ID 0 and the zero-index text is inserted at position 0, so it is
        ' the first entry in the list.
        Dim dr As DataRow = dt.NewRow()

        dr.Item("Supplier ID") = 0
        dr.Item("Supplier Name") = gstrComboZeroIndexString
        dt.Rows.InsertAt(dr, 0)
        cboSupplier.DisplayMember = "Supplier Name"
        cboSupplier.ValueMember = "Supplier ID"
        cboSupplier.DataSource = dt

        ''Autocomplete Suppliers
        Dim ACS_Suppliers As New AutoCompleteStringCollection()
        For i As Int32 = 0 To dt.Rows.Count - 1
            Dim dRow As DataRow
            dRow = dt.Rows(i)
            ' The placeholder row is left out of the autocomplete list because its ID is 0.
            If dRow("Supplier ID") <> 0 Then
                ACS_Suppliers.Add(dRow("Supplier Name"))
            End If
        Next
        cboSupplier.AutoCompleteCustomSource = ACS_Suppliers

        ' cboSupplierRecords is bound to a separately loaded table rather than the one behind
        ' cboSupplier.
        Dim dtSupplierRecords As DataTable = New SupplierDAL().GetAll("")
        Dim drr As DataRow = dtSupplierRecords.NewRow()
        drr.Item("Supplier ID") = 0
        drr.Item("Supplier Name") = gstrComboZeroIndexString
        dtSupplierRecords.Rows.InsertAt(drr, 0)
        cboSupplierRecords.DisplayMember = "Supplier Name"
        cboSupplierRecords.ValueMember = "Supplier ID"
        cboSupplierRecords.DataSource = dtSupplierRecords


        ' The line-item list gets no placeholder row; it shows the rows exactly as GetAll returns
        ' them.
        Dim dtLineItem As DataTable = New LineItemDAL().GetAll("", 0, "1")
        Dim drr1 As DataRow = dtLineItem.NewRow()
        cboLineItem.DisplayMember = "Line Item Name"
        cboLineItem.ValueMember = "Line Item ID"
        cboLineItem.DataSource = dtLineItem

        ' FillPO reads cboSupplier.SelectedValue, so it has to run after cboSupplier is bound
        ' above.
        FillPO()

        Dim dtbarcode As DataTable
        Dim strSQLQuery As String
        ' Templates are sorted by is_active descending, so active templates come first.
        ' barcode_name is used both as the shown text and as the value.
        strSQLQuery = "SELECT barcode_name, image_name, rpt_file_name, with_size_color, is_active, no_of_rows, no_of_columns,left_margin, top_margin, max_product_code, default_left_margin, default_right_margin From tblTemplateProductBarcode order by  is_active desc"
        dtbarcode = New DAL.DALReports().GetDataTable(strSQLQuery, Nothing, CommandType.Text)
        ddlbarcodes.DisplayMember = "barcode_name"
        ddlbarcodes.ValueMember = "barcode_name"
        ddlbarcodes.DataSource = dtbarcode

    End Sub

    Private Sub FillPO()
        Try
            ''''''''' Configurable Code '''''''''
            Dim DataLogEntery As Boolean = False
            ' If the DataLogEntery setting cannot be converted to Boolean, the error is swallowed
            ' and the flag stays False.
            Try
                DataLogEntery = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
            Catch ex As Exception

            End Try
            Dim strSQLQuery As String = String.Empty
            ' The two queries differ only in the extra UserType column, which is aliased as User
            ' Type.
            If Not DataLogEntery Then
                strSQLQuery = "select  po_id, convert(varchar(10), po_no) as po_no, Convert(varchar(11), po_date, 106) AS po_date, supplier_id, shop_id  from tblPurchaseOrders Where status = 1 and po_type = 'PurchaseSS'"
            Else
                strSQLQuery = "select  po_id, convert(varchar(10), po_no) as po_no, Convert(varchar(11), po_date, 106) AS po_date, supplier_id, shop_id, UserType as [User Type]  from tblPurchaseOrders Where status = 1 and po_type = 'PurchaseSS'"
            End If

            ' dtPO is kept in a class field, so the full purchase-order list stays available after
            ' filtering.
            dtPO = New DAL.DALReports().GetDataTable(strSQLQuery, Nothing, CommandType.Text)

            Dim drPO As DataRow
            cboPO.DisplayMember = "po_no"
            cboPO.ValueMember = "po_id"
            drPO = dtPO.NewRow()
            drPO.Item("po_id") = 0
            drPO.Item("po_no") = gstrComboZeroIndexString
            dtPO.Rows.InsertAt(drPO, 0)
            Dim dataView As DataView
            ' For example, supplier 12 and shop 3 build the filter (supplier_id = 12 OR po_id=0)
            ' AND shop_id = 3.
            dataView = GetFilterDataFromDataTable(dtPO, " (supplier_id = " & cboSupplier.SelectedValue & " OR po_id=0) AND shop_id = " & gObjUserInfo.ShopInfo.ShopID & "", "")
            If DataLogEntery = True Then
                cboPO.DropDownList.Columns("UserType").Visible = True
                cboPO.DropDownList.Columns("UserType").BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
            End If
            cboPO.DataSource = dataView
            ' Captions are applied after binding, so they act on the columns of the filtered view.
            ApplyMultiComboCaptions(Me.Name, cboPO.Name, cboPO)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Errors are rethrown rather than shown, so the caller decides how a failed model build is
    ''' reported.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim dt As New DataTable
        Dim dtUpdate As New DataTable
        Dim dtInsert As New DataTable
        Try
            Dim dtTime As DateTime
            ' dtTime is the picker date joined to the server's short time. It is built only when
            ' the Shift_Type setting is "1".
            If Utility.GetSystemConfigurationValue("Shift_Type") = "1" Then
                dtTime = dtpDate.Value.Date & " " & CBOCollectionDAL.GetServerDateTime.ToShortTimeString
            End If
            mobjModel = New SupplierInvoice
            With mobjModel
                If Mode = Utility.EnumDataMode.Add Then .shop_id = gObjUserInfo.ShopInfo.ShopID
                ' Formatting and then parsing the server time keeps only its time of day; the date
                ' part is dropped.
                .transaction_time = CDate(Format(CBOCollectionDAL.GetServerDateTime, "hh:mm:ss tt"))
                ' In Add mode a fresh invoice ID and batch number are taken from the server.
                ' Otherwise the loaded intPkId and the batch number in txtBatchNo are reused.
                .invoice_id = IIf(Mode = Utility.EnumDataMode.Add, CommonDAL.GetInvoiceID(gObjUserInfo.ShopInfo.ShopID), intPkId)
                Try
                    ' If the Tag cannot be converted, the error is swallowed and Supp_Account_id
                    ' keeps its default.
                    .Supp_Account_id = txtInvoiceNo.Tag
                Catch ex As Exception

                End Try
                ' IIf evaluates both of its arguments, so GetNextBatchNo is called in every mode,
                ' even though its result is used only in Add.
                .batch_no = IIf(Mode = Utility.EnumDataMode.Add, CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, Utility.EnumTransactionType.Purchase, Nothing), Trim(txtBatchNo.Text))
                .invoice_no = Trim(txtInvoiceNo.Text)
                ' The invoice date is the picker's date joined to the server time taken above, not
                ' the time part of the picker.
                .invoice_date = dtpDate.Value.Date & " " & .transaction_time
                ' In Add mode the previous date equals the new invoice date. Otherwise it is the
                ' date remembered in PrevInvDate.
                .prev_invoice_date = IIf(Mode = Utility.EnumDataMode.Add, .invoice_date, PrevInvDate)
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                .supplier_id = cboSupplier.SelectedValue
                ' Val reads only the leading numeric part of the text and returns 0 for text that
                ' is not a number. The result is then rounded, so "1234.567" with gintAmountRound
                ' 2 becomes 1234.57.
                .invoice_amount = Math.Round(Val(txtInvoiceAmount.Text), gintAmountRound)
                .total_amount = Math.Round(Val(txtTotalAmount.Text), gintAmountRound)
                ' Any state other than rdoCash being checked is treated as Credit.
                .payment_mode = IIf(rdoCash.Checked, EnumSaleTransactionType.Cash.ToString, EnumSaleTransactionType.Credit.ToString)
                .due_date = dtpDueDate.Value.Date
                .bill_no = Trim(txtBillNo.Text)
                .batch_type = EnumTransactionType.Purchase.ToString
                .bill_date = dtpBillDate.Value.Date
                ' Unlike the other amounts, the adjustment amount is not rounded.
                .adjustment_amount = Val(txtAdjustmentAmount.Text)
                ' When the PO combo shows the placeholder text, po_id is 0. Otherwise it is the
                ' numeric value of the selected entry.
                .po_id = IIf(cboPO.Text = gstrComboZeroIndexString, 0, Val(cboPO.Value))
                .sales_tax = Math.Round(Val(txtSalesTax.Text), gintAmountRound)
                .GRN_Comment = txtComments.Text()
                .LoadingExp = Math.Round(Val(txtLoadingExpense.Text), gintAmountRound)
                .FreightExp = Math.Round(Val(txtFreightExpense.Text), gintAmountRound)
                .OtherExp = Math.Round(Val(txtOtherExpense.Text), gintAmountRound)
                .pos_code = gObjUserInfo.POSCode
                dt = CType(grdDtlRecords.DataSource, DataTable)
                ' In Add mode every grid row is sent as new. Otherwise only modified and added
                ' rows are sent. GetChanges returns Nothing when no rows are in that state, hence
                ' the Nothing checks.
                If Mode = Utility.EnumDataMode.Add Then
                    FillDetail(mobjModel, dt, "New")
                Else
                    If dt IsNot Nothing Then
                        dtUpdate = dt.GetChanges(DataRowState.Modified)
                        dtInsert = dt.GetChanges(DataRowState.Added)
                        If dtUpdate IsNot Nothing AndAlso dtUpdate.Rows.Count <> 0 Then FillDetail(mobjModel, dtUpdate, "Modified")
                        If dtInsert IsNot Nothing AndAlso dtInsert.Rows.Count <> 0 Then FillDetail(mobjModel, dtInsert, "Added")
                    End If
                End If

                ' Deleted IDs are sent only in Update mode. The first character is dropped, so a
                ' list held as ",12,15" is sent as "12,15".
                If Mode = Utility.EnumDataMode.Update And strDeletedIds <> "" Then .DeletedIDs = strDeletedIds.Remove(0, 1)
                ' The activity-log fields come from the logged-in user and the tab title, under
                ' the fixed group "Purchase".
                .User = gObjUserInfo
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = TabPgPurchaseOrder.Text
                .ActivityLog.LogGroup = "Purchase"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
End Class
