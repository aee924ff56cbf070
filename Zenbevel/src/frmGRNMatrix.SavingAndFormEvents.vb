Imports Janus.Windows.GridEX
Imports Utility.ModuleFunctions
Imports Utility.Configuration
Imports DAL
Partial Public Class frmGRNMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "Interface Functions"

    ''' <summary>
    ''' Puts the form back into Add mode with an empty detail grid, blank amounts, server-dated
    ''' pickers, a fresh batch number and a refilled PO list. It runs at the end of Load and after a
    ''' successful Save, and it backs the New button and Ctrl+N.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            rdbBoth.Checked = True
            Mode = EnumDataMode.Add
            chkPOHistory.Visible = True
            strDeletedIds = ""
            grdDtlRecords.DataSource = Nothing
            cboSupplier.SelectedIndex = 0
            ' Index 0 is chosen first. When the list holds exactly two entries, the only other
            ' entry is picked so the user doesn't have to choose it.
            If cboSupplier.Items.Count = 2 Then
                cboSupplier.SelectedIndex = 1
            End If
            intPkId = 0
            txtAdjustmentAmount.Text = String.Empty
            txtBillNo.Text = String.Empty
            txtComments.Text = String.Empty
            txtFreightExpense.Text = String.Empty
            txtInvoiceAmount.Text = String.Empty
            txtInvoiceNo.Text = String.Empty
            txtLoadingExpense.Text = String.Empty
            txtOtherExpense.Text = String.Empty
            txtSalesTax.Text = String.Empty
            txtSalesTaxPercent.Text = String.Empty
            txtSalesTaxPercent.Text = String.Empty
            txtTotalAmount.Text = String.Empty
            cboPO.Text = gstrComboZeroIndexString
            cboPO.Enabled = True
            ' All three dates come from the server clock, not the local machine, so every client
            ' starts from the same day.
            dtpBillDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            dtpDueDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            dtpDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            chkPOHistory.Checked = False
            rdoCash.Checked = True
            rdoCredit.Enabled = True
            rdoCash.Enabled = True
            uiCtrlProductCode.Text = String.Empty
            cboSupplier.Focus()
            uiCtrlProductCode.ProductCode = String.Empty
            uiCtrlProductCode.Text = String.Empty
            uiCtrlProductCode.ProductID = 0
            uiCtrlProductCode.SizeID = 0
            uiCtrlProductCode.CombinitionID = 0
            uiCtrlProductCode.ProductItemID = 0
            uiCtrlProductCode.EditMask = GetProductCodeMask()
            ' The batch number comes from the DAL for this shop and the purchase transaction type,
            ' and the invoice number starts as a copy of it. Save and Update pass this text
            ' through CInt, so a value that isn't numeric throws there and is shown as an error.
            txtBatchNo.Text = DAL.CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, Utility.Utility.EnumTransactionType.Purchase)
            txtInvoiceNo.Text = txtBatchNo.Text
            btnRates.Visible = EditableRateGRNM
            cboLineItem.Enabled = True
            gboxProduct.Enabled = True
            TabGRN.TabIndex = 0
            PrevInvDate = dtpDate.Value.Date
            cboSupplier.Focus()
            ' FillPO and ApplySecurity run after the fields are cleared, so the PO list and the
            ' button rights match the fresh Add mode.
            FillPO()
            ApplySecurity(Mode)
            ' The config text must be exactly "True", with case counting. A cost user without the
            ' QtyToCostMatrix right gets the product code control and the PO combo disabled. Every
            ' other user gets both enabled, because the last two branches do the same thing.
            If Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                If gObjUserInfo.IsCostUser And mobjControlList("QtyToCostMatrix") Is Nothing Then
                    uiCtrlProductCode.Enabled = False
                    cboPO.Enabled = False
                ElseIf gObjUserInfo.IsCostUser And Not mobjControlList("QtyToCostMatrix") Is Nothing Then
                    uiCtrlProductCode.Enabled = True
                    cboPO.Enabled = True
                Else
                    uiCtrlProductCode.Enabled = True
                    cboPO.Enabled = True
                End If
            End If
            TabGRN.SelectTab(0)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a new GRN from mobjModel after these gates pass in order: no posting exists for the
    ''' batch and date, IsValidate passes, the supplier's GL account is valid when GL integration is
    ''' on, and the user confirms.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                Dim objGRNDAL As DAL.GRNDAL
                objGRNDAL = New DAL.GRNDAL
                If objGRNDAL.IsPosting_Exists(gObjUserInfo.ShopInfo.ShopID, CInt(txtBatchNo.Text), True, dtpDate.Value) Then
                    ShowErrorMessage("You can not save GRN Matrix when Posting exists")
                    Exit Function
                End If
            End If

            If IsValidate(EnumDataMode.New) Then
                Dim result As DialogResult = Windows.Forms.DialogResult.Yes
                Dim objGRN As DAL.GRNDAL
                ' The stored setting is decrypted first and compared to "1". Only then is the
                ' supplier's GL account checked, and a failed check leaves the method with no
                ' message shown here.
                If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    objGRN = New DAL.GRNDAL
                    If Not objGRN.ValidateGLAcc(CInt(cboSupplier.SelectedValue), Utility.ModuleFunctions.gObjUserInfo.ShopInfo.ShopID) Then
                        Exit Function
                    End If
                End If
                ' When confirmations are turned off, result keeps its default of Yes and the save
                ' goes ahead without asking.
                If gblnShowSaveConfirmationMessages Then
                    result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"))
                End If

                If result = Windows.Forms.DialogResult.Yes Then
                    objGRN = New DAL.GRNDAL
                    ' After a successful add, the list is reloaded and the row whose first cell
                    ' equals the new invoice_id is selected, so ShowDetail shows the saved record.
                    ' If no row matches, the current row stays where it is.
                    If objGRN.Add(mobjModel) Then
                        GetAllRecords()
                        Dim i As Int16

                        For i = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(0).Value = mobjModel.invoice_id Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next
                        ShowDetail()
                        ' The form is cleared for the next entry after the saved record has been
                        ' shown.
                        ReSetControls(EnumDataMode.Save)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The DAL reports an unmapped GL account by throwing an exception whose message is a
            ' code from "001" to "007". Each code becomes its own validation message; for example,
            ' "003" means the loading expense account. Any other message, including a duplicate
            ' name, is shown as an error.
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
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            Else
                ShowErrorMessage(ex.Message)

            End If
            Exit Function
        End Try
    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    ''' <summary>
    ''' Save mode disables all four record navigation buttons and Delete mode enables them. Any
    ''' other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Save Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Delete Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Writes the edited GRN back. When the list tab is active, the selected record is loaded first
    ''' with ShowDetail("ButtonClick"), so the checks below read that record's batch number and
    ''' date.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If TabGRN.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If
            If Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                Dim objGRNDAL As DAL.GRNDAL
                objGRNDAL = New DAL.GRNDAL
                ' Two posting checks are made. The first uses only shop and batch. The second adds
                ' the True flag and the document date, as Save does. Either one stops the update.
                If objGRNDAL.IsPosting_Exists(gObjUserInfo.ShopInfo.ShopID, CInt(txtBatchNo.Text)) Then
                    ShowErrorMessage("You can not update GRN Matrix when Posting exists")
                    Exit Function
                End If
                objGRNDAL = New DAL.GRNDAL
                If objGRNDAL.IsPosting_Exists(gObjUserInfo.ShopInfo.ShopID, CInt(txtBatchNo.Text), True, dtpDate.Value) Then
                    ShowErrorMessage("You can not update GRN Matrix when Posting exists")
                    Exit Function
                End If
            End If
            If IsValidate(EnumDataMode.Update, "BackEndUpdateValidation") Then
                Dim result As DialogResult = Windows.Forms.DialogResult.Yes
                ' Unlike Save, this confirmation is always asked and does not depend on
                ' gblnShowSaveConfirmationMessages.
                result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"))
                If result = Windows.Forms.DialogResult.Yes Then
                    Dim objGRN As New DAL.GRNDAL
                    If objGRN.Update(mobjModel) Then
                        GetAllRecords()
                        Dim i As Int16
                        ' As in Save, the reloaded list is searched for the updated invoice_id so
                        ' that the detail shown is the record just written.
                        For i = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(0).Value = mobjModel.invoice_id Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next
                        ShowDetail()
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            
            End If
        Catch ex As Exception
            ' Both branches show the error and return focus to the invoice number, differing only
            ' in order.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtInvoiceNo.Focus()
            Else
                txtInvoiceNo.Focus()
                ShowErrorMessage(ex.Message)
            End If
            Exit Function
        End Try
    End Function

#End Region

#Region "Control Events"

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            ' Searching reloads the list only when the list tab (index 1) is active.
            If TabGRN.SelectedIndex = 1 Then
                GetAllRecords()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmGRNMatrix_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' When no shop is selected, the user is warned and the MDI parent's shop dropdown is
            ' shown and focused. The PO list is still refilled afterwards.
            SetShopComboOnMDI()
            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
                CType(Me.MdiParent, MDIParent1).ddlShop.Visible = True
                CType(Me.MdiParent, MDIParent1).ddlShop.Focus()
            End If
            ' Mono raises Activated of an MDI child before its Load; Load fills the PO list then.
            If cboSupplier.DataSource Is Nothing Then Exit Sub
            FillPO()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each shortcut runs only while its button is enabled, so shortcuts follow the same security
    ''' as the buttons. Unlike the button handler, they don't clear mobjModel afterwards. Ctrl+H
    ''' opens the current detail row as a double-click would, passing Nothing as the event args.
    ''' </summary>
    Private Sub frmGRNMatrix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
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
                If (btnDelete.Enabled = True) Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If (btnNew.Enabled = True) Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If (btnCancel.Enabled = True) Then
                    ShowDetail()
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If (btnExit.Enabled = True) Then
                    Me.Close()
                End If
            ElseIf e.Control And e.KeyCode = Keys.H Then
                If grdDtlRecords.RecordCount > 0 Then
                    grdDtlRecords_RowDoubleClick(grdDtlRecords, Nothing)
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmGRNMatrix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security list is loaded first because EditableRateGRNM below and ReSetControls
            ' both read mobjControlList. FillCombos must also run before ReSetControls, which sets
            ' the supplier combo's SelectedIndex.
            mobjControlList = GetFormSecurityControls(Me.Name)
            uiCtrlProductCode.EditMask = GetProductCodeMask()
            FillCombos()
            GetAllRecords()
            EditableRateGRNM = IIf(mobjControlList("EditableRateGRNM") Is Nothing, False, True)
            blnEditablePrice = IIf(Utility.Utility.GetSystemConfigurationValue("Is_Editable_Price") = "True", True, False)
            ' Val turns the config text into a number, so "1" gives True, while empty or
            ' non-numeric text gives 0 and so False.
            blnIsEnblePurchaseAtReplicatedShop = Val(Utility.Utility.GetSystemConfigurationValue("IsEnblePurchaseAtReplicatedShop")) <> 0
            chkProductDetail.Checked = Val(Utility.Utility.GetSystemConfigurationValue("Product_Detail")) <> 0
            chkFOC.Visible = Val(Utility.Utility.GetSystemConfigurationValue("Is_Show_Foc")) <> 0
            dtpDate.Value = CBOCollectionDAL.GetServerDateTime
            If blnIsEnblePurchaseAtReplicatedShop = True Then
                If CBool("Not Publisher") Then
                    uiCtrlProductCode.Enabled = False
                    chkKeepFocus.Visible = False
                    blnEditablePrice = False
                    rdoCash.Enabled = False
                    rdoCredit.Checked = True
                End If
                ' When purchase at a replicated shop is enabled, HO and Admin groups can browse
                ' records but cannot create, save, update or delete them.
                If gObjUserInfo.GroupInfo.GroupType = "HO" Or gObjUserInfo.GroupInfo.GroupType = "Admin" Then
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                End If
            End If
            chkPrintPreview.Checked = True
            ' ReSetControls runs last so the form opens in Add mode with the options set above
            ' already in place.
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            ' With no detail rows there is no column to show or hide, so the toggle is skipped.
            If grdDtlRecords.RowCount = 0 Then Exit Sub
            grdDtlRecords.RootTable.Columns(4).Visible = chkProductDetail.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub grdDtlRecords_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecords.CellUpdated
        Try
            ' Sets the last column to the second-to-last column times column 11; for example, 5
            ' and 20 give 100. UpdateData then commits the value before CalcInvAmt totals the
            ' grid.
            grdDtlRecords.SetValue(grdDtlRecords.RootTable.Columns.Count - 1, (grdDtlRecords.GetValue((grdDtlRecords.RootTable.Columns.Count - 2)) * grdDtlRecords.GetValue(11)))
            grdDtlRecords.Refresh()
            grdDtlRecords.UpdateData()
            CalcInvAmt()
        Catch ex As Exception
            ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the clicked detail row and clears the product selection. In Update mode the row's id
    ''' from column 1 is added to strDeletedIds with a leading comma, so deleting ids 12 and 15
    ''' gives ",12,15".
    ''' </summary>
    Private Sub grdDtlRecords_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecords.ColumnButtonClick
        Try
            uiCtrlProductCode.ProductCode = String.Empty
            uiCtrlProductCode.Text = String.Empty
            uiCtrlProductCode.ProductID = 0
            uiCtrlProductCode.SizeID = 0
            uiCtrlProductCode.CombinitionID = 0
            uiCtrlProductCode.ProductItemID = 0
            If Mode = EnumDataMode.Update Then
                strDeletedIds = strDeletedIds + "," + grdDtlRecords.GetValue(1).ToString
            End If
            ' AllowDelete is switched on so that the grid's Delete call below is accepted.
            grdDtlRecords.AllowDelete = InheritableBoolean.True
            ' When the last row goes, the data source is dropped and the invoice amount cleared,
            ' instead of deleting the row.
            If grdDtlRecords.RecordCount = 1 Then
                grdDtlRecords.DataSource = Nothing
                txtInvoiceAmount.Text = String.Empty
            Else
                ' The DeletingRecords handler is detached around this delete so it doesn't run for
                ' a removal started in code, then attached again.
                RemoveHandler grdDtlRecords.DeletingRecords, AddressOf grdDtlRecords_DeletingRecords
                grdDtlRecords.Delete()
                AddHandler grdDtlRecords.DeletingRecords, AddressOf grdDtlRecords_DeletingRecords
            End If
            CalcInvAmt()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adding a product by code clears the PO selection, so the lines come from the chosen product
    ''' rather than a PO.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        Try
            cboPO.Text = gstrComboZeroIndexString
            ' The product counts as valid only if it has an item with the chosen combination and
            ' size, belongs to one of the selected line items, and has a price row with no
            ' end_date. Single quotes in the combination and size names are doubled to keep the
            ' text literal inside the SQL.
            Dim strSQL As String = " SELECT     tblDefSizes.field_code " & _
                                   "      FROM         tblDefProducts INNER JOIN " & _
                                   "  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                                   " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  " & _
                                   "INNER JOIN   tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
                                   "INNER JOIN                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " & _
                                   "WHERE     (tblDefProducts.product_id ='" & uiCtrlProductCode.ProductID & "') AND (tblDefProducts.line_item_id IN (" & (Me.cboLineItem.SelectedValue) & ")) AND (tblDefCombinitions.field_name = '" & uiCtrlProductCode.CombinitionName.Replace("'", "''") & "') AND (tblDefProductPrice.end_date is Null ) And  (tblDefSizes.field_Code = '" & Replace(uiCtrlProductCode.SizeCode, "'", "''") & "') "
            Dim objDrSizeResult As DataRow
            Dim objDalAutoCode As New DALReports
            objDrSizeResult = objDalAutoCode.ReturnDataRow(strSQL)
            ' When no row matches, the size is reported as missing and no detail lines are added.
            If objDrSizeResult Is Nothing Then
                'Size not exists
                ShowInformationMessage(GetMessageString("gMsgSizeNotExisitsValidation"))
                Exit Sub
            End If
            GetDetailRecords()
            ' Focus moves to the hold-product box unless Keep Focus is checked.
            If chkKeepFocus.Checked = False Then
                chkHoldProduct.Focus()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkFOC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFOC.CheckedChanged
        Try
            ' Columns 24 to 28 are shown or hidden together as the FOC group.
            grdDtlRecords.RootTable.Columns(24).Visible = chkFOC.Checked
            grdDtlRecords.RootTable.Columns(25).Visible = chkFOC.Checked
            grdDtlRecords.RootTable.Columns(26).Visible = chkFOC.Checked
            grdDtlRecords.RootTable.Columns(28).Visible = chkFOC.Checked
            grdDtlRecords.RootTable.Columns(27).Visible = chkFOC.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkConversionDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConversionDetail.CheckedChanged
        Try
            grdDtlRecords.RootTable.Columns(9).Visible = chkConversionDetail.Checked
            grdDtlRecords.RootTable.Columns(10).Visible = chkConversionDetail.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkDiscount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDiscount.CheckedChanged
        Try
            grdDtlRecords.RootTable.Columns(12).Visible = chkDiscount.Checked
            grdDtlRecords.RootTable.Columns(13).Visible = chkDiscount.Checked
            grdDtlRecords.RootTable.Columns(14).Visible = chkDiscount.Checked
            grdDtlRecords.RootTable.Columns(15).Visible = chkDiscount.Checked
            grdDtlRecords.RootTable.Columns(16).Visible = chkDiscount.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkPOHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPOHistory.CheckedChanged
        Try
            ' This handler can fire before the grid has a layout, so it returns when there is no
            ' root table or no columns.
            If grdDtlRecords.RootTable Is Nothing Then Exit Sub
            If (grdDtlRecords.RootTable.Columns.Count = 0) Then Exit Sub
            grdDtlRecords.RootTable.Columns(19).Visible = chkPOHistory.Checked
            grdDtlRecords.RootTable.Columns(20).Visible = chkPOHistory.Checked
            grdDtlRecords.RootTable.Columns(21).Visible = chkPOHistory.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

   
    ''' <summary>
    ''' Despite its name, this handler runs when focus leaves any of the six expense, tax or
    ''' adjustment boxes, and it recalculates the invoice amount then.
    ''' </summary>
    Private Sub txtLoadingExpense_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSalesTax.LostFocus, txtFreightExpense.LostFocus, txtSalesTaxPercent.LostFocus, txtLoadingExpense.LostFocus, txtAdjustmentAmount.LostFocus, txtOtherExpense.LostFocus
        CalcInvAmt()
    End Sub
    Private Sub btnRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRates.Click
        Try
            Dim intCounter As Int32

            ' Walks every detail row from the first and sets columns 11 and 23 to zero. Column 11
            ' is the multiplier used in CellUpdated. One UpdateData after the loop commits all
            ' rows before the totals are recalculated.
            grdDtlRecords.MoveFirst()
            For intCounter = 0 To grdDtlRecords.RecordCount - 1
                grdDtlRecords.SetValue(11, 0)
                grdDtlRecords.SetValue(23, 0)
                grdDtlRecords.Refresh()
                grdDtlRecords.MoveNext()
            Next
            grdDtlRecords.UpdateData()
            CalcInvAmt()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' A single handler for the six action buttons; it picks the action by comparing the sender's
    ''' Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Try
            Dim objButton As Button

            objButton = DirectCast(sender, Button)

            If objButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
                Update()
            ElseIf objButton.Name = btnDelete.Name Then
                Delete()
            ElseIf objButton.Name = btnCancel.Name Then
                ShowDetail()
            ElseIf objButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' mobjModel is cleared after every button action, whether it succeeded or failed.
            mobjModel = Nothing
        End Try
    End Sub
    Private Sub grdAllRecords_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.DoubleClick
        Try
            ' Switches to the entry tab (index 0) first, so the double-clicked record opens there.
            TabGRN.SelectedIndex = 0
            ShowDetail()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
