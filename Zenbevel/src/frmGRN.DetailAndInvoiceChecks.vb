' Drives the detail grid and invoice header of frmGRN. ShowDetail copies the selected row of
' grdAllRecords into the header controls by column position, then loads that note's lines into
' grdDtlRecords and sets Mode and security from them. CalcInvAmt rebuilds the invoice amount,
' sales tax and total from the detail grid and the expense boxes. ZeroRate and CheckZeroQty scan
' grdDtlRecords by moving its current row, so they leave the grid positioned on the first line
' they flag. Form fields such as intPkId, Mode, strPreviousMode and blnShowDuplicateMsg are shared
' across these handlers.
Option Explicit On

Imports Janus.Windows.GridEX
Imports Utility.Utility
Imports DAL
Imports Model
Imports Utility

Partial Public Class frmGRN
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    Private Sub btnAddProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddProduct.Click
        Try
            Dim objMDIParent As MDIParent1

            ' Me.Parent is the MdiClient, and its Parent is the MDI container form. If the form is
            ' not hosted that way, the cast throws and the Catch shows the message.
            objMDIParent = CType(Me.Parent, MdiClient).Parent
            objMDIParent.ShowForm(frmDefProduct, False, False)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub grdDtlRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDtlRecords.SelectionChanged
        Try
            If grdDtlRecords.RowCount = 0 Then Exit Sub
            ' Keeps selection off the grid's total row by moving to the last row whenever the
            ' total row becomes current.
            If grdDtlRecords.GetRow.RowType = RowType.TotalRow Then
                grdDtlRecords.MoveLast()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlAddSupplier1_SupplierAdded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCtrlAddSupplier1.SupplierAdded
        Try
            Dim tblSuppliers As DataTable
            ' Rebinds from a Copy of the cached supplier table, so binding or changing the combo's
            ' rows never touches the cached DataTable.
            tblSuppliers = _
            CType(gObjMyAppHashTable(EnumHashTableKeyConstants.AllSuppliers.ToString), DataTable).Copy

            cboSupplierRecords.DisplayMember = "Supplier Name"
            cboSupplierRecords.ValueMember = "Supplier ID"
            cboSupplierRecords.DataSource = tblSuppliers

            Dim objCollection As New AutoCompleteStringCollection
            Dim objDataRow As DataRow

            For Each objDataRow In tblSuppliers.Rows
                ' Rows with Supplier ID 0 stay in cboSupplierRecords' list but are left out of the
                ' autocomplete names given to cboSupplier.
                If (objDataRow("Supplier ID") <> 0) Then
                    objCollection.Add(CType(objDataRow("Supplier Name"), String))
                End If
            Next

            cboSupplier.AutoCompleteCustomSource = objCollection
            If (cboSupplierRecords.Items.Count > 0) Then
                cboSupplierRecords.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replays each session row through the product-code control as if the code were typed, calling
    ''' its Validating handler with UsingForSessions on. Duplicate warnings stay off until the whole
    ''' loop ends.
    ''' </summary>
    Private Sub UiCtrlSessions1_GetUpdatedData(ByVal sender As Zenbevel.uiCtrlSessions) Handles UiCtrlSessions1.GetUpdatedData
        Try
            Dim objSessionTable As New DataTable
            objSessionTable = sender.TblUpdates
            If objSessionTable Is Nothing Then Exit Sub
            blnShowDuplicateMsg = False
            Dim objDataRow As DataRow
            For Each objDataRow In objSessionTable.Rows
                ' Prefixing "" turns a DBNull quantity into an empty string, which Val reads as 0.
                uiCtrlProductCode.SessionQty = Val("" & objDataRow("Quantity"))
                uiCtrlProductCode.Text = ""
                uiCtrlProductCode.txtProductCode.Text = objDataRow("ProductCode")
                uiCtrlProductCode.UsingForSessions = True
                uiCtrlProductCode.txtProductCode_Validating(uiCtrlProductCode.txtProductCode, Nothing)
                ' Resets quantity, code and session flag after each row, so the next row does not
                ' inherit them.
                uiCtrlProductCode.SessionQty = 0
                uiCtrlProductCode.txtProductCode.Text = ""
                uiCtrlProductCode.UsingForSessions = False
            Next
            uiCtrlProductCode.SessionQty = 0
            blnShowDuplicateMsg = True
            uiCtrlProductCode.txtProductCode.Text = ""
            ' Shows the control's pending Action message once, then clears it so it is not shown
            ' again.
            If sender.Action.Trim <> "" Then
                ShowInformationMessage(sender.Action)
                sender.Action = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Change Depending on App"

    Private Sub ShowDetail(Optional ByVal Condition As String = "")
        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls("")
                Exit Sub
            End If

            ' When tab 1 is selected, only a call with Condition "ButtonClick" goes on.
            ' Selection-change calls return here.
            If (Me.TabGRN.SelectedIndex = 1) And (Condition <> "ButtonClick") Then
                'manually avoid executing on tribox selectionchanged event
                Exit Sub
            End If
            ' Steps back one row when the total row is current, so the GetValue calls below read a
            ' real note.
            If grdAllRecords.GetRow().RowType = RowType.TotalRow Then
                grdAllRecords.Row -= 1
            End If
            ' Column 0 is the note key. It is kept in intPkId and handed to the session control at
            ' the end.
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(0).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(0).ToString))

            txtInvoiceNo.Tag = IIf(IsDBNull(grdAllRecords.GetValue(13).ToString), 0, Convert.ToInt32(Val(grdAllRecords.GetValue(13).ToString)))

            cboSupplier.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(5).ToString), "", grdAllRecords.GetValue(5))

            txtBatchNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(11).ToString), "", grdAllRecords.GetValue(11).ToString)
            txtBillNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(9).ToString), "", grdAllRecords.GetValue(9).ToString)
            dtpDate.Value = IIf(IsDBNull(grdAllRecords.GetValue(2).ToString), "", grdAllRecords.GetValue(2).ToString)
            ' PrevInvDate keeps the loaded invoice date alongside the picker value.
            PrevInvDate = IIf(IsDBNull(grdAllRecords.GetValue(2).ToString), "", grdAllRecords.GetValue(2).ToString)
            dtpBillDate.Value = IIf(IsDBNull(grdAllRecords.GetValue(10).ToString), "", grdAllRecords.GetValue(10).ToString)
            dtpDueDate.Value = IIf(IsDBNull(grdAllRecords.GetValue(8).ToString), "", grdAllRecords.GetValue(8).ToString)

            ' Column 7 equal to the Cash enum name selects cash, and any other text selects
            ' credit. strPreviousMode records which one was loaded.
            If Trim(Me.grdAllRecords.GetValue(7).ToString) = EnumSaleTransactionType.Cash.ToString Then
                rdoCash.Checked = True
                strPreviousMode = "Cash"
            Else
                rdoCredit.Checked = True
                strPreviousMode = "Credit"
            End If

            rdoCash.Enabled = True
            rdoCredit.Enabled = True


            txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(16).ToString), "", grdAllRecords.GetValue(16).ToString)
            txtInvoiceNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(1).ToString), "", grdAllRecords.GetValue(1).ToString)

            txtInvoiceAmount.Text = Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(6).ToString), "", grdAllRecords.GetValue(6).ToString)), 2)
            txtLoadingExpense.Text = Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(19).ToString), "", grdAllRecords.GetValue(19).ToString)), 2)
            txtFreightExpense.Text = Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(20).ToString), "", grdAllRecords.GetValue(20).ToString)), 2)
            txtOtherExpense.Text = Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(21).ToString), "", grdAllRecords.GetValue(21).ToString)), 2)
            txtAdjustmentAmount.Text = Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(12).ToString), "", grdAllRecords.GetValue(12).ToString)), 2)

            Dim dblTotal As Double
            dblTotal = Val(txtInvoiceAmount.Text) + Val(txtLoadingExpense.Text) + Val(txtFreightExpense.Text) + Val(txtOtherExpense.Text) _
                                + Val(txtAdjustmentAmount.Text)
            ' Works the tax percent back from the stored tax amount (column 15) over the pre-tax
            ' total. Example: 900 + 50 + 30 + 20 + 0 = 1000 with tax 170 gives 170 * 100 / 1000 =
            ' 17. A zero total gives 0 instead of dividing by zero.
            txtSalesTaxPercent.Text = Math.Round(IIf(dblTotal = 0, 0, (Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(15).ToString), "", grdAllRecords.GetValue(15).ToString)), 2) * (100 / dblTotal))), 2)
            txtSalesTax.Text = Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(15).ToString), "", grdAllRecords.GetValue(15).ToString)), 2)

            uiCtrlProductCode.ProductCode = String.Empty
            uiCtrlProductCode.Text = String.Empty

            cboPO.Value = IIf(IsDBNull(grdAllRecords.GetValue(17).ToString), gstrComboZeroIndexString, grdAllRecords.GetValue(17).ToString)
            ' An existing note's purchase order is shown but locked.
            cboPO.Enabled = False

            Dim objDT As DataTable

            ' Lines are fetched by shop and the batch number just placed in txtBatchNo (column
            ' 11), not by intPkId. RetrieveStructure then rebuilds the grid columns from the
            ' returned table.
            objDT = New GRNDAL().RetrieveRecord(gObjUserInfo.ShopInfo.ShopID, Val(txtBatchNo.Text), False)
            grdDtlRecords.DataSource = objDT
            grdDtlRecords.RetrieveStructure()
            ' Column 22 False makes the note editable. Any other value opens it view-only.
            Mode = IIf(grdAllRecords.GetValue(22) = False, EnumDataMode.Edit, EnumDataMode.View)
            chkPOHistory.Checked = False
            chkPOHistory.Enabled = False
            ApplyDetailGridSettings("")

            ' Security is applied only when the note has at least one line.
            If grdDtlRecords.RecordCount > 0 Then
                ApplySecurity(CType(Mode, EnumDataMode), "")
            End If

            ' A fresh SupplierInvoice carrying this note's id and shop points the session control
            ' at the loaded note.
            UiCtrlSessions1.SupplierInvoice = New Model.SupplierInvoice
            UiCtrlSessions1.SupplierInvoice.invoice_id = intPkId
            UiCtrlSessions1.SupplierInvoice.shop_id = gObjUserInfo.ShopInfo.ShopID
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True at the first detail line whose column 11 reads as zero or not a number, leaving
    ''' the grid's current row on that line.
    ''' </summary>
    Private Function ZeroRate() As Boolean
        Try
            If grdDtlRecords.RecordCount > 0 Then
                grdDtlRecords.MoveFirst()
            End If
            For incrJ As Integer = 0 To grdDtlRecords.RecordCount
                If Val(grdDtlRecords.GetValue(11)) = 0 Then
                    Return True
                End If
                grdDtlRecords.MoveNext()
            Next incrJ
            Return False
        Catch ex As Exception
            ' After the message, the function ends with the Boolean default False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Invoice amount is the sum of detail column 23, or empty when the grid has no rows. The base
    ''' is invoice + loading + freight + other + adjustment, tax is base * percent / 100 rounded to
    ''' gintAmountRound, and the total is base + tax.
    ''' </summary>
    Private Sub CalcInvAmt()
        Try
            If grdDtlRecords.RowCount > 0 Then
                txtInvoiceAmount.Text = Val(grdDtlRecords.GetTotal(grdDtlRecords.RootTable.Columns(23), AggregateFunction.Sum))
            Else
                txtInvoiceAmount.Text = ""
            End If
            Dim dblTotal As Double
            dblTotal = Val(txtInvoiceAmount.Text) + Val(txtLoadingExpense.Text) + Val(txtFreightExpense.Text) + Val(txtOtherExpense.Text) + Val(txtAdjustmentAmount.Text)
            ' Example: a base of 1000 at 17 percent gives tax 170.
            txtSalesTax.Text = Math.Round(dblTotal * (Val(txtSalesTaxPercent.Text) / 100), gintAmountRound)
            dblTotal = dblTotal + Val(txtSalesTax.Text)

            ' Built from the text boxes, including the rounded tax, so the total always equals the
            ' sum of the shown fields. With the example above that is 1170.
            txtTotalAmount.Text = Math.Round((Val(txtInvoiceAmount.Text) + Val(txtLoadingExpense.Text) + Val(txtFreightExpense.Text) + Val(txtOtherExpense.Text) + Val(txtAdjustmentAmount.Text) + Val(txtSalesTax.Text)), gintAmountRound)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns True at the first detail line whose pack quantity (column 22) is zero or not a
    ''' number, moving the grid's current row as ZeroRate does.
    ''' </summary>
    Private Function CheckZeroQty() As Boolean
        Try
            If grdDtlRecords.RecordCount > 0 Then
                grdDtlRecords.MoveFirst()
            End If
            For incrJ As Integer = 0 To grdDtlRecords.RecordCount - 1
                ' Prefixing "" turns DBNull into an empty string, so a missing quantity counts as
                ' zero.
                If Val("" & grdDtlRecords.GetValue(22)) = 0 Then
                    Return True
                End If
                grdDtlRecords.MoveNext()
            Next incrJ
            Return False
        Catch ex As Exception
            ' After the message, the function ends with the Boolean default False, which callers
            ' read as no zero quantity.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A new note takes the payment mode (cash or credit) of the supplier's last note at this shop.
    ''' </summary>
    Private Sub GetSupplierLastPaymentMode()
        Try
            ' Only a new note takes a default. Loaded notes keep the mode they were saved with.
            If Mode <> EnumDataMode.[New] Then Exit Sub
            ' Skips the first list entry and any non-numeric selected value before CInt runs.
            If cboSupplier.SelectedIndex <= 0 OrElse Not IsNumeric(cboSupplier.SelectedValue) Then Exit Sub
            Dim objParams() As SqlClient.SqlParameter = {SQLHelper.CreateParameter("@supplier_id", SqlDbType.Int, CInt(cboSupplier.SelectedValue)), _
                                                         SQLHelper.CreateParameter("@shop_id", SqlDbType.Int, gObjUserInfo.ShopInfo.ShopID)}
            ' Takes the newest note by invoice date, with invoice_id breaking ties, and ignores
            ' rows whose invoice_no is 'ClosingInv'.
            Dim objMode As Object = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, "SELECT TOP 1 payment_mode FROM tblSupplierInvoice WHERE supplier_id = @supplier_id AND shop_id = @shop_id AND invoice_no <> 'ClosingInv' ORDER BY invoice_date DESC, invoice_id DESC", objParams)
            ' With no earlier note, the radio buttons are left as they are.
            If objMode Is Nothing OrElse IsDBNull(objMode) Then Exit Sub
            ' Uses the same rule as ShowDetail: the Cash enum name selects cash, and anything else
            ' selects credit.
            If Trim(objMode.ToString) = EnumSaleTransactionType.Cash.ToString Then
                rdoCash.Checked = True
            Else
                rdoCredit.Checked = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
