' Saves, validates and lists supplier purchase returns entered in a size-by-color matrix grid, and
' wires up the form's load, activation, keyboard and grid events. Save and Update first call
' IsValidate, which runs the on-screen checks, calls FillModel to build mobjModel and asks
' PurchaseReturnDAL to validate it. After the DAL write, GetAllRecords reloads the list grid, and
' the saved row is reselected and shown. FillDetail turns matrix cells into ProductionInventory
' lines on the model, or into deleted item IDs. The detail grid's last two columns hold rate and
' amount, which the CellUpdated handler keeps in step, and mobjModel, Mode and strDeletedIds are
' shared across these methods.
Imports System.Data.SqlClient
Imports System.Math
Imports Janus.Windows.GridEX
Imports Microsoft.Reporting.WinForms
Imports Utility.Utility
Imports DAL

Partial Public Class frmPurchaseReturnMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface
#Region " Events "

    ''' <summary>
    ''' Reloads the saved-returns list, but only while the list tab (index 1) is showing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If TabGRN.SelectedIndex = 1 Then GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "General Functions Region"

    ''' <summary>
    ''' Expands matrix rows into inventory lines on the model. The size columns run from the end of
    ''' EnumDtlGrid up to the third-last column, and their captions are size names. Each row's
    ''' product_id and Color, together with a size caption, are looked up in the cached product-size
    ''' table to find a Product Item ID. In an added row, a zero cell adds that ID to DeletedIDs.
    ''' Any other cell appends a ProductionInventory entry that carries RowState.
    ''' </summary>
    Public Sub FillDetail(ByRef mObjModel As Model.SuppPurchaseReturn, ByVal dtSet As DataTable, ByVal RowState As String)
        ' Grows by one slot for each qualifying column, so it always ends with one unused trailing
        ' element; the reading loop below stops at Length - 2 for that reason.
        Dim intArrCols(0) As Integer
        Dim intDcPsCount As Integer = 0
        Try
            Dim intDcCount As Integer
            ' Number of fixed columns; the dynamic size columns start at this index.
            Dim intPsCount As Integer = [Enum].GetValues(GetType(EnumDtlGrid)).Length

            ' Stops before the last two columns, which hold rate and amount. Example: 10 enum
            ' members and 15 columns means columns 10 to 12 are scanned; if 10 and 12 qualify,
            ' intArrCols ends as {10, 12, 0} and the loop below visits only the first two entries.
            For intDcPsCount = intPsCount To grdDtlRecords.RootTable.Columns.Count - 3
                ' A column is kept only if its total row shows a value and that value is not
                ' negative.
                If grdDtlRecords.GetTotalRow.Cells.Item(intDcPsCount).Text <> "" Then
                    If grdDtlRecords.GetTotalRow.Cells.Item(intDcPsCount).Text >= 0 Then
                        intArrCols(intDcCount) = intDcPsCount
                        ReDim Preserve intArrCols(intArrCols.GetUpperBound(0) + 1)
                        intDcCount = intDcCount + 1
                    End If
                End If
            Next
            ' Works on a copy, so filtering leaves the shared cached table untouched.
            Dim DtPssIn As DataTable = gObjMyAppHashTable(EnumHashTableKeyConstants.ProctSizeSetReturn.ToString()).Copy()
            Dim dvPcSsInfo As DataView
            Dim i, j As Integer
            Dim strColName As String
            ' Never assigned, so every inventory line gets an empty expiry date.
            Dim dtExpDate As Date?
            ' Refers to the same object as mObjModel, so lines added through objModel land on the
            ' caller's model.
            Dim objModel As Model.SuppPurchaseReturn = mObjModel
            For i = 0 To dtSet.Rows.Count - 1
                For intDcCount = 0 To intArrCols.Length - 2
                    strColName = dtSet.Columns(intArrCols(intDcCount)).Caption
                    ' Matches on product, size caption and color combination; when nothing
                    ' matches, the cell is skipped.
                    dvPcSsInfo = GetFilterDataFromDataTable(DtPssIn, "[Product ID]= '" & dtSet.Rows(i)("product_id") & "' And [Size]= '" & strColName & "' And [Combinition Name]= '" & dtSet.Rows(i)("Color") & "'", "")
                    If dvPcSsInfo Is Nothing Or dvPcSsInfo.Count = 0 Then
                        Continue For
                    End If
                    ' DBNull counts as 1 here, so an empty cell is not treated as an explicit
                    ' zero; only a cell holding 0 in an added row marks the item for deletion.
                    If RowState = "Added" AndAlso IIf(IsDBNull(dtSet.Rows(i)(intArrCols(intDcCount))), 1, dtSet.Rows(i)(intArrCols(intDcCount))) = 0 Then
                        ' DeletedIDs is built as a comma-separated list, for example "15" and then
                        ' "15,22".
                        If mObjModel.DeletedIDs.Length = 0 Then
                            mObjModel.DeletedIDs = dvPcSsInfo.Item(0)("Product Item ID")
                        Else
                            mObjModel.DeletedIDs = mObjModel.DeletedIDs & "," & dvPcSsInfo.Item(0)("Product Item ID")
                        End If
                    Else
                        ' A fresh instance each time, so every entry in lstProInventory is a
                        ' distinct object.
                        objModel.ProInv = New Model.ProductionInventory()
                        objModel.ProInv.transaction_date = mObjModel.return_date
                        objModel.ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID
                        objModel.ProInv.Product_Item_ID = dvPcSsInfo.Item(0)("Product Item ID")
                        ' Writes 0 back into the source row so the quantity reads below are
                        ' numeric.
                        If IsDBNull(dtSet.Rows(i)(intArrCols(intDcCount))) Then dtSet.Rows(i)(intArrCols(intDcCount)) = 0
                        ' Stock moves out on a return: 3 returned gives transfer_quantity -3 and
                        ' Purchase_qty 3.
                        objModel.ProInv.transfer_quantity = (dtSet.Rows(i)(intArrCols(intDcCount))) * -1
                        objModel.ProInv.Purchase_qty = dtSet.Rows(i)(intArrCols(intDcCount))
                        objModel.ProInv.comments = dtSet.Rows(i).Item("Comments").ToString()
                        objModel.ProInv.Batch_No = objModel.return_batchno
                        objModel.ProInv.batch_type = EnumTransactionType.Return.ToString
                        If Not IsDBNull(dtSet.Rows(i)("Rate")) Then
                            ' Rate is rounded to gintAmountRound decimals and used for both unit
                            ' and gross price; both stay unset when Rate is DBNull.
                            objModel.ProInv.Product_Unit_Price = Math.Round(Val(dtSet.Rows(i)("Rate")), gintAmountRound)
                            objModel.ProInv.Gross_Unit_Price = Math.Round(Val(dtSet.Rows(i)("Rate")), gintAmountRound)
                        End If
                        objModel.ProInv.product_ref_no = ""
                        objModel.ProInv.expiry_date = dtExpDate
                        objModel.ProInv.Purchase_Unit = dtSet.Rows(i)("Unit").ToString
                        ' A null R Price becomes 0 before rounding.
                        objModel.ProInv.price = Math.Round(IIf(IsDBNull(dtSet.Rows(i)("R Price")), 0, dtSet.Rows(i)("R Price")), gintAmountRound)
                        ' Weight is read from the grid's current row through GetValue, not from
                        ' dtSet row i.
                        If IsDBNull(grdDtlRecords.GetValue(EnumDtlGrid.prod_Weight)) Then
                            objModel.ProInv.pro_Weight = 0
                        Else
                            objModel.ProInv.pro_Weight = Math.Round(Val(grdDtlRecords.GetValue(EnumDtlGrid.prod_Weight)), gintQtyRound)
                        End If
                        objModel.ProInv.RowState = RowState
                        objModel.lstProInventory.Add(objModel.ProInv)
                    End If
                Next
            Next
            ' Clears only the local reference; the caller's model keeps the lines that were added.
            objModel = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On every activation the shop selector on the MDI parent is shown again. With no shop chosen
    ''' (ID 0), the user is warned and focus moves to that dropdown, which relies on the parent
    ''' being MDIParent1.
    ''' </summary>
    Private Sub frmGRNMatrix_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(True)
            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
                CType(Me.MdiParent, MDIParent1).ddlShop.Visible = True
                CType(Me.MdiParent, MDIParent1).ddlShop.Focus()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl shortcuts mirror the toolbar buttons and run only when the matching button is enabled,
    ''' so mode and security settings govern the keys too. The keys reach this handler because Load
    ''' sets KeyPreview.
    ''' </summary>
    Private Sub frmGRNMatrix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    ' Moves focus off the current editor before Save runs.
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
            ElseIf e.Control And e.KeyCode = Keys.H Then
                If grdDtlRecords.RecordCount > 0 Then
                    ' Ctrl+H reuses the detail grid's double-click handler and passes Nothing as
                    ' the event arguments.
                    grdDtlRecords_RowDoubleClick(grdDtlRecords, Nothing)

                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Security controls and combos are loaded before ReSetControls, which
    ''' selects combo index 0 and fetches the next batch numbers; the configuration flags are read
    ''' afterwards.
    ''' </summary>
    Private Sub frmGRNMatrix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.uiCtrlProductCode.EditMask = GetProductCodeMask(False)
            FillCombos("")
            ReSetControls()
            ' Configuration values are strings, and only the exact text "True" turns these options
            ' on.
            blnWeightedPrice = IIf(GetSystemConfigurationValue("Is_Weighted_Price") = "True", True, False)
            blnEditablePrice = IIf(GetSystemConfigurationValue("Is_Editable_Price") = "True", True, False)
            ' The number from Val becomes a Boolean, so any non-zero value enables replicated-shop
            ' purchasing.
            blnIsEnblePurchaseAtReplicatedShop = Val(GetSystemConfigurationValue("IsEnblePurchaseAtReplicatedShop"))
            ' A Product_Detail value of 0 leaves the product column hidden; any other number shows
            ' it.
            If Val(GetSystemConfigurationValue("Product_Detail")) = 0 Then
                chkProductDetail.Checked = False
            Else
                chkProductDetail.Checked = True
            End If

            ' Replaces the date-only value set by ReSetControls with the full server date and
            ' time.
            dtpDate.Value = CBOCollectionDAL.GetServerDateTime()
            If blnIsEnblePurchaseAtReplicatedShop = True Then
                If "Not Publisher" = True Then
                    Me.uiCtrlProductCode.Enabled = False
                    chkKeepFocus.Visible = False
                    blnEditablePrice = False
                End If
                ' With replicated-shop purchasing on, the HO and Admin groups cannot create, save,
                ' update or delete.
                If gObjUserInfo.GroupInfo.GroupType = "HO" Or gObjUserInfo.GroupInfo.GroupType = "Admin" Then
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                End If
            End If
            chkPrintPreview.Checked = True
            ' Lets the form see key presses before its child controls, which frmGRNMatrix_KeyDown
            ' depends on.
            Me.KeyPreview = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            ' With no rows, for example after ReSetControls clears the data source, the column
            ' change is skipped.
            If grdDtlRecords.RowCount = 0 Then Exit Sub
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Products).Visible = chkProductDetail.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region " IGeneral Implementations " ' Implementation of methods of IGeneral

    ''' <summary>
    ''' Builds a WHERE clause for the current shop's return transactions, optionally narrowed by
    ''' supplier and by the last purchase closing date. It loads the list grid through
    ''' PurchaseReturnDAL and sets Mode to New or Edit depending on whether any rows came back.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim strSearch As String = ""
        Dim dtbResult As DataTable
        Try
            strSearch = " Where (tblSuppPurchaseReturn.shop_id = '" & gObjUserInfo.ShopInfo.ShopID & "') " & " AND (tblSupplierAccounts.transaction_type = '" & EnumTransactionType.Return.ToString & "')"
            ' A SelectedValue of 0 means no supplier was chosen, so returns from all suppliers are
            ' listed.
            If cboSupplierRecords.SelectedValue <> 0 Then
                strSearch = strSearch & " AND (tblSuppPurchaseReturn.supplier_id  = '" & cboSupplierRecords.SelectedValue & "') "
            End If

            If chkLastClosing.Checked = True Then
                ' Lists only returns dated after the supplier's last purchase closing; the date is
                ' formatted as text for the SQL literal.
                strSearch = strSearch & " AND (tblSuppPurchaseReturn.return_date > '" & DAL.CommonDAL.GetLastPurClosingDate(cboSupplierRecords.SelectedValue).ToString("yyyy/MM/dd hh:mm:ss tt") & "')"
            End If

            chkShowAll.Checked = False
            If chkShowAll.Checked = False Then
                ' Convert.ToByte(False) yields 0, so this appends IsAssembly = 0.
                strSearch = strSearch & " AND tblSuppPurchaseReturn.IsAssembly = " & Convert.ToByte(chkShowAll.Checked)
            End If

            dtbResult = New PurchaseReturnDAL().GetAll(strSearch)
            grdAllRecords.DataSource = dtbResult
            ' Rebuilds the grid columns from the new table before the grid settings are applied.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings("")
            ' Mode is New when the list is empty and Edit otherwise.
            If grdAllRecords.RowCount = 0 Then
                Me.Mode = EnumDataMode.[New]
            Else
                Me.Mode = EnumDataMode.Edit
            End If
            ' Pending deleted IDs belong to the previous record and are discarded when the list
            ' reloads.
            strDeletedIds = ""

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the result of the DAL validation chosen by Condition, preceded by on-screen checks
    ''' when Mode is Loading (Save) or Browse (Update). The delete condition skips the detail-grid
    ''' checks. FillModel runs before any DAL call so that mobjModel matches the screen. On an
    ''' exception the message is shown and the function falls through to its default of False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If Mode = EnumDataMode.Loading Or Mode = EnumDataMode.Browse Then
                If gObjUserInfo.ShopInfo.ShopID = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgNoShopSelected"))
                    Return False
                End If
                ' Index 0 is the placeholder entry that ReSetControls selects.
                If cboSupplier.SelectedIndex <= 0 Then
                    ShowInformationMessage(GetMessageString("gMsgSupplierValidation"))
                    cboSupplier.Focus()
                    Return False
                End If

                ' Val returns 0 for blank or non-numeric text, so such batch numbers are rejected.
                If Val(txtBatchNo.Text) = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgBatchCntZero"))
                    txtBatchNo.Focus()
                    Return False
                End If

                If Trim(txtPurchaseReturnNo.Text) = "" Then
                    ShowInformationMessage(GetMessageString("gMsgEnterReturnInvNo"))
                    txtPurchaseReturnNo.Focus()
                    Return False
                End If
                If Condition <> "BackEndDeleteValidation" Then
                    If grdDtlRecords.RecordCount = 0 Then
                        ShowInformationMessage(GetMessageString("gMsgOneRecordValidation"))
                        Me.uiCtrlProductCode.Focus()
                        Return False
                    End If
                End If

                If Condition <> "BackEndDeleteValidation" Then
                    ' Blocks saving when the Total Quantity column sums to zero or less.
                    If grdDtlRecords.GetTotal(grdDtlRecords.RootTable.Columns("Total Quantity"), AggregateFunction.Sum) <= 0 Then
                        ShowInformationMessage(GetMessageString("gMsgQtyZeroValidation"))
                        grdDtlRecords.MoveLast()
                        Return False
                    End If
                End If

                If Condition <> "BackEndDeleteValidation" Then
                    ' Zero rates and zero quantities only raise a warning: answering No cancels,
                    ' answering Yes carries on.
                    If ZeroRate() Then
                        If ShowConfirmationMessage(GetMessageString("gMsgProductZeroPrice"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Return False
                        End If
                    End If
                End If
                If Condition <> "BackEndDeleteValidation" Then
                    If CheckZeroQty() Then
                        If ShowConfirmationMessage(GetMessageString("gMsgPOProductZeroQty"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Return False
                        End If
                    End If
                End If
            End If
            FillModel("")
            ' Condition selects the DAL rule set: delete, update, or save for anything else.
            If Condition = "BackEndDeleteValidation" Then
                Return New PurchaseReturnDAL().IsValidateForDelete(mobjModel)
            ElseIf Condition = "BackEndUpdateValidation" Then
                Return New PurchaseReturnDAL().isValidateForUpdate(mobjModel)
            Else
                Return New PurchaseReturnDAL().IsValidateForSave(mobjModel)
            End If
        Catch ex As Exception
            ' For a duplicate return number, focus moves to that field as well.
            If ex.Message = "Return No. can not be duplicated against supplier" Then
                ShowErrorMessage(ex.Message)
                txtPurchaseReturnNo.Focus()
            Else
                ShowErrorMessage(ex.Message)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Puts the form into New mode with empty entry fields, today's server date in both date
    ''' pickers and fresh numbers. ApplySecurity then sets the buttons for New mode, and the first
    ''' tab is selected.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            Me.Mode = EnumDataMode.[New]
            strDeletedIds = ""
            grdDtlRecords.DataSource = Nothing
            cboSupplier.SelectedIndex = 0
            intPkId = 0
            txtComments.Text = String.Empty
            txtInvoiceAmount.Text = String.Empty
            txtInvoiceNo.Text = String.Empty
            dtpDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            dtpReturnDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            Me.uiCtrlProductCode.Text = String.Empty
            cboSupplier.Focus()
            Me.uiCtrlProductCode.ProductCode = String.Empty
            Me.uiCtrlProductCode.Text = String.Empty
            Me.uiCtrlProductCode.ProductID = 0
            Me.uiCtrlProductCode.SizeID = 0
            Me.uiCtrlProductCode.CombinitionID = 0
            Me.uiCtrlProductCode.ProductItemID = 0
            Me.uiCtrlProductCode.EditMask = GetProductCodeMask(False)
            ' Both the return number and the batch number start as the shop's next Return batch
            ' number, fetched with two separate calls.
            txtPurchaseReturnNo.Text = CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, EnumTransactionType.Return, Nothing)
            txtBatchNo.Text = CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, EnumTransactionType.Return, Nothing)
            cboLineItem.Enabled = True
            gboxProduct.Enabled = True
            TabGRN.TabIndex = 0
            txtReturnAmount.Text = String.Empty
            txtInvoiceAmount.Text = String.Empty
            txtInvoiceNo.Text = String.Empty
            cboPurchaseInv.Text = gstrComboZeroIndexString
            invoice_id = 0
            txtInvBatchNo.Text = String.Empty
            chkHoldProduct.Checked = False
            chkKeepFocus.Checked = False
            chkProductDetail.Checked = False
            PrevRetDate = dtpReturnDate.Value.Date
            cboSupplier.Focus()
            ApplySecurity(Mode, "")
            TabGRN.SelectTab(0)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Validates in Loading mode, which runs the full screen checks, fills mobjModel and calls
    ''' IsValidateForSave. It asks for confirmation only when gblnShowSaveConfirmationMessages is
    ''' set, then adds the return, reloads the list, reselects the new row, shows it and finally
    ''' clears the form.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Loading) Then
                Dim res As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages = True Then
                    res = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If res = Windows.Forms.DialogResult.Yes Then
                    If New PurchaseReturnDAL().Add(mobjModel) Then
                        GetAllRecords()
                        Dim intcount As Short
                        For intcount = 0 To grdAllRecords.RowCount - 1
                            ' The new row is found by comparing list column 5 with the saved
                            ' invoice_id.
                            If grdAllRecords.GetRow(intcount).Cells(5).Value = mobjModel.invoice_id Then
                                grdAllRecords.Row = intcount
                                Exit For
                            End If
                        Next
                        ShowDetail("")
                        ' The form is cleared after the saved record has been shown.
                        ReSetControls(0)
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

    ''' <summary>
    ''' This and SetConfigurationBaseSetting satisfy IGeneral with empty bodies.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    ''' <summary>
    ''' Only Loading and Browse change the four navigation buttons; other modes leave them as they
    ''' are, and errors pass to the caller.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            'Enabling and Disabling of First, Prev, Next and Last Buttons can be handled here at one place
            If Mode = EnumDataMode.Loading Then 'In loading mode disable four buttons
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Browse Then 'Browse mode, enable four buttons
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
    ''' If the list tab is active, the selected record is first loaded into the detail tab so that
    ''' validation and the model use it. Unlike Save, Update asks for confirmation regardless of any
    ''' setting, writes through PurchaseReturnDAL, reloads the list and reselects the row by
    ''' return_id in column 0.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If TabGRN.SelectedIndex = 1 Then ShowDetail("ButtonClick")
            If IsValidate(EnumDataMode.Browse, "BackEndUpdateValidation") Then
                Dim res As DialogResult = DialogResult.Yes
                res = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If res = Windows.Forms.DialogResult.Yes Then
                    If New PurchaseReturnDAL().Update(mobjModel) Then
                        GetAllRecords()
                        Dim intcount As Short
                        For intcount = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(intcount).Cells(0).Value = mobjModel.return_id Then
                                grdAllRecords.Row = intcount
                                Exit For
                            End If
                        Next
                        ShowDetail("")
                        ' The success message appears only when gblnShowAfterUpdateMessages is
                        ' set.
                        If gblnShowAfterUpdateMessages = True Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                ' Both error paths put focus on the invoice number field.
                txtInvoiceNo.Focus()
            Else
                txtInvoiceNo.Focus()
                ShowErrorMessage(ex.Message)
            End If
        End Try
    End Function

#End Region

    ''' <summary>
    ''' After any cell edit, the last column is set to the second-last column times Quantity; for
    ''' example, rate 12.5 and quantity 4 give 50. UpdateData commits the row so the total row sums
    ''' the new amount, and that total is copied into txtReturnAmount.
    ''' </summary>
    Private Sub grdDtlRecords_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecords.CellUpdated
        Try
            grdDtlRecords.SetValue(grdDtlRecords.RootTable.Columns.Count - 1, grdDtlRecords.GetValue(grdDtlRecords.RootTable.Columns.Count - 2) * grdDtlRecords.GetValue(EnumDtlGrid.Quantity))
            grdDtlRecords.Refresh()
            grdDtlRecords.UpdateData()
            txtReturnAmount.Text = grdDtlRecords.GetTotalRow.Cells.Item(grdDtlRecords.RootTable.Columns.Count - 1).Text
        Catch ex As Exception
            ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub

End Class
