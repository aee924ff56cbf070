' Builds or breaks down an assembled product from its component items at the current shop.
' Choosing an assembly in the combo loads its components into the grid, where a Total Qty column
' is an expression of the per-assembly quantity times the quantity box. The Create and Dismantle
' buttons set IsCreate and call Save, which runs IsValidate. IsValidate checks configuration,
' input and stock, then calls FillModel to build a purchase-return model and a goods-receive
' model, with detail lines from FillDetail and FillGRNDetail. Both models go to
' ProductAssemblyCreationDismantlingDAL.Add together: creation takes components out and receives
' the assembly, and dismantling does the reverse.
#Region " Imports "

Imports DAL
Imports DAL.CommonDAL
Imports Utility
Imports Utility.Utility
Imports Utility.ModUtlGlobalFunctions
Imports System.Text
Imports System.Windows.Forms

#End Region

Public Class frmProductAssemblyCreationDismantling
    Implements IGeneral
    ''' <summary>
    ''' Security list for this form, keyed by control name. ApplySecurity treats a missing key as
    ''' "not permitted", so it must be loaded before ReSetControls runs.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Outgoing side of the transaction, built by FillModel and passed to the DAL by Save. It is
    ''' set to Nothing when FillModel fails, and again after every click routed through
    ''' btnSave_Click.
    ''' </summary>
    Dim mobjModelPR As Model.SuppPurchaseReturn
    ''' <summary>
    ''' Incoming side of the transaction, built together with mobjModelPR by FillModel. IsValidate
    ''' fails if either model is Nothing after FillModel.
    ''' </summary>
    Dim mobjModelGRN As Model.SupplierInvoice
    Dim intPkId As Integer
    Private Mode As Integer
    ''' <summary>
    ''' Chooses the direction of the whole operation. The Create and Dismantle handlers set it just
    ''' before Save. IsValidate, FillDetail and FillGRNDetail each branch on it, so it must not
    ''' change between validation and model building.
    ''' </summary>
    Private IsCreate As Boolean = True
    Private IsReplicated As Boolean

    ''' <summary>
    ''' Ordinal positions of grid columns, used as indexes into the grid. They must match the column
    ''' order returned by LoadAssembly with the appended Total Qty column, which lands at index 5.
    ''' </summary>
    Private Enum EnumGrid
        ProductItemID
        SrNo
        Code
        Name
        Qty
        TotalQty
    End Enum

#Region " Methods Implemented By Interfaces "

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    '''
    ''' Fill Combos
    ''' 
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        Try
            ' The combo's value is the product item id, and its text is the Product expression
            ' column added below.
            cmbCode.ValueMember = "ProductItemID"
            cmbCode.DisplayMember = "Product"
            Dim dr As DataRow
            Dim dt As DataTable = (New DAL.ProductAssemblyCreationDismantlingDAL).GetAssemblyProducts()
            ' A placeholder row with id 0 is inserted at position 0. Index 0 then means "nothing
            ' chosen", which IsValidate, ReSetControls and cmbCode_SelectedIndexChanged all rely
            ' on.
            dr = dt.NewRow
            dr(0) = 0   '''ProductItemID
            dr(1) = gstrComboZeroIndexString
            dr(2) = String.Empty
            dt.Rows.InsertAt(dr, 0)
            ' Computed column that displays each product as its name followed by its code in
            ' parentheses. It is added after the placeholder row, so that row is formatted the
            ' same way.
            dt.Columns.Add("Product", GetType(String), "Name + ' (' + Code + ')'")
            cmbCode.DataSource = dt
            ' DropDown with list-item autocomplete lets the user type part of a product and have
            ' it completed from the loaded rows.
            cmbCode.DropDownStyle = ComboBoxStyle.DropDown
            cmbCode.AutoCompleteSource = AutoCompleteSource.ListItems
            cmbCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '''
    ''' Get All Records
    ''' 
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
    End Sub

    ''' 
    ''' Apply Grid Settings
    ''' 
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try
            With Me.grdAllRecords
                ' The ProductItemID column is hidden. It is still read by the stock checks
                ' and the detail builders.
                .RootTable.Columns(EnumGrid.ProductItemID).FormatString = ""
                ' The ProductItemID column is hidden but stays in the table, because the stock
                ' checks and the detail builders read it.
                .RootTable.Columns(EnumGrid.ProductItemID).Visible = False
                ' Sorting is turned off, so rows stay in the order LoadAssembly returned them.
                .AutomaticSort = False
                ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, Me.grdAllRecords, "")

                ''''Qty
                .RootTable.Columns(EnumGrid.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .RootTable.Columns(EnumGrid.Qty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                ' The format follows the quantity rounding setting. For example, gintQtyRound = 2
                ' gives "###,###,##0.00", and 0 gives whole numbers with thousands separators.
                .RootTable.Columns(EnumGrid.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .RootTable.Columns(EnumGrid.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                ''''Total Qty
                .RootTable.Columns(EnumGrid.TotalQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                .RootTable.Columns(EnumGrid.TotalQty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .RootTable.Columns(EnumGrid.TotalQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .RootTable.Columns(EnumGrid.TotalQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                Dim dtInvoice As DataTable = .DataSource
                ' Total Qty is a DataTable expression that multiplies the Qty column by the
                ' literal text of txtQty. With Qty 2 and a quantity box of 3, the expression is
                ' "Qty * 3" and the row shows 6. The expression is rebuilt here whenever the grid
                ' is re-bound.
                dtInvoice.Columns(5).Expression = dtInvoice.Columns(4).ColumnName & " * " & txtQty.Text
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' 
    ''' Set Configuration Base Setting
    ''' 
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' 
    ''' Set Navigation Buttons
    ''' 
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            Select Case mode
                Case EnumDataMode.New
                    ' In New mode all four navigation buttons are disabled. ApplySecurity always
                    ' calls this with New.
                    btnFirst.Enabled = False
                    btnPrevious.Enabled = False
                    btnNext.Enabled = False
                    btnLast.Enabled = False
                Case EnumDataMode.GetAllRecord
                    btnFirst.Enabled = True
                    btnPrevious.Enabled = True
                    btnNext.Enabled = True
                    btnLast.Enabled = True
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' 
    ''' ReSet Controls
    ''' 
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try
            ' Returns the form to its blank state. Setting the combo to the placeholder row raises
            ' SelectedIndexChanged when the index actually changes, which clears the grid.
            intPkId = 0
            txtName.Text = String.Empty
            cmbCode.SelectedIndex = 0
            ' Default quantity of one assembly. txtQty_Validated also falls back to 1 for blank or
            ' zero input.
            txtQty.Text = 1
            cmbCode.Focus()
            ' Re-applies button permissions, so Create and Dismantle are re-evaluated after every
            ' reset and after each successful save.
            ApplySecurity(Utility.Utility.EnumDataMode.AddNewRecord)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' 
    ''' Apply Security
    ''' 
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            ' Every action button starts disabled. In this method only Create and Dismantle can be
            ' switched back on below.
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            btnCreate.Enabled = False
            btnDismantle.Enabled = False
            ' Decrypted configuration value, compared with 1 in the check just below.
            Dim strBuilder As String = Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f")

            If gObjUserInfo.ShopInfo.ShopID <> 0 Then
                If gObjUserInfo.GroupInfo.GroupType = 1 AndAlso strBuilder <> 1 Then
                    If Not Utility.Utility.IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) Then
                        btnCreate.Enabled = False
                        btnDismantle.Enabled = False
                    End If
                End If
            End If

            ' Create is enabled only when the security list contains it and the user is not in
            ' group type 1 or 2 at a shop that IsNonReplicatedShop reports as replicated.
            If mobjControlList("btnCreate") Is Nothing Then
                btnCreate.Enabled = False
            Else
                If Utility.Utility.IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) = False And (gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2) Then  '' Administrator
                    btnCreate.Enabled = False
                Else
                    btnCreate.Enabled = True
                End If
            End If
            ' Dismantle follows the same rule as Create, checked against its own security entry.
            If mobjControlList("btnDismantle") Is Nothing Then
                btnDismantle.Enabled = False
            Else
                If Utility.Utility.IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) = False And (gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2) Then  '' Administrator
                    btnDismantle.Enabled = False
                Else
                    btnDismantle.Enabled = True
                End If
            End If

            SetNavigationButtons(Utility.Utility.EnumDataMode.New)

            ' The grid bar's export and print buttons are turned off only when they are missing
            ' from the security list. Otherwise they keep their current state.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' 
    ''' Validate
    ''' 
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            '' Verify that the Supplier that supplies the Assembly Products is set in the configuration
            Dim AssemblySupplierID As Integer

            ' The assembly supplier id is required on both models. A missing, non-numeric or zero
            ' configuration value gives the same message, because the conversion failure is caught
            ' here.
            Try
                AssemblySupplierID = CInt(GetSystemConfigurationValue("AssemblySupplierID"))
                If AssemblySupplierID = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgAssemblySupplierValidation"))
                    Return False
                End If
            Catch ex As Exception
                ShowValidationMessage(GetMessageString("gMsgAssemblySupplierValidation"))
                Return False
            End Try


            ' Index 0 is the placeholder row, so no assembly has been chosen.
            If cmbCode.SelectedIndex = 0 Then
                ShowValidationMessage(GetMessageString("gMsgProductCodeValidation")) '"Code is required."
                cmbCode.Focus()
                Return False
            End If
            ' A blank quantity is allowed through here, but a non-blank one must parse as a
            ' number.
            If txtQty.Text.Trim <> String.Empty Then
                Try
                    Double.Parse(txtQty.Text.Trim)
                Catch ex As Exception
                    ShowValidationMessage(GetMessageString("gMsgInvalidValue"))
                    txtQty.Focus()
                    Return False
                End Try
            End If
            ' No component rows means either no assembly is loaded or the assembly has no
            ' components.
            If grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgAssemblyItemValidation"))
                Return False
            End If

            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
                ''''Set focus on the form...
                For Each frm As Form In Application.OpenForms
                    If frm.Name = MDIParent1.Name Then
                        CType(frm, MDIParent1).ddlShop.Focus()
                    End If
                Next
                Return False
            End If
            ''''check SKU Available or Not

            If IsCreate Then
                Dim InsufficientQty As StringBuilder = New StringBuilder

                For Each row As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows
                    Dim AvailableQty As Double = ProductItemDAL.GetCurrentSKUStock(gObjUserInfo.ShopInfo.ShopID, CLng(row.Cells(EnumGrid.ProductItemID).Text))
                    If AvailableQty <= 0 Then
                        InsufficientQty.AppendLine(GetMessageString("gMsgReqQtyNotAvailableAtShop") & " (" & row.Cells(EnumGrid.Code).Text & ")")
                    Else
                        If AvailableQty < (row.Cells(EnumGrid.Qty).Value * Val(txtQty.Text)) Then
                            InsufficientQty.AppendLine(GetMessageString("gMsgReqQtyNotAvailableAtShop") & " (" & row.Cells(EnumGrid.Code).Text & ")")
                        End If
                    End If
                Next

                ' Shortages do not block the save. They are gathered into one message, and the
                ' user may choose to continue; the default button is No.
                If InsufficientQty.Length > 0 Then
                    InsufficientQty.AppendLine("")
                    InsufficientQty.AppendLine("Do you want to continue?")
                    If ShowConfirmationMessage(InsufficientQty.ToString, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Return False
                    End If
                End If

            Else
                ' Dismantling consumes the assembled product itself, so only its stock is compared
                ' with the quantity box.
                Dim AvailableQty As Double = ProductItemDAL.GetCurrentSKUStock(gObjUserInfo.ShopInfo.ShopID, CLng(cmbCode.SelectedValue))
                ''''check SKU Available or Not
                If AvailableQty <= 0 Then

                    If ShowConfirmationMessage(GetMessageString("gMsgQtyNoAvailValidation") & vbCrLf & "Do you want to continue?", MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        txtQty.Focus()
                        txtQty.Select(0, txtQty.Text.Length)
                        Return False
                    End If
                Else
                    If AvailableQty < CDbl(txtQty.Text) Then

                        If ShowConfirmationMessage(GetMessageString("gMsgQtyNoAvailValidation") & vbCrLf & "Do you want to continue?", MessageBoxDefaultButton.Button2) = DialogResult.No Then

                            txtQty.Focus()
                            txtQty.Select(0, txtQty.Text.Length)
                            Return False
                        End If
                    End If
                End If
            End If
            ' The models are built at the end of validation. FillModel reports its own errors and
            ' leaves both models Nothing, which the next line turns into a failed validation.
            FillModel()
            If mobjModelPR Is Nothing OrElse mobjModelGRN Is Nothing Then Return False
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' 
    ''' Fill Model
    '''
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
        ' Creates the return model and the goods-receive model for the current shop and direction,
        ' and derives an adjustment amount from the gap between their totals.
        Dim dt As New DataTable
        Dim dtAdjustment As DataTable
        Dim dtPurchaseReturn As New DataTable
        dtAdjustment = New DataTable
        Try
            Me.mobjModelPR = New Model.SuppPurchaseReturn
            With Me.mobjModelPR
                ''Fill the Basic Fields
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                .return_id = 0
                .invoice_id = CStr(0)
                .IsAssembly = True
                ' The return side is numbered from the assembly-transaction batch sequence.
                .return_batchno = GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, EnumTransactionType.AssemblyTransaction, Nothing)
                ' The document number is "AS" plus the next assembly invoice number.
                .return_no = "AS" & GetNextAssemblyInvoiceNo(gObjUserInfo.ShopInfo.ShopID)
                ' The return keeps the full server date and time, and FillDetail copies it onto
                ' each of its lines.
                .return_date = CBOCollectionDAL.GetServerDateTime
                .prev_return_date = CBOCollectionDAL.GetServerDateTime.Date
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                .supplier_id = GetSystemConfigurationValue("AssemblySupplierID")
                .batch_type = EnumTransactionType.AssemblyTransaction.ToString
                .comments = String.Empty
                ' The grid's bound table supplies the component rows for the detail lines.
                dt = CType(grdAllRecords.DataSource, DataTable)

                FillDetail(Me.mobjModelPR, dt, "New")
                ' The total is computed after the detail lines exist, because it is calculated
                ' from them by the model.
                .return_amount = .CalculateReturnAmount()

            End With


            Me.mobjModelGRN = New Model.SupplierInvoice
            With Me.mobjModelGRN
                ' Fill Invoice Master
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                .invoice_id = CommonDAL.GetInvoiceID(gObjUserInfo.ShopInfo.ShopID)
                ' The goods-receive batch is one past the next goods-receive batch number.
                .batch_no = GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, EnumTransactionType.GoodsReceiveNote, Nothing) + 1
                ' Because + binds tighter than &, this is "AS" followed by the number plus one.
                ' When GetNextAssemblyInvoiceNo returns 57 on both calls, the return is AS57 and
                ' the invoice is AS58.
                .invoice_no = "AS" & GetNextAssemblyInvoiceNo(gObjUserInfo.ShopInfo.ShopID) + 1
                .invoice_date = CBOCollectionDAL.GetServerDateTime.Date
                .prev_invoice_date = CBOCollectionDAL.GetServerDateTime.Date
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                .supplier_id = GetSystemConfigurationValue("AssemblySupplierID")
                ' Recorded as a cash receipt with no bill, tax, purchase order or extra expenses,
                ' with all dates set from the server date.
                .payment_mode = EnumSaleTransactionType.Cash.ToString
                .due_date = CBOCollectionDAL.GetServerDateTime.Date
                .bill_no = String.Empty
                .batch_type = EnumTransactionType.GoodsReceiveNote.ToString
                .bill_date = CBOCollectionDAL.GetServerDateTime.Date.Date
                .IsAssembly = True
                .po_id = 0
                .sales_tax = 0
                .GRN_Comment = String.Empty
                .transaction_time = CBOCollectionDAL.GetServerDateTime
                .LoadingExp = 0
                .FreightExp = 0
                .OtherExp = 0
                .pos_code = gObjUserInfo.POSCode
                dt = CType(grdAllRecords.DataSource, DataTable)
                FillGRNDetail(Me.mobjModelGRN, dt, "New")
                ' The total is computed from the lines added by FillGRNDetail, and the same value
                ' becomes total_amount.
                .invoice_amount = .CalculateInvoiceAmount()
                .total_amount = .invoice_amount
            End With

            ' The adjustment balances the invoice amount against the negated return amount,
            ' rounded to gintAmountRound. With invoice 1000 and return_amount -800, the first
            ' branch gives (1000 - 800) × -1 = -200. With invoice 700 and return_amount -800, the
            ' second branch gives 800 - 700 = 100. When the two are equal, neither branch sets the
            ' adjustment.
            If mobjModelGRN.invoice_amount > mobjModelPR.return_amount * -1 Then
                ''Default +ve
                mobjModelGRN.adjustment_amount = FormatNumber(((mobjModelGRN.invoice_amount - (mobjModelPR.return_amount * -1)) * -1), gintAmountRound, TriState.False, TriState.True, TriState.UseDefault)
            ElseIf mobjModelGRN.invoice_amount < (mobjModelPR.return_amount * -1) Then
                ''If DefalutAdjustment is-ve then it should -ve OtherWise it's +ve
                mobjModelGRN.adjustment_amount = FormatNumber(mobjModelPR.return_amount * -1 - mobjModelGRN.invoice_amount, gintAmountRound, TriState.False, TriState.True, TriState.UseDefault)
            End If
        Catch ex As Exception
            ' Any failure while building is shown to the user, and both models are cleared, so
            ' IsValidate returns False and Save does nothing.
            ShowErrorMessage(ex.Message)
            Me.mobjModelPR = Nothing
            Me.mobjModelGRN = Nothing
        End Try
    End Sub

    ''' 
    ''' Save
    ''' 
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save


        Try
            Dim result As DialogResult = DialogResult.Yes
            ' Validation also builds the models, so nothing is written unless both were created.
            If IsValidate(Utility.Utility.EnumDataMode.New) Then
                ' When save confirmations are turned off, result stays Yes and the save goes ahead
                ' without a prompt. The prompt text depends on IsCreate.
                If gblnShowSaveConfirmationMessages Then
                    result = ShowConfirmationMessage(IIf(IsCreate = True, GetMessageString("gMsgAssemblyCrConfir"), GetMessageString("gMsgAssemblyDismentalConfir")), MessageBoxDefaultButton.Button1)
                End If
                If result = DialogResult.Yes Then
                    Dim objProductAssemblyCreationDismantling As New DAL.ProductAssemblyCreationDismantlingDAL
                    ' Both models go to the DAL in one call. The form is reset only when Add
                    ' reports success.
                    If objProductAssemblyCreationDismantling.Add(Me.mobjModelPR, Me.mobjModelGRN) = True Then
                        ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' 
    ''' Update
    ''' 
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

    ''' 
    ''' Delete
    ''' 
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

#End Region

#Region "Event"

    Private Sub frmDefCity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The security list is loaded first, because ReSetControls calls ApplySecurity, which
            ' reads it. The combo is filled before the reset, because the reset selects index 0.
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.FillCombos()
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefCity_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Shows the main window's shop selector whenever this form is activated, and sends the
        ' user to it if no shop is chosen.
        SetShopComboOnMDI(True)
        If gObjUserInfo.ShopInfo.ShopID = 0 Then
            ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
            CType(MdiParent, MDIParent1).ddlShop.Visible = True
            CType(MdiParent, MDIParent1).ddlShop.Focus()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves every standard toolbar button and dispatches on the sender's name. The
    ''' Finally block clears the return model after each click.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = Me.btnNew.Name Then
                Me.ReSetControls()
            ElseIf btn.Name = Me.btnSave.Name Then
                Save()
            ElseIf btn.Name = Me.btnUpdate.Name Then
                Update()
            ElseIf btn.Name = Me.btnDelete.Name Then
                Delete()
            ElseIf btn.Name = Me.btnCancel.Name Then
                ApplySecurity(Utility.Utility.EnumDataMode.GetAllRecord)
            ElseIf btn.Name = Me.btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.mobjModelPR = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row for the navigation buttons. Any exception is swallowed by the
    ''' empty Catch.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnNext.Click, btnPrevious.Click, btnFirst.Click
        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btn.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btn.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btn.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Keyboard shortcuts mirror the buttons and act only when the matching button is
            ' enabled.
            If e.Control And e.KeyCode = Keys.S Then
                If Me.btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If Me.btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If Me.btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If Me.btnNew.Enabled = True Then
                    Me.ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then

            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Get product
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub txtProduct_GetProduct(ByVal sender As uiCtrlProductCode)
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Combobox SelectedIndexChanged event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCode.SelectedIndexChanged
        Try
            ' Index 0 is the placeholder row. Any real product loads its component list.
            If cmbCode.SelectedIndex > 0 Then
                txtName.Text = CType(cmbCode.SelectedItem, DataRowView).Item("Name")
                ' Loads the chosen assembly's component rows, keyed by the product item id from
                ' the combo value.
                Dim dt As DataTable = (New DAL.ProductAssemblyCreationDismantlingDAL).LoadAssembly(CLng(cmbCode.SelectedValue))
                ' Added at the end of the table so it sits at EnumGrid.TotalQty, index 5. Its
                ' expression is set by ApplyGridSettings.
                dt.Columns.Add("Total Qty", GetType(Double))
                grdAllRecords.DataSource = dt
                ' RetrieveStructure rebuilds the grid columns from the table, so the grid settings
                ' must be applied afterwards.
                grdAllRecords.RetrieveStructure()

                ApplyGridSettings()
                ' CInt fails on fractional text, and that error is shown by the Catch below.
                CalculateTotal(CInt(txtQty.Text))
            Else
                txtName.Text = String.Empty
                ' Unbinding the grid leaves RecordCount at 0, so IsValidate will not pass until an
                ' assembly is chosen.
                grdAllRecords.DataSource = Nothing
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Re-points the Total Qty expression at the current quantity box text and refreshes the grid.
    ''' It does nothing when no assembly is bound.
    ''' </summary>
    Private Sub CalculateTotal(ByVal intQty As Integer)
        Try
            Dim dtInvoice As DataTable = grdAllRecords.DataSource
            If dtInvoice Is Nothing Then Exit Sub
            dtInvoice.Columns(5).Expression = dtInvoice.Columns(4).ColumnName & " * " & txtQty.Text
            ' Refetch makes the grid show the recalculated expression values and totals.
            grdAllRecords.Refetch()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Try
            ' Marks the operation as creation before Save, so validation and both detail builders
            ' take the creation branches.
            IsCreate = True
            Save()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the outgoing inventory lines to the return model. Creation adds one negative line per
    ''' component row; dismantling adds a single negative line for the assembled product. RowState
    ''' is copied onto each line.
    ''' </summary>
    Public Sub FillDetail(ByRef mObjModel As Model.SuppPurchaseReturn, ByVal dtSet As System.Data.DataTable, ByVal RowState As String)
        Dim intRows As Integer
        Dim dv As DataView
        Dim strSql As String
        Dim PriceAverage As Double
        Dim dvAverage As DataView

        Dim AssemblyPriceAverage As Double
        Dim strSqlAverage As String
        Try
            With mObjModel
                If IsCreate Then

                    For intRows = 0 To dtSet.Rows.Count - 1
                        .ProInv = New Model.ProductionInventory
                        .ProInv.transaction_date = .return_date
                        .ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID
                        .ProInv.Product_Item_ID = Convert.ToInt32(dtSet.Rows(intRows).Item(0))
                        ' Component quantity per assembly times the number of assemblies, rounded
                        ' and negated. For example, Qty 2 with 3 assemblies and gintQtyRound 0
                        ' gives -6. Val reads unparsable text as 0.
                        .ProInv.transfer_quantity = Math.Round(Val(dtSet.Rows(intRows).Item(4)) * Val(txtQty.Text), gintQtyRound) * -1

                        .ProInv.comments = String.Empty
                        .ProInv.Batch_No = .return_batchno
                        .ProInv.batch_type = EnumTransactionType.AssemblyTransaction.ToString
                        ' Looks up the item in the cached price setup table. When no row matches,
                        ' price keeps whatever the new ProductionInventory holds.
                        dv = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.HashPriceSetup.ToString), DataTable), "[Product Item ID] = " & .ProInv.Product_Item_ID, "")
                        strSql = String.Empty
                        If CBool(GetSystemConfigurationValue("is_weighted_price")) = True Then
                            ' With weighted pricing on, rows are taken from goods-receive and
                            ' assembly batches for the item in descending id order, so the first
                            ' value returned is the unit price on the newest such row.
                            strSql = "SELECT     MAX(ISNULL(Product_Unit_Price, 0)) AS Product_Unit_Price   FROM         tblProductionInventory WHERE     (Product_Item_ID = @ProductItemID) AND (batch_type IN ('" & EnumTransactionType.GoodsReceiveNote.ToString & "', '" & EnumTransactionType.AssemblyTransaction.ToString & "')) GROUP BY production_inventory_id ORDER BY production_inventory_id DESC"
                            PriceAverage = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProductItemID", .ProInv.Product_Item_ID)}), Double)
                        End If
                        ' A zero price, whether from weighted pricing being off or from a zero or
                        ' missing unit price, falls back to the item's average cost price.
                        If PriceAverage = 0 Then
                            strSql = "SELECT     Avg_Cost_Price  FROM         tblProductItem WHERE     (Product_Item_ID = @ProductItemID)  "
                            PriceAverage = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProductItemID", .ProInv.Product_Item_ID)}), Double)
                        End If
                        .ProInv.Product_Unit_Price = Math.Round(PriceAverage, gintAmountRound)
                        .ProInv.product_ref_no = String.Empty
                        .ProInv.expiry_date = Nothing
                        .ProInv.Purchase_factor = 1
                        If dv.Count > 0 Then
                            .ProInv.price = Math.Round(IIf(IsDBNull(dv(0).Item("Price")), 0, dv(0).Item("Price")), gintAmountRound)
                        End If
                        .ProInv.pro_Weight = 0
                        .ProInv.RowState = RowState
                        .lstProInventory.Add(.ProInv)
                        ' Reset per row so the next component is not priced with this one's value
                        ' when weighted pricing is off.
                        PriceAverage = 0
                    Next
                Else
                    .ProInv = New Model.ProductionInventory
                    .ProInv.transaction_date = .return_date
                    .ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID
                    .ProInv.Product_Item_ID = cmbCode.SelectedValue
                    ' Dismantling takes the quantity box straight out of the assembled product's
                    ' stock, negated, without qty rounding.
                    .ProInv.transfer_quantity = Val(txtQty.Text) * -1


                    .ProInv.comments = String.Empty
                    .ProInv.Batch_No = .return_batchno
                    .ProInv.batch_type = EnumTransactionType.AssemblyTransaction.ToString
                    dvAverage = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.HashPriceSetup.ToString), DataTable), "[Product Item ID] = " & .ProInv.Product_Item_ID, "")
                    strSqlAverage = String.Empty
                    If CBool(GetSystemConfigurationValue("is_weighted_price")) = True Then
                        strSqlAverage = "SELECT     MAX(ISNULL(Product_Unit_Price, 0)) AS Product_Unit_Price   FROM         tblProductionInventory WHERE     (Product_Item_ID = @ProductItemID) AND (batch_type IN ('" & EnumTransactionType.GoodsReceiveNote.ToString & "', '" & EnumTransactionType.AssemblyTransaction.ToString & "')) GROUP BY production_inventory_id ORDER BY production_inventory_id DESC"
                        AssemblyPriceAverage = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSqlAverage, New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProductItemID", .ProInv.Product_Item_ID)}), Double)
                    End If
                    ' Pricing for the assembled product uses the same weighted-then-average-cost
                    ' rule as the components above.
                    If AssemblyPriceAverage = 0 Then
                        strSqlAverage = "SELECT     Avg_Cost_Price  FROM         tblProductItem WHERE     (Product_Item_ID = @ProductItemID)  "
                        AssemblyPriceAverage = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSqlAverage, New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProductItemID", .ProInv.Product_Item_ID)}), Double)
                    End If
                    .ProInv.Product_Unit_Price = Math.Round(AssemblyPriceAverage, gintAmountRound)
                    .ProInv.product_ref_no = String.Empty
                    .ProInv.expiry_date = Nothing
                    .ProInv.Purchase_factor = 1
                    If dvAverage.Count > 0 Then
                        .ProInv.price = Math.Round(IIf(IsDBNull(dvAverage(0).Item("Price")), 0, dvAverage(0).Item("Price")), gintAmountRound)
                    End If
                    .ProInv.pro_Weight = 0
                    .ProInv.RowState = RowState
                    .lstProInventory.Add(.ProInv)

                End If



            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Adds the incoming inventory lines to the goods-receive model, the mirror of FillDetail.
    ''' Creation receives the assembled product once; dismantling receives every component. All
    ''' lines are positive and priced at the item's average cost.
    ''' </summary>
    Public Sub FillGRNDetail(ByRef mObjModel As Model.SupplierInvoice, ByVal dtSet As System.Data.DataTable, ByVal RowState As String)
        Dim intRows As Integer
        Dim PriceAverage As Double
        Dim strSql As String
        Dim dvAverage As DataView
        Dim dv As DataView
        Try
            With mObjModel


                If IsCreate Then
                    .ProInv = New Model.ProductionInventory
                    ' Unlike the return lines, goods-receive lines carry the server date without
                    ' the time.
                    .ProInv.transaction_date = CBOCollectionDAL.GetServerDateTime.Date
                    .ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID
                    .ProInv.Product_Item_ID = CInt(cmbCode.SelectedValue)
                    ' Received quantity equals the number of assemblies, rounded to gintQtyRound,
                    ' and is repeated in Purchase_qty below.
                    .ProInv.transfer_quantity = Math.Round(Val(txtQty.Text), gintQtyRound)

                    .ProInv.comments = String.Empty
                    .ProInv.Batch_No = .batch_no
                    .ProInv.batch_type = EnumTransactionType.GoodsReceiveNote.ToString

                    ' The receive side always uses Avg_Cost_Price as both the unit and gross
                    ' price, whatever the weighted-price setting.
                    strSql = "SELECT     Avg_Cost_Price  FROM         tblProductItem WHERE     (Product_Item_ID = @ProductItemID)  "
                    PriceAverage = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProductItemID", .ProInv.Product_Item_ID)}), Double)
                    .ProInv.Product_Unit_Price = Math.Round(PriceAverage, gintAmountRound)
                    .ProInv.Gross_Unit_Price = Math.Round(PriceAverage, gintAmountRound)
                    .ProInv.product_ref_no = String.Empty
                    .ProInv.Product_distcount = 0.0
                    .ProInv.Product_Sampling = 0.0
                    .ProInv.Product_scheme = 0.0
                    .ProInv.product_batch_no = .batch_no
                    .ProInv.Purchase_qty = Math.Round(Val(txtQty.Text), gintQtyRound)
                    .ProInv.Purchase_Unit = String.Empty
                    .ProInv.Purchase_factor = 1
                    .ProInv.Sale_Tax = 0.0
                    .ProInv.Product_Discount_amount = 0.0
                    .ProInv.Sale_Tax_Amount = 0.0
                    .ProInv.Tax_At_Retail_Price = 0.0

                    dv = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.HashPriceSetup.ToString), DataTable), "[Product Item ID] = " & .ProInv.Product_Item_ID, "")
                    If dv.Count > 0 Then
                        .ProInv.price = Math.Round(IIf(IsDBNull(dv(0).Item("Price")), 0, dv(0).Item("Price")), gintAmountRound)
                    End If
                    ' N_Rate mirrors the price from price setup, or the model's default when the
                    ' item has no setup row.
                    .ProInv.N_Rate = .ProInv.price
                    .ProInv.pro_Weight = 0
                    .ProInv.RowState = RowState

                    .lstProInventory.Add(.ProInv)

                Else
                    ' Dismantling receives each component back. For example, Qty 2 with 3
                    ' assemblies gives +6.
                    For intRows = 0 To dtSet.Rows.Count - 1
                        .ProInv = New Model.ProductionInventory
                        .ProInv.transaction_date = CBOCollectionDAL.GetServerDateTime.Date
                        .ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID
                        .ProInv.Product_Item_ID = Convert.ToInt32(dtSet.Rows(intRows).Item(0))
                        .ProInv.transfer_quantity = Math.Round(Val(dtSet.Rows(intRows).Item(4)) * Val(txtQty.Text), gintQtyRound)

                        .ProInv.comments = String.Empty
                        .ProInv.Batch_No = .batch_no
                        .ProInv.batch_type = EnumTransactionType.GoodsReceiveNote.ToString

                        strSql = "SELECT     Avg_Cost_Price  FROM         tblProductItem WHERE     (Product_Item_ID = @ProductItemID)  "
                        PriceAverage = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProductItemID", .ProInv.Product_Item_ID)}), Double)
                        .ProInv.Product_Unit_Price = Math.Round(PriceAverage, gintAmountRound)
                        .ProInv.Gross_Unit_Price = Math.Round(PriceAverage, gintAmountRound)
                        .ProInv.product_ref_no = String.Empty
                        .ProInv.Product_distcount = 0.0
                        .ProInv.Product_Sampling = 0.0
                        .ProInv.Product_scheme = 0.0
                        .ProInv.product_batch_no = .batch_no
                        .ProInv.Purchase_qty = Math.Round(Val(dtSet.Rows(intRows).Item(4)) * Val(txtQty.Text), gintQtyRound)
                        .ProInv.Purchase_Unit = String.Empty
                        .ProInv.Purchase_factor = 1
                        .ProInv.Sale_Tax = 0.0
                        .ProInv.Product_Discount_amount = 0.0
                        .ProInv.Sale_Tax_Amount = 0.0
                        .ProInv.Tax_At_Retail_Price = 0.0

                        dvAverage = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.HashPriceSetup.ToString), DataTable), "[Product Item ID] = " & .ProInv.Product_Item_ID, "")
                        If dvAverage.Count > 0 Then
                            .ProInv.price = Math.Round(IIf(IsDBNull(dvAverage(0).Item("Price")), 0, dvAverage(0).Item("Price")), gintAmountRound)
                        End If

                        .ProInv.N_Rate = .ProInv.price
                        .ProInv.pro_Weight = 0
                        .ProInv.RowState = RowState
                        .lstProInventory.Add(.ProInv)
                    Next
                End If
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btnDismantle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDismantle.Click
        ' Marks the operation as dismantling before Save, which reverses the direction of both
        ' detail builders.
        IsCreate = False
        Save()
    End Sub

    Private Sub txtQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.Validated
        Dim intQty As Integer
        Try
            Try
                ' A blank or zero quantity becomes 1. Non-numeric text makes CDbl throw, and the
                ' inner Catch shows the message.
                If txtQty.Text.Trim = String.Empty OrElse CDbl(txtQty.Text.Trim) = 0 Then
                    txtQty.Text = 1
                End If
                ' Integer.Parse rejects fractional text such as 2.5. The message is shown and
                ' focus returns to the box, and the total is then recalculated from whatever text
                ' the box holds.
                intQty = Integer.Parse(txtQty.Text.Trim)
            Catch ex As Exception
                ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                txtQty.Focus()
                txtQty.Select(0, txtQty.Text.Length)
            End Try
            CalculateTotal(intQty)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub cmbCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbCode.KeyUp
        ' Enter acts as Tab, moving focus on from the product combo.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

#End Region

End Class
