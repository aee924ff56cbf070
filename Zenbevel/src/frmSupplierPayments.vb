' Records payments made to suppliers. Choosing a supplier loads that account's summary (opening
' balance, purchases, paid amount, returns, net payables) and its payment grid; selecting a grid
' row copies that payment into the edit controls and switches the buttons to update mode. Save,
' Update and Delete each run IsValidate first: it checks the inputs, builds mobjModel through
' FillModel and runs the data-layer and transaction-date checks before the SupplierPaymentDAL
' call, and each successful write reloads the grid. The fields intPkId, InvoiceID and DBTransDate
' hold the selected row, while mobjModel lives only for one button action.
Imports Utility.Utility
Imports DAL
Imports Model
Imports Janus.Windows.GridEX

Public Class frmSupplierPayments
    Implements IGeneral
    Implements IReportsInterface
#Region "Private Varibales And Constants"
    ''' <summary>
    ''' Names of the controls the user may use, loaded in frmDefArea_Load before anything calls
    ''' ApplySecurity; Save, Update, Delete, Export and Print are enabled only when their name is
    ''' present here.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Built fresh by FillModel during IsValidate and then passed to the DAL; btnSave_Click sets it
    ''' back to Nothing after each button action, so it never carries over between actions.
    ''' </summary>
    Private mobjModel As Model.SupplierPayments
    ''' <summary>
    ''' Key of the selected payment, or 0 while a new payment is being entered; IsValidate uses it
    ''' to pick which date to check, and FillModel copies it into the model only when Update is
    ''' enabled.
    ''' </summary>
    Private intPkId As Integer
    ''' <summary>
    ''' Invoice ID read from the selected grid row; ReSetControls puts it back to 0.
    ''' </summary>
    Private InvoiceID As Integer
    ''' <summary>
    ''' Stored transaction date and time of the selected row, so an existing payment is checked
    ''' against the date it was saved with rather than the date picker.
    ''' </summary>
    Private DBTransDate As Date
    ''' <summary>
    ''' Positions of the columns returned by SupplierPaymentDAL.GetAll. Every cell lookup in this
    ''' form uses these values as indexes, so they must follow that result's column order exactly.
    ''' </summary>
    Private Enum EnumGrid
        ID = 0
        TransDate = 1
        Amount = 2
        InvoiceNo = 3
        InvoiceAmount = 4
        PaymentType = 5
        ChequeNo = 6
        BankName = 7
        ChequeBounce = 8
        InvoiceID = 9
        Comments = 10
        ShopID = 11
        AdjustmentAmount = 12
        SuppAcID = 13
    End Enum

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Rebinds the supplier combo and fills its autocomplete list. Errors are swallowed, so a
    ''' missing cache entry leaves the combo as it was.
    ''' </summary>
    Private Sub Search_Supplier()
        Try
            ' DataTable.Copy gives the combo its own table instead of binding it directly to the
            ' one cached in gObjMyAppHashTable.
            Dim dt As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.SupplierComboData.ToString), DataTable).Copy
            cmbSupplierName.DisplayMember = "Supplier Name"
            cmbSupplierName.ValueMember = "Supplier ID"
            cmbSupplierName.DataSource = dt
            Dim SupplierAcCo As New AutoCompleteStringCollection()
            For Each objrow As DataRow In dt.Rows
                ' Rows whose Supplier ID is 0 are left out of the autocomplete suggestions,
                ' although they stay in the combo's list.
                If objrow("Supplier ID") <> 0 Then SupplierAcCo.Add(objrow("Supplier Name"))
            Next
            cmbSupplierName.AutoCompleteCustomSource = SupplierAcCo
        Catch ex As Exception

        End Try
    End Sub

#End Region


