' Turns the goods-received form into data and back: FillModel reads the header controls into a new
' SupplierInvoice held in mobjModel, and hands the detail grid rows to FillDetail, which turns
' each row into a ProductionInventory entry tagged New, Modified or Added. GetAllRecords builds a
' WHERE clause from the search controls, loads the matching invoices into grdAllRecords, and sets
' Mode to New or Edit by whether any rows came back. The form-level state Mode, strDeletedIds,
' intPkId and dtCopy decides how FillModel fills the model. GetAllRecords resets strDeletedIds, so
' deletions collected before that call are lost.
Partial Public Class frmGRN
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Replaces mobjModel on every call. In Edit mode it keeps the existing invoice id (intPkId)
    ''' and the batch number typed in txtBatchNo, while New mode requests fresh ones from the DAL.
    ''' Errors are rethrown so the caller decides how to report them.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim dtSet As New DataTable
        Dim dtDeleted As DataTable
        Dim dtModified As New DataTable
        dtDeleted = New DataTable()
        Dim AddedDateTime As DateTime
        Dim sysdatetime As DateTime
        Try
            ' Only when the Shift_Type setting is "1" is AddedDateTime filled, from the picker's
            ' date plus the server's short time string.
            If Utility.GetSystemConfigurationValue("Shift_Type") = "1" Then 'For New Dateime Format
                AddedDateTime = dtpDate.Value.Date & " " & DAL.CBOCollectionDAL.GetServerDateTime.ToShortTimeString
            End If
            mobjModel = New Model.SupplierInvoice
            With mobjModel
                If Mode = EnumDataMode.[New] Then
                    .shop_id = ModUtlVariables.gobjuserinfo.ShopInfo.ShopID
                End If
                sysdatetime = DAL.CBOCollectionDAL.GetServerDateTime
                .transaction_time = dtpDate.Value.Date & " " & .transaction_time
                ' VB's IIf evaluates both arguments, so GetInvoiceID runs in Edit mode too, even
                ' though its result is then discarded.
                .invoice_id = IIf(Mode = EnumDataMode.[New], DAL.CommonDAL.GetInvoiceID(gObjUserInfo.ShopInfo.ShopID), intPkId)
                .Supp_Account_id = txtInvoiceNo.Tag
                ' As with invoice_id, GetNextBatchNo is called whatever the mode, because IIf
                ' evaluates both branches.
                .batch_no = IIf(Mode = EnumDataMode.[New], DAL.CommonDAL.GetNextBatchNo(gobjuserinfo.ShopInfo.ShopID, Utility.EnumTransactionType.Purchase, Nothing), Trim(txtBatchNo.Text))
                .invoice_no = Trim(txtInvoiceNo.Text)
                ' Joins the picker's date with the server clock in 12-hour form, so a server time
                ' of 14:05:09 gives the picked date followed by "02:05:09 PM".
                .invoice_date = dtpDate.Value.Date & " " & Format(sysdatetime, "hh:mm:ss tt")
                ' New invoices use the freshly built invoice_date, while edits carry the
                ' PrevInvDate kept on the form.
                .prev_invoice_date = IIf(Mode = EnumDataMode.[New], .invoice_date, Me.PrevInvDate)
                .shop_id = gobjuserinfo.ShopInfo.ShopID
                .supplier_id = cboSupplier.SelectedValue
                ' Val reads only the leading numeric text (blank or non-numeric gives 0), and the
                ' result is rounded to gintAmountRound decimals, e.g. "1250.456" with 2 gives
                ' 1250.46.
                .invoice_amount = Math.Round(Val(txtInvoiceAmount.Text), gintAmountRound)
                .total_amount = Math.Round(Val(txtTotalAmount.Text), gintAmountRound)
                ' Stores the enum member's name, "Cash" or "Credit", as text.
                .payment_mode = IIf(rdoCash.Checked, Utility.EnumSaleTransactionType.Cash.ToString, Utility.EnumSaleTransactionType.Credit.ToString)
                .due_date = dtpDueDate.Value.Date
                .bill_no = Trim(txtBillNo.Text)
                .batch_type = Utility.EnumTransactionType.Purchase.ToString
                .bill_date = dtpBillDate.Value.Date
                .adjustment_amount = Val(txtAdjustmentAmount.Text)
                ' The placeholder text gstrComboZeroIndexString means no purchase order, stored as
                ' 0.
                .po_id = IIf(cboPO.Text = gstrComboZeroIndexString, 0, Val(Trim(cboPO.Value)))
                .sales_tax = Math.Round(Val(txtSalesTax.Text), gintAmountRound)
                .GRN_Comment = txtComments.Text
                .LoadingExp = Math.Round(Val(txtLoadingExpense.Text), gintAmountRound)
                .FreightExp = Math.Round(Val(txtFreightExpense.Text), gintAmountRound)
                .OtherExp = Math.Round(Val(txtOtherExpense.Text), gintAmountRound)
                .pos_code = ModUtlVariables.gobjuserinfo.POSCode
                ' Drops the first character of the collected IDs, e.g. ",5,9" becomes "5,9". New
                ' mode never sends deletions.
                If Mode = EnumDataMode.Edit And strDeletedIds <> "" Then .DeletedIDs = strDeletedIds.Remove(0, 1)
                dtSet = grdDtlRecords.DataSource
                If Mode = EnumDataMode.[New] Then
                    FillDetail(mobjModel, dtSet, "New")
                Else
                    ' With both GL flags set, AcceptChanges clears every row state, so all grid
                    ' rows, new or edited, are sent together as Modified.
                    If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" AndAlso Utility.GetSystemConfigurationValue("line_item_wise_integrated") = "True" Then
                        dtSet.AcceptChanges()
                        FillDetail(mobjModel, dtSet, "Modified")
                    Else
                        ' Otherwise only changed rows are sent. GetChanges returns Nothing when no
                        ' row is in that state. The Added rows are held in dtDeleted and tagged
                        ' "Added".
                        dtModified = dtSet.GetChanges(DataRowState.Modified)
                        dtDeleted = dtSet.GetChanges(DataRowState.Added)
                        If Not dtModified Is Nothing AndAlso dtModified.Rows.Count <> 0 Then FillDetail(mobjModel, dtModified, "Modified")
                        If Not dtDeleted Is Nothing AndAlso dtDeleted.Rows.Count <> 0 Then FillDetail(mobjModel, dtDeleted, "Added")
                        ' A "dtCopy" call appends the rows of dtCopy as New, on top of the changed
                        ' rows.
                        If Condition = "dtCopy" Then
                            FillDetail(mobjModel, dtCopy, "New")
                        Else
                            If dtModified Is Nothing AndAlso dtDeleted Is Nothing Then
                                ' With no modified or added rows, all rows are accepted and
                                ' resent as Modified.
                                dtSet.AcceptChanges()
                                FillDetail(mobjModel, dtSet, "Modified")
                            End If
                        End If
                    End If
                End If
                .User = gobjuserinfo

                ' The activity log is tagged with the shop, user, the title of TabPgPurchaseOrder
                ' and the fixed group "Purchase".
                .ActivityLog.ShopID = ModUtlVariables.gobjuserinfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = TabPgPurchaseOrder.Text
                .ActivityLog.LogGroup = "Purchase"
                .ActivityLog.UserID = ModUtlVariables.gobjuserinfo.UserID
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Appends one ProductionInventory per row of dtSet to lstProInventory, tagged with RowState.
    ''' An error mid-loop is passed on, so the caller stops instead of saving the rows added so far.
    ''' </summary>
    Public Sub FillDetail(ByRef mObjModel As Model.SupplierInvoice, ByVal dtSet As DataTable, ByVal RowState As String)
        Try
            With mObjModel
                ' Each pass builds a new ProInv before adding it, so entries in lstProInventory
                ' are distinct objects. Columns are read by caption, and a missing column throws
                ' and is passed up.
                For i As Integer = 0 To dtSet.Rows.Count - 1
                    .ProInv = New Model.ProductionInventory
                    .ProInv.transaction_date = mObjModel.invoice_date
                    .ProInv.shop_id = gobjuserinfo.ShopInfo.ShopID
                    ' Convert.ToInt32 throws on DBNull, so Product_ID, Product_Item_ID and
                    ' Qty/Unit must be filled. The discount, tax, price, sampling and scheme
                    ' columns fall back to 0.
                    .ProInv.Product_Item_ID = Convert.ToInt32(dtSet.Rows(i)("Product_Item_ID"))
                    .ProInv.transfer_quantity = Math.Round(Val(dtSet.Rows(i)("Unit Qty")), gintQtyRound)
                    .ProInv.comments = dtSet.Rows(i)("Comments").ToString
                    ' Every detail line shares the invoice's batch number, so FillModel must set
                    ' batch_no before calling here.
                    .ProInv.Batch_No = .batch_no
                    .ProInv.batch_type = Utility.EnumTransactionType.Purchase.ToString
                    .ProInv.Gross_Unit_Price = Math.Round(Val(dtSet.Rows(i)("Rate")), gintAmountRound)
                    .ProInv.Product_Unit_Price = Math.Round(Val(dtSet.Rows(i)("Cost Price")), gintAmountRound)
                    .ProInv.Product_Discount_amount = Math.Round(IIf(IsDBNull(dtSet.Rows(i)("Disc Amt")) = True, 0, dtSet.Rows(i)("Disc Amt")), gintAmountRound)
                    .ProInv.Sale_Tax_Amount = Math.Round(IIf(IsDBNull(dtSet.Rows(i)("ST Amt")) = True, 0, dtSet.Rows(i)("ST Amt")), gintAmountRound)
                    .ProInv.product_ref_no = dtSet.Rows(i)("FOC").ToString
                    ' Expiry is set only for a non-null value that parses as a date. Otherwise it
                    ' keeps whatever ProductionInventory starts with.
                    If IsDBNull(dtSet.Rows(i)("Expiry Date")) = False And IsDate(dtSet.Rows(i)("Expiry Date")) = True Then .ProInv.expiry_date = dtSet.Rows(i)("Expiry Date")
                    .ProInv.Product_distcount = Math.Round(IIf(IsDBNull(dtSet.Rows(i)("Disc%")) = True, 0, dtSet.Rows(i)("Disc%")), gintAmountRound)
                    .ProInv.Product_Sampling = Convert.ToInt32(IIf(IsDBNull(dtSet.Rows(i)("Sampling")) = True, 0, dtSet.Rows(i)("Sampling")))
                    .ProInv.Product_scheme = Convert.ToInt32(IIf(IsDBNull(dtSet.Rows(i)("Scheme")) = True, 0, dtSet.Rows(i)("Scheme")))
                    .ProInv.product_batch_no = dtSet.Rows(i)("Product Batch No").ToString
                    .ProInv.Purchase_qty = Math.Round(Val(dtSet.Rows(i)("Pack Qty")), gintQtyRound)
                    .ProInv.Purchase_Unit = dtSet.Rows(i)("Unit").ToString
                    .ProInv.Purchase_factor = Convert.ToInt32(dtSet.Rows(i)("Qty/Unit"))
                    .ProInv.Sale_Tax = Math.Round(IIf(IsDBNull(dtSet.Rows(i)("ST%")) = True, 0, dtSet.Rows(i)("ST%")), gintAmountRound)
                    .ProInv.Tax_At_Retail_Price = 0
                    .ProInv.price = Math.Round(IIf(IsDBNull(dtSet.Rows(i)("R Price")) = True, 0, dtSet.Rows(i)("R Price")), gintAmountRound)
                    .ProInv.N_Rate = Math.Round(IIf(IsDBNull(dtSet.Rows(i)("N Rate")) = True, 0, dtSet.Rows(i)("N Rate")), gintAmountRound)
                    ' The weight column is found by its position (37) in the grid's root table.
                    ' Its DataMember gives the table column to read, so reordering grid columns
                    ' changes which field is used.
                    If IsDBNull(dtSet.Rows(i)(grdDtlRecords.RootTable.Columns(37).DataMember)) Then
                        .ProInv.pro_Weight = 0
                    Else
                        .ProInv.pro_Weight = Math.Round(Val(dtSet.Rows(i)(grdDtlRecords.RootTable.Columns(37).DataMember)), gintQtyRound)
                    End If
                    .ProInv.RowState = RowState
                    ' Looks up the costing method once per row, one DAL call each.
                    .ProInv.Product_Cost_Type = DAL.ProductDAL.GetProductCostingMethod(dtSet.Rows(i)("Product_ID"))
                    .lstProInventory.Add(.ProInv)
                Next
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Errors are shown to the user here rather than rethrown, unlike FillModel.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim Str As String = ""
        Dim dtAllRecords As DataTable
        Try
            ' Every search is limited to the user's shop and leaves out the invoice numbered
            ' 'ClosingInv'.
            Str = " Where (tblSupplierInvoice.shop_id = '" & gObjUserInfo.ShopInfo.ShopID & "') AND (tblSupplierInvoice.invoice_no <> 'ClosingInv')  "

            ' Index 0 of the supplier combo means all suppliers.
            If Me.cboSupplierRecords.SelectedIndex > 0 Then
                Str &= " AND (tblSupplierInvoice.supplier_id = '" & Me.cboSupplierRecords.SelectedValue & "') "
            End If

            ' Filters to invoices after the selected supplier's last purchase closing. When this
            ' is checked, the date range below is skipped.
            If Me.chkLastClosing.Checked Then
                Str &= " AND (tblSupplierInvoice.invoice_date > " & "CONVERT(DATETIME, " & "'" & DAL.CommonDAL.GetLastPurClosingDate(Me.cboSupplierRecords.SelectedValue).ToString("yyyy/MM/dd hh:m:ss tt") & "', 102))"
            End If
            If chkShowAll.Checked = False Then
                ' Convert.ToByte(False) is 0, so unchecked Show All keeps only rows with
                ' IsAssembly = 0.
                Str = Str & " AND tblSupplierInvoice.IsAssembly = " & Convert.ToByte(chkShowAll.Checked)
            End If
            If txtBatchFrom.Text <> String.Empty Then
                ' Val turns non-numeric text into 0, so such input still yields a valid numeric
                ' bound.
                Str = Str + " AND tblSupplierInvoice.batch_No  >= " & Val(txtBatchFrom.Text)
            End If
            If txtBatchTo.Text <> String.Empty Then
                Str = Str + " AND tblSupplierInvoice.batch_No  <= " & Val(txtBatchTo.Text)
            End If
            If txtInvNo.Text.Trim <> String.Empty Then
                ' Single quotes are doubled so the number stays inside the SQL literal, e.g. A'1
                ' becomes A''1.
                Str = Str + " AND tblSupplierInvoice.invoice_no  = '" & Replace(txtInvNo.Text.Trim, "'", "''") & "'"
            End If
            ' Unless Both is picked, optCash chooses between "Cash" and "Credit".
            If rdbBoth.Checked = False Then
                Str += " AND tblSupplierInvoice.payment_mode = '" & IIf(optCash.Checked, Utility.EnumSaleTransactionType.Cash.ToString, Utility.EnumSaleTransactionType.Credit.ToString) & "'"
            End If
            If chkLastClosing.Checked = False Then

                ' Compares only the date part (the first 11 characters of invoice_date), inclusive
                ' at both ends of the picked range.
                Str &= " AND  convert(datetime, convert(varchar , left(tblSupplierInvoice.invoice_date,11),102),102) between '" & dtpInvFrom.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpInvTo.Value.ToString("yyyy-MM-dd") & "'"

            End If
            dtAllRecords = (New DAL.GRNDAL).GetAll(Str)
            grdAllRecords.DataSource = dtAllRecords
            grdAllRecords.RetrieveStructure()

            ApplyGridSettings("")
            ' An empty result puts the form in New mode, otherwise Edit. Pending deleted IDs are
            ' cleared before security is reapplied for that mode.
            If grdAllRecords.RowCount = 0 Then
                Mode = EnumDataMode.[New]
            Else
                Mode = EnumDataMode.Edit
            End If
            strDeletedIds = ""
            ApplySecurity(Mode, "")
            grdAllRecords.Enabled = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
