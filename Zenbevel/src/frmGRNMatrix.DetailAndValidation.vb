' Part of the goods-received form: turns the size-matrix grid into inventory rows, loads the list
' of saved invoices, and checks a document before it is saved. FillDetail reads quantity cells
' from the data table behind the detail grid. It looks up the product item for each cell in the
' cached items table and adds one ProductionInventory entry per cell to the invoice model.
' GetAllRecords builds a WHERE clause from the search controls, fills grdAllRecords and sets the
' form's Mode. IsValidate runs the on-screen checks, calls FillModel, then passes mobjModel to
' GRNDAL for the database check that fits the Condition given.
Imports System.Math
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Microsoft
Imports Utility.Utility


Imports DAL
Partial Public Class frmGRNMatrix
    Inherits System.Windows.Forms.Form

    Implements IGeneral

#Region " Variable Declaration "

#End Region

    ''' <summary>
    ''' Adds one inventory line per non-empty size cell of each matrix row to
    ''' objInvoiceModel.lstProInventory. Every line gets the caller's RowState. Cells that are
    ''' skipped have their item ids added to strDeletedIds as ",id" pieces.
    ''' </summary>
    Public Sub FillDetail(ByRef objInvoiceModel As Model.SupplierInvoice, ByVal dtSet As DataTable, ByVal RowState As String)
        Dim dtDetail As DataTable
        Dim dtView As DataView
        Dim intIndex, intIndex2 As Integer
        Dim strFieldName As String
        Dim ExpireDate As DateTime?
        Dim intColArr(0) As Integer
        Dim intColCount As Integer = 0

        Try
            ' Only the size columns are scanned: those after the fixed EnumDtlGrid columns,
            ' stopping before the last two grid columns. A size column is kept when its total-row
            ' cell is non-empty and not negative.
            For intIndex = System.Enum.GetValues(GetType(EnumDtlGrid)).Length To grdDtlRecords.RootTable.Columns.Count - 3
                If grdDtlRecords.GetTotalRow.Cells(intIndex).Text <> "" Then
                    If grdDtlRecords.GetTotalRow.Cells(intIndex).Text >= 0 Then
                        ' intColArr starts with one slot and gains one slot after each hit, so its
                        ' last slot is never filled. With three size columns found, the length is
                        ' 4 and only indexes 0 to 2 hold column numbers, which is why the loop
                        ' below stops at Length - 2.
                        intColArr(intColCount) = intIndex
                        ReDim Preserve intColArr(intColArr.GetUpperBound(0) + 1)
                        intColCount += 1
                    End If
                End If
            Next
            ' A copy is taken so that filtering never touches the shared items table kept in
            ' gObjMyAppHashTable.
            dtDetail = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.ItemsTable.ToString()), DataTable).Copy()

            With objInvoiceModel
                For intIndex2 = 0 To dtSet.Rows.Count - 1
                    For intColCount = 0 To intColArr.Length - 2
                        strFieldName = dtSet.Columns(intColArr(intColCount)).Caption
                        ' The product item is matched on three keys: the row's product_id, the
                        ' size (the column caption) and the row's Color against "Combinition
                        ' Name". A cell with no matching item is skipped without being recorded as
                        ' deleted.
                        dtView = GetFilterDataFromDataTable(dtDetail, "[Product ID]= '" & dtSet.Rows(intIndex2).Item("product_id") & "' And [Size]= '" & strFieldName & "' And [Combinition Name]= '" & dtSet.Rows(intIndex2).Item("Color") & "'", "")
                        If dtView Is Nothing Or dtView.Count = 0 Then
                            Continue For
                        End If
                        ' Inside this method Mode is the form's mode. In ADD mode a null, zero or
                        ' blank cell is dropped. In Update mode only null or blank cells are
                        ' dropped, so an explicit 0 still produces a line with quantity 0.
                        If Mode = EnumDataMode.ADD Then
                            If IsDBNull(dtSet.Rows(intIndex2).Item(intColArr(intColCount))) OrElse Val(dtSet.Rows(intIndex2).Item(intColArr(intColCount))) = 0 OrElse dtSet.Rows(intIndex2).Item(intColArr(intColCount)).ToString() = "" Then
                                strDeletedIds &= "," & dtView.Item(0).Item("Product Item ID")
                                Continue For
                            End If
                        ElseIf Mode = EnumDataMode.Update Then
                            If IsDBNull(dtSet.Rows(intIndex2).Item(intColArr(intColCount))) OrElse dtSet.Rows(intIndex2).Item(intColArr(intColCount)).ToString() = "" Then
                                strDeletedIds &= "," & dtView.Item(0).Item("Product Item ID")
                                Continue For
                            End If
                        End If
                        ' A new ProductionInventory is made for every cell. .ProInv is overwritten
                        ' each time, so once the loops end it refers to the last line added.
                        .ProInv = New Model.ProductionInventory
                        .ProInv.transaction_date = objInvoiceModel.invoice_date
                        .ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID
                        .ProInv.Product_Item_ID = CInt(dtView.Item(0).Item("Product Item ID"))
                        ' The same cell value fills both transfer_quantity and Purchase_qty.
                        .ProInv.transfer_quantity = CType(dtSet.Rows(intIndex2).Item(intColArr(intColCount)), Double) 'Pack Qty
                        .ProInv.Purchase_qty = CDbl(dtSet.Rows(intIndex2).Item(intColArr(intColCount))) 'Pack Qty
                        .ProInv.comments = dtSet.Rows(intIndex2).Item("Comments").ToString()
                        .ProInv.Batch_No = .batch_no
                        .ProInv.batch_type = EnumTransactionType.Purchase.ToString()
                        If Not IsDBNull(dtSet.Rows(intIndex2).Item("Rate")) Then
                            ' When Rate is null, both unit prices are left at the new object's
                            ' defaults instead of being set to 0.
                            .ProInv.Product_Unit_Price = Round(Val(dtSet.Rows(intIndex2).Item("Rate")), gintAmountRound)
                            .ProInv.Gross_Unit_Price = Round(Val(dtSet.Rows(intIndex2).Item("Rate")), gintAmountRound) 'Unit Price //Rate
                        End If
                        .ProInv.product_ref_no = dtSet.Rows(intIndex2).Item("FOC").ToString() 'FOC
                        .ProInv.expiry_date = ExpireDate
                        If Not IsDBNull(dtSet.Rows(intIndex2).Item("Disc%")) Then
                            .ProInv.Product_distcount = Round(IIf(IsDBNull(dtSet.Rows(intIndex2).Item("Disc%")), 0, dtSet.Rows(intIndex2).Item("Disc%")), gintAmountRound) 'Disc1
                        End If  'Disc%
                        .ProInv.Product_Sampling = Convert.ToInt32(IIf(IsDBNull(dtSet.Rows(intIndex2).Item("Sampling")), 0, dtSet.Rows(intIndex2).Item("Sampling"))) 'Sampling
                        .ProInv.Product_scheme = Convert.ToInt32(IIf(IsDBNull(dtSet.Rows(intIndex2).Item("Scheme")), 0, dtSet.Rows(intIndex2).Item("Scheme"))) 'Scheme
                        .ProInv.product_batch_no = dtSet.Rows(intIndex2).Item("Product Batch No").ToString() ' Product Batch no
                        .ProInv.Purchase_Unit = dtSet.Rows(intIndex2).Item("Unit").ToString() 'Unit
                        ' Unlike the columns around it, Qty/Unit has no null guard, so a null
                        ' value there makes Convert.ToInt32 throw, which aborts the whole fill.
                        .ProInv.Purchase_factor = Convert.ToInt32(dtSet.Rows(intIndex2).Item("Qty/Unit")) ' Qty/Unit
                        ' ST% and Sampling/Scheme go through Convert.ToInt32, so fractional
                        ' percentages are rounded to whole numbers, for example 17.5 becomes 18
                        ' under banker's rounding.
                        .ProInv.Sale_Tax = Convert.ToInt32(IIf(IsDBNull(dtSet.Rows(intIndex2).Item("ST%")), 0, dtSet.Rows(intIndex2).Item("ST%"))) ' ST%
                        .ProInv.Product_Discount_amount = Round(IIf(IsDBNull(dtSet.Rows(intIndex2).Item("Disc Amt")), 0, dtSet.Rows(intIndex2).Item("Disc Amt")), gintAmountRound) ' Discount Amount
                        If IsDBNull(dtSet.Rows(intIndex2).Item("ST Amt")) Then
                            .ProInv.Sale_Tax_Amount = 0
                        Else
                            .ProInv.Sale_Tax_Amount = Round(dtSet.Rows(intIndex2).Item("ST Amt"), gintAmountRound)
                        End If
                        ' The retail-price tax column is reduced to a 0/1 flag: null or any value
                        ' that Val reads as 0 gives 0, and anything else gives 1.
                        If IsDBNull(dtSet.Rows(intIndex2).Item("Tax At Retail Price")) OrElse Val(dtSet.Rows(intIndex2).Item("Tax At Retail Price")) = 0 Then
                            .ProInv.Tax_At_Retail_Price = 0
                        Else
                            .ProInv.Tax_At_Retail_Price = 1
                        End If
                        .ProInv.price = CDbl(Round((IIf(IsDBNull(dtSet.Rows(intIndex2).Item("R Price")), 0, dtSet.Rows(intIndex2).Item("R Price"))), gintAmountRound))
                        .ProInv.N_Rate = CDbl(Round((IIf(IsDBNull(dtSet.Rows(intIndex2).Item("N Rate")), 0, dtSet.Rows(intIndex2).Item("N Rate"))), gintAmountRound))
                        'Weight
                        If IsDBNull(dtSet.Rows(intIndex2).Item(37)) Then
                            .ProInv.pro_Weight = 0
                        Else
                            ' Weight is rounded with the quantity precision gintQtyRound, not the
                            ' amount precision used for prices.
                            .ProInv.pro_Weight = Round(Val(dtSet.Rows(intIndex2).Item(37)), gintQtyRound)
                        End If
                        .ProInv.RowState = RowState
                        .lstProInventory.Add(.ProInv)
                    Next
                Next
            End With
        Catch ex As Exception
            ' On error, the error is passed on to the caller, which shows it.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Filters the saved supplier invoices for the current shop and binds them to grdAllRecords.
    ''' Errors are shown to the user, not rethrown.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim strCondition As String = ""
        Dim dtabRecord As DataTable

        Try
            ' The shop filter and the exclusion of 'ClosingInv' always apply, whatever the other
            ' controls say.
            strCondition = " Where (tblSupplierInvoice.shop_id = '" & gObjUserInfo.ShopInfo.ShopID & "') AND (tblSupplierInvoice.invoice_no <> 'ClosingInv') "
            ' Filter By Supplier , end closing date and last closing date
            If cboSupplierRecords.SelectedIndex > 0 Then
                strCondition &= " AND (tblSupplierInvoice.supplier_id = '" & cboSupplierRecords.SelectedValue & "') "
            End If

            If chkLastClosing.Checked = True Then
                ' With chkLastClosing ticked, only invoices after the selected supplier's last
                ' purchase closing date are listed. The from/to date range below is then ignored,
                ' because the two filters exclude each other.
                strCondition &= " AND (tblSupplierInvoice.invoice_date > CONVERT(DATETIME, '" & DAL.CommonDAL.GetLastPurClosingDate(cboSupplierRecords.SelectedValue).ToString("yyyy/MM/dd hh:m:ss tt") & "', 102))"
            End If

            ' A value of 0 in either NumericUpDown leaves that end of the batch range open. For
            ' example, 5 and 0 list batch 5 and above.
            If NumericUpDown1.Value > 0 Then
                strCondition &= " AND tblSupplierInvoice.batch_No  >= " & NumericUpDown1.Value
            End If

            If NumericUpDown2.Value > 0 Then
                strCondition &= " AND tblSupplierInvoice.batch_No  <= " & NumericUpDown2.Value
            End If

            If txtInvNo.Text.Trim <> String.Empty Then
                ' Single quotes are doubled so that an invoice number containing an apostrophe
                ' stays inside the SQL string literal.
                strCondition &= " AND tblSupplierInvoice.invoice_no  = '" & txtInvNo.Text.Trim.Replace("'", "''") & "'"
            End If

            If Not rdbBoth.Checked Then
                ' Cash keeps cash notes and any other choice credit notes; "both" adds no filter.
                strCondition += " AND tblSupplierInvoice.payment_mode = '" & IIf(optCash.Checked, EnumSaleTransactionType.Cash.ToString, EnumSaleTransactionType.Credit.ToString) & "'"
            End If

            If chkLastClosing.Checked = False Then
                ' The invoice date is cut to its date part before the range test, so both end days
                ' are included whole.
                strCondition &= " AND  convert(datetime, convert(varchar , left(tblSupplierInvoice.invoice_date,11),102),102) between '" & Me.dtpInvFrom.Value.ToString("yyyy-MM-dd") & "' AND '" & Me.dtpInvTo.Value.ToString("yyyy-MM-dd") & "'"
            End If

            ' Assembly invoices are always left out of this list.
            strCondition += " AND tblSupplierInvoice.IsAssembly = 0"
            dtabRecord = New DAL.GRNDAL().GetAll(strCondition)
            grdAllRecords.DataSource = dtabRecord
            ' RetrieveStructure rebuilds the grid columns from the new table, and the grid
            ' settings are applied again after it.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings("")

            ' The form's Mode follows the result: an empty list puts the form in ADD mode, and any
            ' rows put it in Update mode. Pending deleted ids are cleared in both cases.
            If grdAllRecords.RowCount = 0 Then
                Mode = EnumDataMode.ADD
            Else
                Mode = EnumDataMode.Update
            End If
            strDeletedIds = ""

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Mode parameter hides the form's Mode field and defaults to View, in which case all
    ''' on-screen field checks are skipped. Each failing check shows its message, moves focus where
    ''' it sets one and returns False at once, so only the first problem is reported.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = EnumDataMode.ADD Or Mode = EnumDataMode.Update Then
                ' for gl integrated. supplier and its glaccount validation
                If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    Dim obj As New DAL.GRNDAL
                    If obj.ValidateGLAcc(CInt(cboSupplier.SelectedValue), gObjUserInfo.ShopInfo.ShopID, "") = False Then Return False
                End If

                If gObjUserInfo.ShopInfo.ShopID = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgNoShopSelected"))
                    Return False
                End If

                If cboSupplier.SelectedIndex <= 0 Then
                    ShowInformationMessage(GetMessageString("gMsgSupplierValidation"))
                    cboSupplier.Focus()
                    Return False
                End If

                If Val(txtBatchNo.Text) = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgBatchCntZero"))
                    txtBatchNo.Focus()
                    Return False
                End If
                If Trim(txtInvoiceNo.Text) = "" Then
                    ShowInformationMessage(GetMessageString("gMsgEnterValidInvNo"))
                    txtInvoiceNo.Focus()
                    Return False
                End If
                ' BackEndDeleteValidation skips the checks that need detail lines: the record
                ' count, the zero-rate prompt and the total-quantity check.
                If Condition <> "BackEndDeleteValidation" Then
                    If grdDtlRecords.RecordCount = 0 Then
                        ShowInformationMessage(GetMessageString("gMsgOneRecordValidation"))
                        uiCtrlProductCode.Focus()
                        Return False
                    End If
                End If

                ' Val reads only the leading numeric part of each text, so this comparison runs
                ' before, and apart from, the numeric checks further down.
                If Val(txtAdjustmentAmount.Text) > Val(txtInvoiceAmount.Text) Then
                    ShowInformationMessage(GetMessageString("gMsgAdjAmtValidation"))
                    txtAdjustmentAmount.Focus()
                    Return False
                End If

                ' Only the date parts are compared, so a due date on the same day as the invoice
                ' passes.
                If dtpDate.Value.Date > dtpDueDate.Value.Date Then
                    ShowInformationMessage(GetMessageString("gMsgDueDtMustGrtThnInvDt"))
                    dtpDueDate.Focus()
                    Return False
                End If

                If txtLoadingExpense.Text <> "" And IsNumeric(txtLoadingExpense.Text) = False Then
                    ShowInformationMessage(GetMessageString("gstrMsgNumericRequired"))
                    txtLoadingExpense.Focus()
                    Return False
                End If
                If txtFreightExpense.Text <> "" And IsNumeric(txtFreightExpense.Text) = False Then
                    ShowInformationMessage(GetMessageString("gstrMsgNumericRequired"))
                    txtFreightExpense.Focus()
                    Return False
                End If
                If txtOtherExpense.Text <> "" And IsNumeric(txtOtherExpense.Text) = False Then
                    ShowInformationMessage(GetMessageString("gstrMsgNumericRequired"))
                    txtOtherExpense.Focus()
                    Return False
                End If
                If txtAdjustmentAmount.Text <> "" And IsNumeric(txtAdjustmentAmount.Text) = False Then
                    ShowInformationMessage(GetMessageString("gstrMsgNumericRequired"))
                    txtAdjustmentAmount.Focus()
                    Return False
                End If
                'Sales Tax percentage validation
                If txtSalesTaxPercent.Text <> "" And IsNumeric(txtSalesTaxPercent.Text) = False Then
                    ShowInformationMessage(GetMessageString("gstrMsgNumericRequired"))
                    txtSalesTaxPercent.Focus()
                    Return False
                End If

                If Condition <> "BackEndDeleteValidation" Then
                    ' A zero rate is not an error: the user is asked to confirm, and only
                    ' answering No stops the save.
                    If ZeroRate() Then
                        If ShowConfirmationMessage(GetMessageString("gMsgProductZeroPrice"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Return False
                        End If
                    End If
                End If
            End If
            If Condition <> "BackEndDeleteValidation" Then
                ' This check sits outside the ADD/Update block, so it also runs in View mode
                ' unless the condition is BackEndDeleteValidation. A total of 0 or less fails.
                If CDbl(grdDtlRecords.GetTotal(grdDtlRecords.RootTable.Columns("Total Quantity"), AggregateFunction.Sum)) <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgEnterPackQty"))
                    Return False
                End If
            End If
            ' FillModel must run before the DAL calls, because each of them validates mobjModel,
            ' not the controls.
            FillModel("")
            If Condition = "BackEndDeleteValidation" Then
                Dim objtrnSaleDAL As New DAL.GRNDAL
                ' The Condition string chooses the database check: delete, update, or the save
                ' check for any other value.
                Return objtrnSaleDAL.IsValidateForDelete(mobjModel)
            ElseIf Condition = "BackEndUpdateValidation" Then
                Dim objtrnSaleDAL As New DAL.GRNDAL
                Return objtrnSaleDAL.isValidateForUpdate(mobjModel)
            Else
                Dim objtrnSaleDAL As New DAL.GRNDAL
                Return objtrnSaleDAL.IsValidateForSave(mobjModel)
            End If
        Catch ex As Exception
            ' The DAL reports problems through exception messages. Each code from "001" to "007"
            ' is shown as its own message, and the duplicate invoice-number message also moves
            ' focus to the invoice number box. In every case the function returns the default
            ' False.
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
            ElseIf ex.Message = "Invoice No. can not be duplicated against supplier" Then
                txtInvoiceNo.Focus()
                ShowErrorMessage(ex.Message)
            Else
                ShowErrorMessage(ex.Message)
            End If
        End Try
    End Function

End Class
