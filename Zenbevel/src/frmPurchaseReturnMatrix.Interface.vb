' Supplies the report, grid, button-state, delete and model-filling behaviour that this
' purchase-return form needs for IGeneral and IReportsInterface. Each of the three
' report-parameter methods builds a Hashtable holding a report path, print and export rights and
' rounding or company values. It then adds that table to gObjMyAppHashTable under ReportValues,
' and the barcode variant also adds margins under PrintOptions. FillCombos binds the supplier and
' line-item lookups, and FillModel copies header controls and detail-grid rows into a fresh
' mobjModel. Delete validates, asks for confirmation, hands mobjModel to PurchaseReturnDAL and
' reloads the lists; ApplySecurity and ApplyGridSettings set button and column state.
Imports System.Data.SqlClient
Imports Utility.ModuleUtility
Imports Utility
Partial Public Class frmPurchaseReturnMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    'This variable is used for GRN Against PurchaseInvoice
    Public Sub FunAddBarCodePramaters(ByVal isPrintPreview As Boolean, ByVal LeftMargin As Double, ByVal RightMargin As Double, ByVal TopMargin As Double, ByVal rptFileName As String)
        ' Builds two tables, one of report values and one of print options, and stores both in
        ' gObjMyAppHashTable under their enum keys, so anything reading those keys sees this
        ' report's settings.
        Try
            Dim hshAppUserInfo As Hashtable
            Dim hshRptPrintMargins As Hashtable

            hshAppUserInfo = New Hashtable
            hshRptPrintMargins = New Hashtable
            ' The report path is relative, formed as "\Purchase\" plus the given file name; for
            ' example, "rptLabel.rpt" becomes "\Purchase\rptLabel.rpt".
            hshAppUserInfo.Add("ReportPath", "\Purchase\" & rptFileName & "")

            ' Rights are passed as the strings "True" or "False", not Booleans, and depend only on
            ' whether mobjControlList returns Nothing for the button name.
            If mobjControlList("btnPrint") Is Nothing Then
                hshAppUserInfo.Add("PrintRights", "False")
            Else
                hshAppUserInfo.Add("PrintRights", "True")
            End If

            If mobjControlList("btnExport") Is Nothing Then
                hshAppUserInfo.Add("ExportRights", "False")
            Else
                hshAppUserInfo.Add("ExportRights", "True")
            End If

            'If its Report Preview then no need to enter the Print Option Option
            If isPrintPreview = False Then
                ' "Print Option" is only added when printing directly, so a preview table holds
                ' just the three margin entries.
                hshRptPrintMargins.Add("Print Option", "P")
            End If
            hshRptPrintMargins.Add("Left Margin", LeftMargin)
            hshRptPrintMargins.Add("Right Margin", RightMargin)
            hshRptPrintMargins.Add("Top Margin", TopMargin)
            ' Both Add calls use fixed keys in the shared table, so two calls without the earlier
            ' entries being removed would reach the same keys again.
            gObjMyAppHashTable.Add(Utility.Utility.EnumHashTableKeyConstants.ReportValues, hshAppUserInfo)
            gObjMyAppHashTable.Add(Utility.Utility.EnumHashTableKeyConstants.PrintOptions, hshRptPrintMargins)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Parameters for the return-matrix report, with adjustment and sale tax fixed at 0 and company
    ''' name and address read from system configuration.
    ''' </summary>
    Public Sub FunAddReportNewPramaters()
        Try
            Dim mObjHashTable As Hashtable
            mObjHashTable = New Hashtable
            ' A POS code of Nothing is sent as an empty string so the report gets a value either
            ' way.
            mObjHashTable.Add("mPos_Code", IIf(gObjUserInfo.POSCode Is Nothing, "", gObjUserInfo.POSCode))
            mObjHashTable.Add("strAdjment", 0)
            mObjHashTable.Add("strsaletax", 0)
            ' The quantity rounding digit count is passed under the name blnEnablePointInQty even
            ' though it is an integer.
            mObjHashTable.Add("blnEnablePointInQty", gintQtyRound)
            mObjHashTable.Add("ReportPath", "\Purchase\rptReturnMatrix.rpt")
            mObjHashTable.Add("StrCompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            mObjHashTable.Add("StrCompanyAddress", Utility.GetSystemConfigurationValue("Company_Address"))
            If mobjControlList("btnPrint") Is Nothing Then
                mObjHashTable.Add("PrintRights", "False")
            Else
                mObjHashTable.Add("PrintRights", "True")
            End If

            If mobjControlList("btnExport") Is Nothing Then
                mObjHashTable.Add("ExportRights", "False")
            Else
                mObjHashTable.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(Utility.Utility.EnumHashTableKeyConstants.ReportValues, mObjHashTable)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Parameters for the purchase-return report of the current return, keyed by
    ''' mobjModel.return_id, so mobjModel must already hold the record being reported.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try

            Dim mObjHashTable As Hashtable
            mObjHashTable = New Hashtable
            ' UCase makes the check case-insensitive: a product_code_only value of "true" or
            ' "TRUE" gives @Flag 0, and any other value gives 1.
            mObjHashTable.Add("@Flag", IIf(UCase(Utility.GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))
            mObjHashTable.Add("@PoIds", mobjModel.return_id)
            ' The same quantity rounding value feeds both blnEnablePointInQty and Decimals.
            mObjHashTable.Add("blnEnablePointInQty", gintQtyRound)
            mObjHashTable.Add("Decimals", gintQtyRound)
            mObjHashTable.Add("ReportPath", "\Purchase\crptPurchaseReturn.rpt")
            If mobjControlList("btnPrint") Is Nothing Then
                mObjHashTable.Add("PrintRights", "False")
            Else
                mObjHashTable.Add("PrintRights", "True")
            End If

            If mobjControlList("btnExport") Is Nothing Then
                mObjHashTable.Add("ExportRights", "False")
            Else
                mObjHashTable.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(Utility.Utility.EnumHashTableKeyConstants.ReportValues, mObjHashTable)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Columns are addressed by position, so the column order of grdAllRecords' data source must
    ''' stay as these indexes expect.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim i As Integer
            ' For loop used to reset object properties at run time to avoid DB confliction

            For i = 0 To grdAllRecords.RootTable.Columns.Count - 1
                grdAllRecords.RootTable.Columns(i).FormatString = ""
                grdAllRecords.RootTable.Columns(i).Visible = False
            Next

            ' Captions are applied after the reset and before the per-column formats, so the
            ' formats set below are not cleared by the loop.
            ApplyGridCaptions(Name, "grdAllRecords", Me.grdAllRecords, "")

            'Format All Column in Grid Except Column Used for Foreign Key and Primary Key ID
            'Here objects of Grid are Reset
            '=============================================

            'Specify the formate for date "DATE" in Grid
            '--------------------------------------------

            grdAllRecords.RootTable.Columns(8).FormatString = Utility.gstrDisplayDateFormat
            ' Column 8 shows only the date, while column 2 adds a 12-hour time with seconds and
            ' AM/PM.
            grdAllRecords.RootTable.Columns(2).FormatString = Utility.gstrDisplayDateFormat & " hh:mm:ss tt"

            'Specify The formate for amount field
            '-------------------------------------
            grdAllRecords.RootTable.Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(4).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(7).Visible = True
            grdAllRecords.RootTable.Columns(8).Visible = True

            grdAllRecords.RootTable.Columns(1).Visible = True
            grdAllRecords.RootTable.Columns(4).Visible = True
            grdAllRecords.RootTable.Columns(6).Visible = True
            grdAllRecords.RootTable.Columns(10).Visible = True
            grdAllRecords.RootTable.Columns(2).Visible = True
            grdAllRecords.RootTable.Columns(3).Visible = True

            ' Column 3 uses the quantity rounding instead, so with gintQtyRound of 3 it shows
            ' 1,234.500 for 1234.5.
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            'Specify The formate for amount field
            '-------------------------------------
            grdAllRecords.RootTable.Columns(4).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            ' The total row sums columns 3 and 4, and their TotalFormatString values keep the
            ' totals at the same decimal count as the cells.
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True

            grdAllRecords.RootTable.Columns(3).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(4).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' Column 14 is shown as well, giving nine visible columns: 1, 2, 3, 4, 6, 7, 8, 10 and
            ' 14.
            grdAllRecords.RootTable.Columns(14).Visible = True
            'RootTable contains list of all columns
            For i = 0 To grdAllRecords.RootTable.Columns.Count - 1
                'Set Width of Column
                '----------------------
                grdAllRecords.RootTable.Columns(i).Width = 100
            Next
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Modes are compared by their ToString names, and only the four listed modes change the
    ''' buttons; any other mode touches only the export and print bar buttons at the end.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            'This procedure changes the state of the TabPage Control and the disposition of the TabPage Control pages
            If Mode.ToString = Utility.Utility.EnumDataMode.Disabled.ToString Then
                ' Disabled mode still sets navigation as if in Edit and keeps the list grid
                ' usable, so records can be browsed but not changed.
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.Utility.EnumDataMode.Edit, "")
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.[New].ToString Then
                btnNew.Enabled = False
                ' In New mode the Save button follows the user's rights in mobjControlList, while
                ' the report buttons and list grid are switched off until the record is saved.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                btnReport.Enabled = False
                btnReportNew.Enabled = False
                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Edit.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                ' Update and Delete are enabled in Edit mode only when mobjControlList returns a
                ' control for them.
                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If

                btnCancel.Enabled = False
                btnReport.Enabled = True
                btnReportNew.Enabled = True
                ' A missing print right overrides the report buttons just enabled above and also
                ' turns off print on both grid bars.
                If mobjControlList("btnPrint") Is Nothing Then
                    btnReportNew.Enabled = False
                    btnReport.Enabled = False
                    UiCtrlGridBar1.btnPrint.Enabled = False
                    UiCtrlGridBar2.btnPrint.Enabled = False
                Else
                    btnReportNew.Enabled = True
                    btnReport.Enabled = True
                    UiCtrlGridBar1.btnPrint.Enabled = True
                    UiCtrlGridBar2.btnPrint.Enabled = True
                End If
                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.[ReadOnly].ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If

            ' These checks run after every mode branch, so a user without export or print rights
            ' never gets those buttons on the first grid bar.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the DAL reports the row deleted; a failed validation, a "No" answer
    ''' or an exception leaves the result False.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            ' Mode is forced to Edit before validation, whatever mode the form was in.
            Mode = Utility.Utility.EnumDataMode.Edit
            Dim iGridPosition As Integer
            Dim objDAL As DAL.PurchaseReturnDAL
            Dim MsgBoxResult As System.Windows.Forms.DialogResult
            ' When the second tab is showing, ShowDetail("ButtonClick") runs both before
            ' validation and after the reload, so the same detail path runs on each side of the
            ' delete.
            If TabGRN.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If

            If IsValidate(Utility.Utility.EnumDataMode.Edit, "BackEndDeleteValidation") = True Then
                ' This Yes value is replaced by the answer from the confirmation, whose default
                ' button is the second one, so pressing Enter does not confirm the delete.
                MsgBoxResult = System.Windows.Forms.DialogResult.Yes
                MsgBoxResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If MsgBoxResult = System.Windows.Forms.DialogResult.Yes Then
                    objDAL = New DAL.PurchaseReturnDAL
                    If objDAL.Deleted(mobjModel) = True Then
                        Delete = True
                        ' The detail-grid row is captured before GetAllRecords reloads, so the
                        ' selection can be put back near where it was.
                        iGridPosition = Me.grdDtlRecords.Row
                        GetAllRecords("")
                        If TabGRN.SelectedIndex = 1 Then
                            ShowDetail("ButtonClick")
                        Else
                            ShowDetail("")
                        End If
                        ' After the reload the saved row is clamped to the last row; for example,
                        ' if row 5 was selected and 5 rows remain (0 to 4), row 4 is selected.
                        If iGridPosition > Me.grdDtlRecords.RowCount - 1 Then
                            iGridPosition = grdDtlRecords.RowCount - 1
                        End If
                        ' When the grid is empty RowCount - 1 is -1, so no row is set.
                        If iGridPosition >= 0 Then
                            grdDtlRecords.Row = iGridPosition
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the other interface methods, this one has no Try block, so a DAL or binding error
    ''' goes back to the caller.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim dtbSupplier As DataTable = New DAL.SupplierDAL().GetAll("")
        Dim drwNewRow As DataRow
        ' A placeholder row with Supplier ID 0 and gstrComboZeroIndexString is put at index 0, so
        ' the combo can show "nothing chosen" as value 0.
        drwNewRow = dtbSupplier.NewRow
        drwNewRow("Supplier ID") = 0
        drwNewRow("Supplier Name") = gstrComboZeroIndexString
        dtbSupplier.Rows.InsertAt(drwNewRow, 0)
        cboSupplier.DisplayMember = "Supplier Name"
        cboSupplier.ValueMember = "Supplier ID"
        cboSupplier.DataSource = dtbSupplier
        'Enhance the auto complete search property for Supplier combo
        'Adding auto complete stings collection in new string variable
        Dim objSuppliers As New Windows.Forms.AutoCompleteStringCollection
        'Loop through each row available in CboBox's datasource of type datatable
        For Each objRow As DataRow In dtbSupplier.Rows
            ' The ID 0 placeholder is left out of the auto-complete list, so typing only suggests
            ' real suppliers.
            If objRow("Supplier ID") <> 0 Then _
                objSuppliers.Add(objRow("Supplier Name"))
        Next
        'Add new string variable to auto complete custome source
        cboSupplier.AutoCompleteCustomSource = objSuppliers

        ' The records-tab supplier combo gets its own table from a second GetAll call, so the two
        ' combos do not share one data source and selecting in one does not move the other.
        Dim dtbSupplierRecords As DataTable = New DAL.SupplierDAL().GetAll("")
        Dim drwNewRowRecords As DataRow
        drwNewRowRecords = dtbSupplierRecords.NewRow
        drwNewRowRecords("Supplier ID") = 0
        drwNewRowRecords("Supplier Name") = gstrComboZeroIndexString
        dtbSupplierRecords.Rows.InsertAt(drwNewRowRecords, 0)
        cboSupplierRecords.DisplayMember = "Supplier Name"
        cboSupplierRecords.ValueMember = "Supplier ID"
        cboSupplierRecords.DataSource = dtbSupplierRecords

        ' The line-item combo is bound without a placeholder row, so its first real line item is
        ' what shows first.
        Dim dtbLineItem As DataTable = New DAL.LineItemDAL().GetAll("", 0, "1")
        Dim drwNewRowAll As DataRow
        drwNewRowAll = dtbLineItem.NewRow
        cboLineItem.DisplayMember = "Line Item Name"
        cboLineItem.ValueMember = "Line Item ID"
        cboLineItem.DataSource = dtbLineItem
    End Sub

    ''' <summary>
    ''' Each call replaces mobjModel with a new SuppPurchaseReturn built from the form controls and
    ''' the detail grid; the current Mode decides the IDs, the batch number and which detail rows
    ''' are sent.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel 'Implemented from IGeneral
        Dim dtbDetail As New DataTable
        Dim dtbAddedDetail As DataTable
        Dim dtbModifiedDetail As DataTable = New DataTable
        dtbAddedDetail = New DataTable
        Dim strDate As Date
        Try
            'Changed this from server to machine based one because shift date should be machine's date rather than from server
            If GetSystemConfigurationValue("Shift_Type") = "1" Then
                strDate = Me.dtpDate.Value.Date & " " & DAL.CBOCollectionDAL.GetServerDateTime().ToShortTimeString
            End If

            ' The previous model is thrown away here, so any values set on it elsewhere are not
            ' carried over.
            mobjModel = New Model.SuppPurchaseReturn
            With mobjModel
                If Mode = Utility.Utility.EnumDataMode.[New] Then
                    .shop_id = gObjUserInfo.ShopInfo.ShopID
                End If
                ' A new record gets return_id 0, and an edited one keeps intPkId.
                .return_id = IIf(Mode = Utility.Utility.EnumDataMode.[New], 0, intPkId)
                .invoice_id = invoice_id
                ' A new return takes the next Return batch number from the DAL for the shop; an
                ' edited one keeps the trimmed batch number from the text box.
                .return_batchno = IIf(Mode = Utility.Utility.EnumDataMode.[New], DAL.CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, Utility.Utility.EnumTransactionType.Return, Nothing), Trim(txtBatchNo.Text))
                .return_no = Trim(txtPurchaseReturnNo.Text)
                .return_date = Me.dtpReturnDate.Value.Date
                ' For a new return the previous date equals the return date; in edit mode it is
                ' the stored PrevRetDate.
                .prev_return_date = IIf(Mode = Utility.Utility.EnumDataMode.[New], Me.dtpReturnDate.Value.Date, PrevRetDate)
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                .supplier_id = cboSupplier.SelectedValue
                Dim Amount As String = txtReturnAmount.Text.Trim
                ' If the amount text does not parse, TryParse sets return_amount to 0, and it
                ' stays 0 after the sign change.
                Double.TryParse(Amount, .return_amount)
                ' The entered amount is stored as a negative value; for example, "150.50" becomes
                ' -150.5.
                .return_amount = .return_amount * -1
                .batch_type = Utility.Utility.EnumTransactionType.Return.ToString
                .comments = Trim(txtComments.Text)

                If Mode = Utility.Utility.EnumDataMode.Edit And strDeletedIds <> "" Then
                    ' The first character of the collected IDs is dropped, so ",12,15" becomes
                    ' "12,15".
                    .DeletedIDs = strDeletedIds.Remove(0, 1)
                End If

                ' The grid's DataSource must be a DataTable, or CType throws and the catch shows
                ' the error.
                dtbDetail = CType(grdDtlRecords.DataSource, DataTable)
                ' A new return sends every detail row, while an edit sends only modified and added
                ' rows, each with its own label for FillDetail.
                If Mode = Utility.Utility.EnumDataMode.[New] Then
                    Me.FillDetail(mobjModel, dtbDetail, "New")
                Else
                    ' GetChanges returns Nothing when no rows are in that state, which is why each
                    ' result is checked for Nothing before its row count.
                    dtbModifiedDetail = dtbDetail.GetChanges(DataRowState.Modified)
                    dtbAddedDetail = dtbDetail.GetChanges(DataRowState.Added)
                    If Not dtbModifiedDetail Is Nothing Then
                        If dtbModifiedDetail.Rows.Count <> 0 Then
                            Me.FillDetail(mobjModel, dtbModifiedDetail, "Modified")
                        End If
                    End If
                    If Not dtbAddedDetail Is Nothing Then
                        If dtbAddedDetail.Rows.Count <> 0 Then
                            Me.FillDetail(mobjModel, dtbAddedDetail, "Added")
                        End If
                    End If

                End If
                ' The activity log takes the purchase order tab's caption as its screen title and
                ' is grouped under "Purchase".
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = Me.TabPgPurchaseOrder.Text
                .ActivityLog.LogGroup = "Purchase"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