#Region "Public Methods Implementation of the general interface"


    ''' <summary>
    ''' Called by GetAllRecords right after RetrieveStructure, so these settings are applied to the
    ''' freshly built columns. Key and detail columns are hidden but keep their values, which
    ''' grdAllRecords_SelectionChanged still reads.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGrid.ID).Visible = False ' PrimaryKey
            grdAllRecords.RootTable.Columns(EnumGrid.AdjustmentAmount).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.BankName).Visible = False 'BankName
            grdAllRecords.RootTable.Columns(EnumGrid.ChequeBounce).Visible = False 'ChequeBounce
            grdAllRecords.RootTable.Columns(EnumGrid.ChequeNo).Visible = False 'ChequeNo
            grdAllRecords.RootTable.Columns(EnumGrid.InvoiceID).Visible = False 'InvoiceID
            grdAllRecords.RootTable.Columns(EnumGrid.PaymentType).Visible = False 'PaymentType
            grdAllRecords.RootTable.Columns(EnumGrid.ShopID).Visible = False 'ShopID
            grdAllRecords.RootTable.Columns(EnumGrid.SuppAcID).Visible = False
            ' The total row sums payment amounts and invoice amounts for the loaded supplier.
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.InvoiceAmount).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.InvoiceAmount).Caption = "Total Amount"
            ' Every format string is cleared before ApplyGridCaptions. The date and amount columns
            ' are then given their own formats afterwards, so those formats win.
            For Each col As GridEXColumn In grdAllRecords.RootTable.Columns
                col.FormatString = String.Empty
            Next
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)

            ' Shows the time as well as the date, because payments on one day are told apart by
            ' the time part that FillModel stores.
            grdAllRecords.RootTable.Columns(EnumGrid.TransDate).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"
            ' Decimal places follow gintAmountRound. For example, 2 gives the format
            ' "####,###,##0.00", so 1234.5 shows as 1,234.50, while 0 gives "###,###,##0" with no
            ' decimal part.
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "####,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "####,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.InvoiceAmount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.InvoiceAmount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "####,###,##0." & New String("0", gintAmountRound))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Modes are compared by their enum names. View locks editing; Add opens the invoice group,
    ''' locks the grid and the navigation buttons, and allows Save only with permission; Update
    ''' locks the invoice group and allows Update and Delete only with permission; Search leaves
    ''' only New enabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.View.ToString Then
                txtComments.Enabled = False
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.View)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.Add.ToString Then
                grpInvoice.Enabled = True
                btnNew.Enabled = False
                ' The button is enabled only if the security list loaded on form load contains its
                ' name.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                ' The grid is disabled while adding, so a row click cannot load a stored payment
                ' over the values being typed.
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.Update.ToString Then
                grpInvoice.Enabled = False
                btnNew.Enabled = True
                btnSave.Enabled = False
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
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.Search.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            End If
            ' Export and print rights are checked in every mode. This code only ever turns them
            ' off, so once disabled they stay off.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
                btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs IsValidate in Update mode, which also checks the amount, and passes the "Delete"
    ''' condition, which checks the stored transaction date. Confirmation defaults to No. After a
    ''' successful delete the grid reloads and the same row index is reselected, limited to the new
    ''' last row.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If IsValidate(EnumDataMode.Update, "Delete") = True Then
                Dim msgResult As New System.Windows.Forms.DialogResult
                ' The initial Yes is always replaced by the user's answer on the next line.
                msgResult = System.Windows.Forms.DialogResult.Yes
                msgResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If msgResult = System.Windows.Forms.DialogResult.Yes Then
                    Dim objDAL As New SupplierPaymentDAL
                    If objDAL.Deleted(mobjModel) = True Then
                        Dim RowIndex As Integer = grdAllRecords.Row
                        GetAllRecords()
                        ' Loads the current row into the controls, or resets them when the grid is
                        ' now empty.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ' For example, with 5 rows and the last one (index 4) deleted, RowCount -
                        ' 1 is 3, so the selection moves to index 3. An empty grid gives -1, and
                        ' the selection is left alone.
                        If RowIndex > grdAllRecords.RowCount - 1 Then
                            RowIndex = grdAllRecords.RowCount - 1
                        End If
                        If RowIndex >= 0 Then
                            grdAllRecords.Row = RowIndex
                        End If
                        ' Reloads the supplier's records and summary once more through the
                        ' supplier-change handler.
                        cboCities_SelectedIndexChanged(Nothing, Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Condition is the name of the combo to bind; any other value binds nothing.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            If Condition = cmbSupplierName.Name Then

                Dim dt As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.SupplierComboData.ToString), DataTable).Copy
                cmbSupplierName.ValueMember = "Supplier ID"
                cmbSupplierName.DisplayMember = "Supplier Name"
                cmbSupplierName.DataSource = dt
            ElseIf Condition = cmbPaymentMode.Name Then

                ' Payment Type ID 2 is filtered out of the choices offered on this form.
                Dim dataview As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.PaymentModeComboData.ToString), DataTable), "[Payment Type ID] <> 2")
                cmbPaymentMode.ValueMember = "Payment Type ID"
                cmbPaymentMode.DisplayMember = "Payment Type Name"
                cmbPaymentMode.DataSource = dataview

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new model from the controls each time. It relies on IsValidate having already
    ''' checked the amount text and the combo selections, because the CType conversions below throw
    ''' on invalid input.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New Model.SupplierPayments
            With mobjModel
                ' Update is enabled only in Update mode with permission. In every other case ID
                ' stays at its default, which makes the model a new payment.
                If btnUpdate.Enabled = True Then
                    .ID = intPkId
                End If
                .Supplier = New Supplier()
                .Supplier.SupplierID = CType(cmbSupplierName.SelectedValue, Integer)
                .Supplier.SupplierName = cmbSupplierName.Text
                .PaymentDate = dtpPaymentDate.Value
                .PaymentAmount = CType(txtPaymentAmount.Text.Trim, Double)
                .PaymentMode = New Model.SupplierPaymentMode
                .PaymentMode.ID = CType(cmbPaymentMode.SelectedValue, Integer)
                .PaymentMode.Name = cmbPaymentMode.Text
                ' Single quotes are doubled in the free-text fields, so O'Neil is stored as
                ' O''Neil.
                .Comments = txtComments.Text.Trim().Replace("'", "''")
                .ChequeNo = txtNumber.Text.Trim().Replace("'", "''")
                .BankName = txtBankName.Text.Trim().Replace("'", "''")
                .IsCechkBounce = chkCheckBounce.Checked
                .ActivityLog = New Model.ActivityLog
                .Invoice = New Invoice
                .Invoice.InvoiceID = txtInvoiceNo.InvoiceID
                .Shop = New Shop
                ' The user's shop info is assigned first; its ShopID is then overwritten on the
                ' next line.
                .Shop = gObjUserInfo.ShopInfo
                ' When the decrypted "Version" configuration value equals 1, the user's own shop
                ' is used; otherwise gintFirstWareHouseShopID is used. IsValidate rejects the
                ' payment if this ends up as 0.
                .Shop.ShopID = IIf(CType(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f"), Double) = 1, gObjUserInfo.ShopInfo.ShopID, gintFirstWareHouseShopID)
                .User = gObjUserInfo
                .ActivityLog.LogGroup = "Purchase"
                .ActivityLog.UserID = gObjUserInfo.UserID
                .ActivityLog.ScreenTitle = Me.Text
                .SupplierLedger = New Model.SupplierLedger
                ' The activity log gets shop ID -1 rather than the payment's shop.
                .ActivityLog.ShopID = -1
                If btnDelete.Enabled = True Then
                    ' The supplier account ID is taken from the selected grid row only when Delete
                    ' is enabled, which means an existing payment is selected.
                    .SupplierLedger.SupplierAccountID = Val(grdAllRecords.GetRow.Cells(EnumGrid.SuppAcID).Value.ToString)
                End If
                .SupplierLedger.Shop = .Shop
                .SupplierLedger.Supplier = .Supplier
                .SupplierLedger.Amount = CType(txtPaymentAmount.Text, Double)
                Dim ServerDate As Date = CBOCollectionDAL.GetServerDateTime()
                ' Combines the picker's date with the server's current clock time. For example, a
                ' chosen day D with a server time of 14:07:31 gives D at 02:07:31 PM, formatted as
                ' "dd/MMM/yyyy hh:mm:ss tt".
                .SupplierLedger.TransactionDate = Format(CDate(dtpPaymentDate.Value.Date & " " & Format(ServerDate, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
                .SupplierLedger.ChequeBounce = chkCheckBounce.Checked
                .SupplierLedger.TransactionType = EnumTransactionType.Payment.ToString
                .SupplierLedger.ActivityLog = .ActivityLog
                ' Links the ledger entry to the payment ID, which is still 0 for a new payment at
                ' this point.
                .SupplierLedger.TransactionID = .ID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reloads everything for the selected supplier. It is called on supplier change, on the
    ''' checkbox toggle and after each save, update and delete. The supplier's last closing date
    ''' limits both the summary and the grid, and when the checkbox is ticked the grid receives flag
    ''' 1 instead of 0.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim LastClosingDate As Date = New SupplierPaymentDAL().GetPurchaseLastClosingDate(CType(cmbSupplierName.SelectedValue, Integer))
            Dim obj As Model.SupplierPayments = New SupplierPaymentDAL().GetPaymentDetail(cmbSupplierName.SelectedValue, LastClosingDate)
            txtOpeningBalance.Text = obj.OpeningBalance
            txtPurchases.Text = obj.TotalPurchases
            txtPaidAmount.Text = obj.PaidAmount
            ' Returns are shown with their sign flipped, so -500 from the DAL appears as 500.
            ' FunAddReportPramaters later subtracts this displayed value.
            txtReturns.Text = obj.TotalReturns * -1
            txtNetPayables.Text = obj.NetPayables
            grdAllRecords.DataSource = New SupplierPaymentDAL().GetAll(CType(cmbSupplierName.SelectedValue, Integer), If(chkShowPaymentsAfterLastClosing.Checked = True, 1, 0), LastClosingDate)
            grdAllRecords.RetrieveStructure()
            ' Limits the invoice picker to this supplier's invoices since the same closing date.
            txtInvoiceNo.FilterBySupplierID = CType(cmbSupplierName.SelectedValue, Integer)
            txtInvoiceNo.LastClosingDate = LastClosingDate
            ApplyGridSettings()
            ' An empty grid raises no selection change, so the handler is called directly; it then
            ' resets the controls.
            If grdAllRecords.RecordCount = 0 Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns False after showing a message on the first failed check. In order, it checks: a
    ''' supplier is chosen, a nonzero numeric amount for Add and Update, and a payment mode is
    ''' chosen. It then fills the model and runs the mode-specific data-layer and transaction-date
    ''' checks.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            Dim Today As Date = CBOCollectionDAL.GetServerDateTime()
            ' An existing payment is checked against its stored date and time. A new one is
            ' checked against the picker's date with the server's current time.
            If intPkId <> 0 Then
                Today = Format(DBTransDate, "dd/MMM/yyyy hh:mm:ss tt")
            Else
                Today = Format(CDate(dtpPaymentDate.Value.Date & " " & Format(Today, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
            End If
            Dim objCommonDAL As New CommonDAL
            ' Index 0 counts as no selection, as does -1.
            If cmbSupplierName.SelectedIndex <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgSupplierValidation"))
                cmbSupplierName.Focus()
                Return False
            End If
            If Mode = EnumDataMode.Add Or Mode = EnumDataMode.Update Then

                Try
                    If Convert.ToDouble(txtPaymentAmount.Text.Trim) = 0 Then
                        ShowValidationMessage(GetMessageString("gMsgAmountCantZero"))
                        txtPaymentAmount.Focus()
                        Return False
                    End If
                Catch ex As Exception
                    ShowValidationMessage(GetMessageString("gMsgInvalidValue"))
                    txtPaymentAmount.Focus()
                    Return False
                End Try
            End If
            If cmbPaymentMode.SelectedIndex <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                cmbPaymentMode.Focus()
                Return False
            End If

            ' FillModel runs only after the basic checks, so the model always reflects input that
            ' passed them.
            FillModel()

            If Mode = EnumDataMode.Add Then
                Dim DALObj As New SupplierPaymentDAL
                DALObj.IsValidateForSave(mobjModel)
                ' The new payment's date, with the server's time, must be a date on which this
                ' shop and POS may post transactions.
                objCommonDAL.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, Today)
                If mobjModel.Shop.ShopID = 0 Then
                    ShowErrorMessage(GetMessageString("gMessageSupplierPayments"))
                    Return False
                End If
            End If
            ' An update checks the date twice: first the stored date of the row being changed,
            ' then the picker's date with the current server time. Both the old date and the new
            ' date must be open for transactions.
            If Condition = "Update" Then
                Dim DALObj As New SupplierPaymentDAL
                DALObj.IsValidateForUpdateDelete(mobjModel, CDate(grdAllRecords.GetRow.Cells(EnumGrid.TransDate).Text))
                objCommonDAL.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, Today)
                Today = CBOCollectionDAL.GetServerDateTime()
                Today = Format(CDate(dtpPaymentDate.Value.Date & " " & Format(Today, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
                objCommonDAL.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, Today)

                If mobjModel.Shop.ShopID = 0 Then
                    ShowErrorMessage(GetMessageString("gMessageSupplierPayments"))
                    Return False
                End If
            End If
            ' A delete checks only the stored date of the row being removed.
            If Condition = "Delete" Then
                Dim DALObj As New SupplierPaymentDAL
                DALObj.IsValidateForUpdateDelete(mobjModel, CDate(grdAllRecords.GetRow.Cells(EnumGrid.TransDate).Text))
                objCommonDAL.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, Today)


                If mobjModel.Shop.ShopID = 0 Then
                    ShowErrorMessage(GetMessageString("gMessageSupplierPayments"))
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Prepares the form for a new payment for the same supplier. The supplier combo and the grid
    ''' are left as they are, the date is set to the server's current time, and the form enters Add
    ''' mode.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            InvoiceID = 0
            grpInvoice.Enabled = True
            txtInvoiceAmount.Text = String.Empty
            dtpPaymentDate.Value = CBOCollectionDAL.GetServerDateTime()
            txtPaymentAmount.Text = String.Empty
            txtComments.Text = String.Empty
            txtNumber.Text = String.Empty
            txtBankName.Text = String.Empty
            chkCheckBounce.Checked = False
            txtAdjustmentAmount.Text = String.Empty
            txtInvoiceNo.txtInvoiceCode.Text = String.Empty
            ' Clearing the picker's ID keeps FillModel from linking the new payment to the
            ' previous row's invoice.
            txtInvoiceNo.InvoiceID = 0
            cmbSupplierName.Focus()
            ApplySecurity(EnumDataMode.Add)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Confirmation is asked only when gblnShowSaveConfirmationMessages is set, and it defaults to
    ''' Yes. After a successful add, the grid reloads and the controls reset for the next entry.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Add) Then
                Dim msgResult As New System.Windows.Forms.DialogResult
                msgResult = System.Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages = True Then
                    msgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If msgResult = System.Windows.Forms.DialogResult.Yes Then
                    Dim objDAL As New SupplierPaymentDAL
                    If objDAL.Add(mobjModel) = True Then
                        GetAllRecords()
                        ReSetControls()
                        cboCities_SelectedIndexChanged(Nothing, Nothing)
                    End If
                End If
            End If

        Catch ex As Exception
            ' A database overflow error on a numeric column becomes a plain message about the
            ' amount; any other error is rethrown to the caller.
            If ex.Message.Contains("Arithmetic overflow error converting numeric to data type numeric") Then
                ShowErrorMessage("Amount has exceeded the limit. Please try again")
                txtPaymentAmount.Focus()
            Else
                Throw ex
            End If
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Search mode matches none of the branches, so the navigation buttons keep their current
    ''' state.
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
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validates with the "Update" condition, which checks both the stored date and the new date.
    ''' After the DAL update the grid reloads, and the edited payment is reselected by matching its
    ''' ID.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Update, "Update") = True Then
                Dim msgResult As New System.Windows.Forms.DialogResult
                msgResult = System.Windows.Forms.DialogResult.Yes
                msgResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If msgResult = System.Windows.Forms.DialogResult.Yes Then
                    Dim objDAL As New SupplierPaymentDAL
                    If objDAL.Update(mobjModel) = True Then
                        GetAllRecords()
                        For index As Short = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(index).Cells(EnumGrid.ID).Value = mobjModel.ID Then
                                grdAllRecords.Row = index
                                Exit For
                            End If
                        Next

                        ' Loads the reselected row back into the controls and puts the form in
                        ' Update mode.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)

                        If gblnShowAfterUpdateMessages = True Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If

                        cboCities_SelectedIndexChanged(Nothing, Nothing)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Handled the same way as in Save: the overflow gets a friendly message and other
            ' errors are rethrown.
            If ex.Message.Contains("Arithmetic overflow error converting numeric to data type numeric") Then
                ShowErrorMessage("Amount has exceeded the limit. Please try again")
                txtPaymentAmount.Focus()
            Else
                Throw ex
            End If
        End Try
    End Function

#End Region

#Region "Form Events"
    ''' <summary>
    ''' Runs each time the form is activated. Removing the handler before adding it keeps repeated
    ''' activations from piling up extra subscriptions to SelectionChanged.
    ''' </summary>
    Private Sub frmDefArea_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmDefArea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub
    ''' <summary>
    ''' The security list must be loaded first, because every ApplySecurity call reads it. The
    ''' supplier combo is bound by FillCombos and then again by Search_Supplier, which also builds
    ''' its autocomplete list.
    ''' </summary>
    Private Sub frmDefArea_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos(cmbSupplierName.Name)
            FillCombos(cmbPaymentMode.Name)
            Search_Supplier()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Ctrl+S, Ctrl+U, Ctrl+D, Ctrl+N, Ctrl+E and Ctrl+X repeat the matching buttons. Each shortcut
    ''' works only when its button is enabled, so the security and mode rules still apply.
    ''' </summary>
    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                ' Cancel reloads the selected row, which discards unsaved edits.
                If btnCancel.Enabled Then grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One handler for six buttons, chosen by the sender's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click
        Try
            Dim btnButton As Button = CType(sender, Button)
            If btnButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnButton.Name = btnSave.Name Then
                Save()
            ElseIf btnButton.Name = btnUpdate.Name Then
                Update()
            ElseIf btnButton.Name = btnDelete.Name Then
                Delete()
            ElseIf btnButton.Name = btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btnButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Clearing the model after every action means the next action must rebuild it through
            ' IsValidate.
            mobjModel = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Moves the grid's current row. This in turn raises SelectionChanged, which loads that row
    ''' into the controls. Errors are swallowed.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnPrevious.Click, btnNext.Click
        Try
            Dim btnButton As Button = CType(sender, Button)
            If btnButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnButton.Name = btnPrevious.Name Then
                ' Previous stops at the first row.
                If (grdAllRecords.Row > 0) Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnButton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnButton.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the current grid row into the edit controls and switches to Update mode. An empty
    ''' grid resets the form to Add mode instead.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        Try

            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            ElseIf grdAllRecords.GetRow.RowType = RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.ID).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGrid.ID).ToString))
            txtInvoiceNo.Text = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.InvoiceNo).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.InvoiceNo).Text)
            If Not txtInvoiceNo.Text.Trim = "" Then
                ' Any "$" is stripped from the displayed invoice amount before it goes into the
                ' text box.
                txtInvoiceAmount.Text = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.InvoiceAmount).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.InvoiceAmount).Text.Replace("$", ""))
            Else
                txtInvoiceAmount.Text = String.Empty
            End If
            txtAdjustmentAmount.Text = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.AdjustmentAmount).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.AdjustmentAmount).Text)
            ' The date picker gets the stored date and time, and DBTransDate keeps a copy for the
            ' date checks in IsValidate.
            dtpPaymentDate.Value = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.TransDate).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.TransDate).Value)
            DBTransDate = CDate(grdAllRecords.GetRow.Cells(EnumGrid.TransDate).Value)
            txtPaymentAmount.Text = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.Amount).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.Amount).Text)
            ' Reformats with gintAmountRound decimals, no digit grouping and no leading zero. For
            ' example, "1,234.5" with 2 becomes "1234.50", and 0.5 becomes ".50".
            txtPaymentAmount.Text = FormatNumber(txtPaymentAmount.Text, gintAmountRound, TriState.False, TriState.False, TriState.False)
            txtComments.Text = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.Comments).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.Comments).Text)
            cmbPaymentMode.Text = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.PaymentType).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.PaymentType).Text)
            ' Called directly so the cheque group's visibility matches the payment type just
            ' loaded.
            cmbPaymentMode_SelectedIndexChanged(sender, e)
            txtNumber.Text = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.ChequeNo).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.ChequeNo).Text)
            txtBankName.Text = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.BankName).Text), "", grdAllRecords.GetRow.Cells(EnumGrid.BankName).Text)
            InvoiceID = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.InvoiceID).Text), 0, Val(grdAllRecords.GetRow.Cells(EnumGrid.InvoiceID).Text))
            chkCheckBounce.Checked = IIf(IsDBNull(grdAllRecords.GetRow.Cells(EnumGrid.ChequeBounce).Text), False, grdAllRecords.GetRow.Cells(EnumGrid.ChequeBounce).Text)
            ApplySecurity(EnumDataMode.Update)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Handles changes to the supplier combo, whatever its name suggests. Other methods also call
    ''' it directly to force a reload.
    ''' </summary>
    Private Sub cboCities_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSupplierName.SelectedIndexChanged
        GetAllRecords()
    End Sub

    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged
        Try
            If cmbPaymentMode.SelectedIndex <> -1 Then
                ' Payment type 1 hides the cheque and bank fields; any other selected type shows
                ' them. When nothing is selected, the visibility is left unchanged.
                If cmbPaymentMode.SelectedValue = 1 Then
                    grpCheque.Visible = False
                Else
                    grpCheque.Visible = True
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Toggling the checkbox reloads the grid with the changed filter flag.
    ''' </summary>
    Private Sub chkShowPaymentsAfterLastClosing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowPaymentsAfterLastClosing.CheckedChanged
        cboCities_SelectedIndexChanged(sender, e)
    End Sub
#End Region

    Private Sub txtInvoiceNo_GetInvoice(ByVal sender As uiCtrlInvoiceCode) Handles txtInvoiceNo.GetInvoice
        ' Shows the picked invoice's amount plus its adjustment. For example, 1000 with an
        ' adjustment of -50 shows 950.
        txtInvoiceAmount.Text = sender.InvoiceAmount + sender.AdjustmentAmount
    End Sub

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Collects the report parameters for the selected payment and stores them in
    ''' gObjMyAppHashTable under the UserRightsComboData key before the viewer opens. Errors are
    ''' swallowed.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim dtTemp As DataTable
        ' CInt converts the summary amounts to whole numbers before the previous balance is worked
        ' out.
        Dim PurchaseAmount As Integer = CInt(txtPurchases.Text)
        Dim OpeningBalance As Integer = CInt(txtOpeningBalance.Text)
        Dim LessReturns As Integer = CInt(txtReturns.Text)
        ' Returns are already displayed as a positive figure, so they are subtracted. For example,
        ' an opening balance of 2000 plus purchases of 5000 minus returns of 500 gives 6500.
        Dim PreviuosBalance As Integer = OpeningBalance + PurchaseAmount - LessReturns

        Try
            Dim objHshTable As Hashtable = New Hashtable
            objHshTable.Add("ReportPath", "\Purchase\rptSupplierPayment.rpt")
            objHshTable.Add("strCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            objHshTable.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            objHshTable.Add("InvoiceNo", txtInvoiceNo.Text)
            objHshTable.Add("SupplierName", cmbSupplierName.Text)
            objHshTable.Add("Date", dtpPaymentDate.Value().ToString("yyyy-MM-dd"))
            ' Column 2 is the Amount column of the selected row.
            objHshTable.Add("PaymentAmount", grdAllRecords.GetRow.Cells(2).Text)
            objHshTable.Add("PreviuosBalance", PreviuosBalance)
            objHshTable.Add("NetReceivable", txtNetPayables.Text)
            objHshTable.Add("PaymentMode", cmbPaymentMode.Text)
            objHshTable.Add("BankName", txtBankName.Text)
            objHshTable.Add("Number", txtNumber.Text)
            objHshTable.Add("PaidAmount", txtPaidAmount.Text)
            gReportDataTable = dtTemp
            objHshTable.Add("DataTable", gReportDataTable)
            objHshTable.Add("PrintRights", "True")
            objHshTable.Add("ExportRights", "True")
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.UserRightsComboData, objHshTable)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prints only when the grid has records. The report parameters are stored before the viewer is
    ''' created, and errors are swallowed.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            If grdAllRecords.RecordCount > 0 Then
                FunAddReportPramaters()
                Dim frmRptViewerForm As rptViewer = New rptViewer
                frmRptViewerForm.Text = Me.Text
                frmRptViewerForm.Show()
            Else
                ShowErrorMessage(GetMessageString("gMsgNoDataFoundInGrid"))
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
