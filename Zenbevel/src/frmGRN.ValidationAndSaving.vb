' Checks, saves and updates purchase invoices entered on this form, and resets it for a new entry.
' Save and Update first run posting checks, then IsValidate. IsValidate does the on-screen checks,
' calls FillModel to fill mobjModel and passes that model to GRNDAL for back-end validation. Add
' or Update then writes the same mobjModel, so validation must come first. After a successful
' write the record list is reloaded, the written invoice is found again by invoice_id and shown.
' ReSetControls puts the form back into New mode with server dates and the next batch number.
Imports DAL
Imports Utility


Partial Public Class frmGRN
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    ''' <summary>
    ''' The on-screen checks run only in Edit or New mode; View mode goes straight to FillModel and
    ''' the back-end check. Checks run in order, and the first failure shows its message, moves
    ''' focus and returns False. Condition picks the back-end check, and "BackEndDeleteValidation"
    ''' also skips the empty-grid test and the zero quantity and zero rate prompts. Any caught
    ''' exception lets the function fall through to its default result, False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = Utility.EnumDataMode.Edit Or Mode = Utility.EnumDataMode.[New] Then

                If rdoCash.Checked Then
                    'ANN-1147 && InStr(txtTotalAmount.Text.ToString, ".") check if decimal exists then allow 8 digets other wise 7
                    If InStr(txtTotalAmount.Text.ToString, ".") > 0 AndAlso Split(txtTotalAmount.Text, ".")(0).ToString.Length > 8 Then
                        ShowErrorMessage(GetMessageString("gMsgExceedAmountTotal"))
                        grdDtlRecords.Focus()
                        Return False
                    End If
                    If InStr(txtTotalAmount.Text.ToString, ".") <= 0 AndAlso txtTotalAmount.Text.ToString.Length > 7 Then
                        ShowErrorMessage(GetMessageString("gMsgExceedAmountTotal"))
                        grdDtlRecords.Focus()
                        Return False
                    End If

                End If

                ' A shop ID of 0 means no shop is chosen. The loop finds the open MDI parent by
                ' name so focus can move to its shop selector.
                If gObjUserInfo.ShopInfo.ShopID = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
                    For Each objFrm As Form In Application.OpenForms
                        If objFrm.Name = MDIParent1.Name Then
                            Dim objMdiParent As MDIParent1 = CType(objFrm, MDIParent1)
                            objMdiParent.ddlShop.Focus()
                        End If
                    Next
                    Return False
                End If

                ' Index 0 is treated as "no supplier"; ReSetControls selects it as the empty
                ' choice.
                If Me.cboSupplier.SelectedIndex <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgSupplierValidation"))
                    Me.cboSupplier.Focus()
                    Return False
                End If

                ' Val reads only the leading number, so empty or "abc" gives 0 and fails, while
                ' "12abc" gives 12 and passes.
                If Val(Me.txtBatchNo.Text) = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgBatchCntZero"))
                    Me.txtBatchNo.Focus()
                    Return False
                End If

                If Trim(Me.txtInvoiceNo.Text) = "" Then
                    ShowValidationMessage(GetMessageString("gMsgEnterValidInvNo"))
                    Me.txtInvoiceNo.Focus()
                    Return False
                End If

                ' Delete validation may run with an empty detail grid, so only save and update
                ' require at least one line.
                If Condition <> "BackEndDeleteValidation" Then
                    If grdDtlRecords.RecordCount = 0 Then
                        ShowValidationMessage(GetMessageString("gMsgOneRecordValidation"))
                        Me.uiCtrlProductCode.Focus()
                        Return False
                    End If
                End If
                '============ If Product Is Added Then Check Pack Qty ==============='
                If grdDtlRecords.RecordCount > 0 Then
                    ' Column 22 is summed as the pack quantity total. The F9 keystroke sent here
                    ' is handled by frmGRN_KeyDown, which focuses that column on the last row.
                    If grdDtlRecords.GetTotal(grdDtlRecords.RootTable.Columns(22), Janus.Windows.GridEX.AggregateFunction.Sum) <= 0 Then
                        ShowValidationMessage(GetMessageString("gMsgEnterPackQty"))
                        SendKeys.Send("{F9}")
                        Return False
                    End If
                End If
                ' Val turns empty text into 0, so an empty adjustment always passes. For example,
                ' adjustment 150 against invoice amount 100 fails.
                If Val(txtAdjustmentAmount.Text) > Val(txtInvoiceAmount.Text) Then
                    ShowValidationMessage(GetMessageString("gMsgAdjAmtValidation"))
                    Me.txtAdjustmentAmount.Focus()
                    Return False
                End If
                ' Only the date parts are compared, so a due date on the same day as the invoice
                ' date is accepted.
                If dtpDate.Value.Date > dtpDueDate.Value.Date Then
                    ShowValidationMessage(GetMessageString("gMsgDueDtMustGrtThnInvDt"))
                    Me.dtpDueDate.Focus()
                    Return False
                End If
                ' Empty text is allowed. "12.5" passes and "12a" fails; the same rule applies to
                ' the next four fields.
                If txtLoadingExpense.Text <> "" And Not (IsNumeric(txtLoadingExpense.Text)) Then
                    ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                    Me.txtLoadingExpense.Focus()
                    Return False
                End If
                If txtFreightExpense.Text <> "" And Not (IsNumeric(txtFreightExpense.Text)) Then
                    ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                    Me.txtFreightExpense.Focus()
                    Return False
                End If
                If txtOtherExpense.Text <> "" And Not (IsNumeric(txtOtherExpense.Text)) Then
                    ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                    Me.txtOtherExpense.Focus()
                    Return False
                End If
                If txtAdjustmentAmount.Text <> "" And Not (IsNumeric(txtAdjustmentAmount.Text)) Then
                    ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                    Me.txtAdjustmentAmount.Focus()
                    Return False
                End If
                If txtSalesTaxPercent.Text <> "" And Not (IsNumeric(txtSalesTaxPercent.Text)) Then
                    ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                    Me.txtSalesTaxPercent.Focus()
                    Return False
                End If
                ' The stored setting is decrypted and compared with "1". When it matches, the
                ' supplier and shop accounts are checked. A False result leaves through Exit
                ' Function, which returns False without a message from this method.
                If Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    If Not New DAL.GRNDAL().ValidateGLAcc(CInt(cboSupplier.SelectedValue), gObjUserInfo.ShopInfo.ShopID, "") Then
                        Exit Function
                    End If
                End If
                ''Check If Quantity is Zero'
                If Condition <> "BackEndDeleteValidation" Then
                    ' Zero quantities are allowed once the user confirms; answering No stops
                    ' validation.
                    If CheckZeroQty() Then
                        If ShowConfirmationMessage(GetMessageString("gMsgPOProductZeroQty"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Return False
                        End If
                    End If
                End If

                ''Check if Rate Or CostPrice is Zero'
                If GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                    If gObjUserInfo.IsCostUser Then
                        If Condition <> "BackEndDeleteValidation" Then
                            If ZeroRate() Then
                                If ShowConfirmationMessage(GetMessageString("gMsgProductZeroPrice"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                                    Return False
                                End If
                            End If
                        End If
                    End If
                ElseIf Condition <> "BackEndDeleteValidation" Then
                    If ZeroRate() Then
                        If ShowConfirmationMessage(GetMessageString("gMsgProductZeroPrice"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Return False
                        End If
                    End If
                End If

            End If
            ' mobjModel is filled only here, after the on-screen checks. Save and Update write
            ' this same object after IsValidate returns True.
            FillModel("")


            ' With no condition, or any text other than these two, the save check is used.
            If Condition = "BackEndDeleteValidation" Then
                Return New GRNDAL().IsValidateForDelete(mobjModel)
            ElseIf Condition = "BackEndUpdateValidation" Then
                Return New GRNDAL().isValidateForUpdate(mobjModel)
            Else
                Return New GRNDAL().IsValidateForSave(mobjModel)
            End If
        Catch ex As Exception
            ' The DAL reports certain failures as exceptions whose message is a code from "001" to
            ' "008". Each code is shown with its own message key, and any other message is shown
            ' as it is.
            If ex.Message = "001" Then
                ShowValidationMessage(GetMessageString("gstrMsgSuppUnMappped"))
            ElseIf ex.Message = "002" Then
                ShowValidationMessage(GetMessageString("gstrMsgSTaxUnMappped"))
            ElseIf ex.Message = "003" Then
                ShowValidationMessage(GetMessageString("gstrMsgLoadExpUnMappped"))
            ElseIf ex.Message = "004" Then
                ShowValidationMessage(GetMessageString("gstrMsgFrieghtExpUnMappped"))
            ElseIf ex.Message = "005" Then
                ShowValidationMessage(GetMessageString("gstrMsgOtherExpUnMappped"))
            ElseIf ex.Message = "006" Then
                ShowValidationMessage(GetMessageString("gstrStockAccUnMappped"))
            ElseIf ex.Message = "007" Then
                ShowValidationMessage(GetMessageString("gstrCashInHandUnMappped"))
            ElseIf ex.Message = "008" Then
                ShowValidationMessage(GetMessageString("gstrLineItemAccUnMappped"))
            ElseIf ex.Message = "Invoice No. can not be duplicated against supplier" Then
                txtInvoiceNo.Focus()
                ShowErrorMessage(ex.Message)
            Else
                ShowErrorMessage(ex.Message)
            End If

        End Try

    End Function
    ''' <summary>
    ''' Clears every entry field and sets the form to New. The supplier index must be set after
    ''' FillCombos has bound the list. The detail grid, PO list and security settings are reloaded
    ''' at the end, so this method also serves to refresh the form after a save.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            optCash.Checked = False
            rdbBoth.Checked = True
            Mode = EnumDataMode.[New]
            chkPOHistory.Enabled = True
            strDeletedIds = ""
            grdDtlRecords.DataSource = Nothing
            Me.cboSupplier.SelectedIndex = 0
            ' With exactly two items, the only real supplier besides the empty choice at index 0
            ' is selected for the user.
            If Me.cboSupplier.Items.Count = 2 Then
                Me.cboSupplier.SelectedIndex = 1
            End If
            intPkId = 0
            Me.txtInvoiceNo.Tag = 0
            Me.txtAdjustmentAmount.Text = String.Empty
            txtBillNo.Text = String.Empty
            txtComments.Text = String.Empty
            Me.txtFreightExpense.Text = String.Empty
            Me.txtInvoiceAmount.Text = String.Empty
            Me.txtLoadingExpense.Text = String.Empty
            Me.txtOtherExpense.Text = String.Empty
            Me.txtSalesTax.Text = String.Empty
            Me.txtSalesTaxPercent.Text = String.Empty
            Me.txtSalesTaxPercent.Text = String.Empty
            Me.txtTotalAmount.Text = String.Empty
            Retailprice_Panel.Visible = False
            txt_Percentage.Text = ""
            cboPO.Text = gstrComboZeroIndexString
            cboPO.Enabled = True
            ' The three dates come from the server clock, with the time removed, not from the
            ' local machine.
            Me.dtpDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            Me.dtpBillDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            Me.dtpDueDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            rdoCash.Checked = True
            rdoCredit.Enabled = True
            rdoCash.Enabled = True
            Me.uiCtrlProductCode.Text = String.Empty
            Me.cboSupplier.Focus()
            Me.uiCtrlProductCode.ProductCode = String.Empty
            Me.uiCtrlProductCode.Text = String.Empty
            Me.uiCtrlProductCode.ProductID = 0
            Me.uiCtrlProductCode.SizeID = 0
            Me.uiCtrlProductCode.CombinitionID = 0
            Me.uiCtrlProductCode.ProductItemID = 0


            Me.uiCtrlProductCode.EditMask = GetProductCodeMask(False)

            ' The batch number is fetched for the current shop. The invoice number below defaults
            ' to the same value, so a new entry passes the empty invoice number check unless the
            ' user clears it.
            txtBatchNo.Text = DAL.CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, Utility.EnumTransactionType.Purchase, Nothing)
            btnRates.Visible = EditableRateGRN
            txtInvoiceNo.Text = txtBatchNo.Text
            gboxProduct.Enabled = True
            TabGRN.TabIndex = 0
            Me.cboSupplier.Focus()
            ' PrevInvDate keeps the starting invoice date for code that later compares it with
            ' dtpDate.
            PrevInvDate = Me.dtpDate.Value.Date

            ' IDs of 0 load an empty detail set for the new entry.
            GetDetailRecords(0, 0, "")
            FillPO()
            ApplySecurity(Mode, "")
            TabGRN.SelectTab(0)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' When GRN posting is enabled, saving is refused if a posting already exists for this shop,
    ''' batch and invoice date. Otherwise validation with no condition runs the save back-end check
    ''' and fills mobjModel for Add.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                If New GRNDAL().IsPosting_Exists(gObjUserInfo.ShopInfo.ShopID, CInt(txtBatchNo.Text), True, dtpDate.Value) = True Then
                    ShowErrorMessage("You can not save GRN when Posting exists")
                    Exit Function
                End If
            End If
            If Me.IsValidate(Utility.EnumDataMode.[New]) Then
                Dim objDR As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
                ' The prompt appears only when save confirmations are turned on; otherwise objDR
                ' keeps its default of Yes and the save goes ahead.
                If gblnShowSaveConfirmationMessages Then
                    objDR = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If objDR = Windows.Forms.DialogResult.Yes Then
                    If New GRNDAL().Add(mobjModel) Then
                        GetAllRecords("")
                        ' The list is reloaded, and the row whose first cell matches the new
                        ' invoice_id becomes current so that ShowDetail shows it.
                        For intCounter As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(intCounter).Cells(0).Value = mobjModel.invoice_id Then
                                grdAllRecords.Row = intCounter
                                Exit For
                            End If
                        Next
                        ShowDetail("")
                        ' The form is cleared after the saved record has been shown, ready for the
                        ' next entry.
                        ReSetControls("0")
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            Else
                ShowErrorMessage(ex.Message)
            End If
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' The decrypted text is compared with the number 1 through Visual Basic's implicit
            ' conversion. The add-product button is visible only when it matches.
            If Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = 1 Then  'Version 1 is Grocery
                Me.btnAddProduct.Visible = True
            Else
                Me.btnAddProduct.Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub


    ''' <summary>
    ''' Update refuses to run when either posting check finds a posting. It validates with
    ''' "BackEndUpdateValidation" and then writes mobjModel. Unlike Save, it keeps the form on the
    ''' updated record instead of clearing it.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try

            ' On tab 1 the selected record is first loaded into the controls with "ButtonClick",
            ' so the checks and the batch number below apply to that record.
            If TabGRN.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If

            If GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                ' The first check passes False and Date.MinValue. The second passes True and the
                ' invoice date, as Save does.
                If New GRNDAL().IsPosting_Exists(gObjUserInfo.ShopInfo.ShopID, CInt(txtBatchNo.Text), False, Date.MinValue) = True Then
                    ShowErrorMessage("You can not update GRN when Posting exists")
                    Exit Function
                End If
                If New GRNDAL().IsPosting_Exists(gObjUserInfo.ShopInfo.ShopID, CInt(txtBatchNo.Text), True, dtpDate.Value) = True Then
                    ShowErrorMessage("You can not update GRN when Posting exists")
                    Exit Function
                End If
            End If

            If Me.IsValidate(Utility.EnumDataMode.Edit, "BackEndUpdateValidation") Then
                Dim objDR As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
                ' Update always asks for confirmation, whatever the save confirmation setting is.
                objDR = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If objDR = Windows.Forms.DialogResult.Yes Then
                    ' strPreviousMode goes to the DAL together with the model that IsValidate
                    ' filled.
                    If New GRNDAL().Update(mobjModel, strPreviousMode) Then
                        GetAllRecords("")
                        For intCounter As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(intCounter).Cells(0).Value = mobjModel.invoice_id Then
                                grdAllRecords.Row = intCounter
                                Exit For
                            End If
                        Next

                        ShowDetail("")

                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                Me.txtInvoiceNo.Focus()
            Else
                Me.txtInvoiceNo.Focus()
                ShowErrorMessage(ex.Message)
            End If
        End Try

    End Function


    Private Sub frmGRN_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(True)
            ' The shop check here converts MdiParent to MDIParent1 and makes its shop selector
            ' visible before focusing it.
            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
                CType(MdiParent, MDIParent1).ddlShop.Visible = True
                CType(MdiParent, MDIParent1).ddlShop.Focus()
            End If
            ' The PO list is refilled every time the form is activated.
            ' Mono raises Activated of an MDI child before its Load; Load fills the PO list then.
            If cboSupplier.DataSource Is Nothing Then Exit Sub
            FillPO()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub frmGRN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' "=" binds tighter than "And", so each test reads as Control held and the key
            ' matching. Each action runs only while its button is enabled, which keeps the
            ' shortcuts in line with ApplySecurity.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    btnSave.Focus()
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    btnUpdate.Focus()
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then
                    ShowDetail("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            ElseIf e.KeyCode = Keys.F9 Then
                grdDtlRecords.Focus()
                grdDtlRecords.Col = 22
                grdDtlRecords.MoveLast()
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                uiCtrlProductCode.Focus()
                uiCtrlProductCode.txtProductCode.SelectAll()
            ElseIf e.KeyCode = Keys.F6 Then
                uiCtrlProductCode.Focus()
                uiCtrlProductCode.txtProductCode.SelectAll()
            ElseIf e.Control And e.KeyCode = Keys.H Then 'ANN-803
                If grdDtlRecords.RecordCount > 0 Then
                    ' The double-click handler runs with empty event arguments, and only when the
                    ' grid has rows.
                    grdDtlRecords_RowDoubleClick(grdDtlRecords, Nothing)
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Security controls and configuration flags are read first, because ReSetControls uses
    ''' EditableRateGRN to set the rates button. FillCombos must come before ReSetControls, which
    ''' selects supplier indexes.
    ''' </summary>
    Private Sub frmGRN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            EditableRateGRN = IIf(mobjControlList("Editable Rate Of GRN") Is Nothing, False, True)
            blnEditablePrice = IIf(GetSystemConfigurationValue("Is_Editable_Price") = "True", True, False)
            blnShowProductExpiry = IIf(GetSystemConfigurationValue("Product_Batch_Expiry") = "True", True, False)
            uiCtrlProductCode.EditMask = GetProductCodeMask(False)

            FillCombos("")
            ReSetControls()


            blnIsEnblePurchaseAtReplicatedShop = IIf(GetSystemConfigurationValue("IsEnblePurchaseAtReplicatedShop") = "True", True, False)
            chkProductDetail.Checked = IIf(GetSystemConfigurationValue("Product_Detail") = "True", True, False)
            chkFOC.Visible = IIf(GetSystemConfigurationValue("Is_Show_Foc") = "True", True, False)
            ' This sets the date with its time part. The second ReSetControls at the end sets it
            ' back to the server date alone.
            dtpDate.Value = DAL.CBOCollectionDAL.GetServerDateTime()
            dtpInvTo.Value = DAL.CBOCollectionDAL.GetServerDateTime()
            ' The search range starts seven days before the end date, at midnight. For example, if
            ' the server date is the 10th, the range starts on the 3rd.
            dtpInvFrom.Value = New Date(dtpInvTo.Value.AddDays(-7).Year, dtpInvTo.Value.AddDays(-7).Month, dtpInvTo.Value.AddDays(-7).Day)
            GetAllRecords("")
            chkPrintPreview.Checked = True
            ' The handler is attached only after the first list load, so events raised before this
            ' point are not handled.
            AddHandler chkShowAll.CheckedChanged, AddressOf chkShowAll_CheckedChanged
            ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Column 4 follows the checkbox. Columns 5 and 6 follow it only when the product_code_only
    ''' setting is not "True"; otherwise they are left as they were.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            grdDtlRecords.RootTable.Columns(4).Visible = chkProductDetail.Checked
            If GetSystemConfigurationValue("product_code_only") <> "True" Then
                grdDtlRecords.RootTable.Columns(5).Visible = chkProductDetail.Checked
                grdDtlRecords.RootTable.Columns(6).Visible = chkProductDetail.Checked
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
