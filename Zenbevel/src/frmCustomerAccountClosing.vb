' Records end-of-period closing balances for credit customers of the current shop, and lists past
' closings in a grid. Picking a customer runs getLastClosing, which loads that customer's latest
' closing. getClosingBalance then adds credit sales and payments and subtracts receipts dated
' after that closing, which gives the proposed balance. The IGeneral members run the usual cycle:
' validate, then FillModel, then the DAL add or delete, then reload the grid and reset the
' controls. ApplySecurity switches controls by mode and by the control names in mobjControlList.
' The shared fields vLastClosing and vClosingAmount must be refreshed by getLastClosing before
' they are read.
Imports Model
Imports DAL
Imports System.Windows.Forms
Imports Utility.Utility

''' <summary>
''' Standard entry screen driven through the IGeneral members; the form events route buttons and
''' shortcuts into Save, Delete, ReSetControls and ApplySecurity.
''' </summary>
Public Class frmCustomerAccountClosing
    Implements IGeneral

#Region "Variable Declarations"
    ''' <summary>
    ''' Column positions in grdAllRecords; they only match because both SELECTs in GetAllRecords
    ''' return name, date, balance, comments and member_id in exactly this order.
    ''' </summary>
    Private Enum EnumGrid
        MemberName
        ClosingDate
        ClosingBalance
        Comments
        MemberID
    End Enum
    ''' <summary>
    ''' Names of controls this user may use, loaded on Form Load; a missing key keeps the matching
    ''' button disabled in ApplySecurity and the Cancel handlers.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Model handed to CustomerAccountClosingDAL; it is created once and refilled by FillModel on
    ''' every successful IsValidate.
    ''' </summary>
    Private mobjModel As CustomerAccountClosing
    ''' <summary>
    ''' Key copied into the model by FillModel; ReSetControls puts it back to 0.
    ''' </summary>
    Dim intPkId As Integer = 0
    ''' <summary>
    ''' Date of the customer's latest closing; sales and receipts after it (from the next day) form
    ''' the new period, and IsValidate rejects closing dates on or before it.
    ''' </summary>
    Dim vLastClosing As Date
    ''' <summary>
    ''' Balance of the latest closing, carried forward into the new total; getLastClosing zeroes it
    ''' first, so it stays 0 when the customer has no closing yet.
    ''' </summary>
    Dim vClosingAmount As Double = 0
#End Region

#Region "Interface Methods"

    ''' <summary>
    ''' Runs after each RetrieveStructure in GetAllRecords, because rebuilding the structure drops
    ''' earlier column settings.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Call ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")
            ' member_id is only fetched for reference and is hidden from the user.
            Me.grdAllRecords.RootTable.Columns(EnumGrid.MemberID).FormatString = String.Empty
            Me.grdAllRecords.RootTable.Columns(EnumGrid.MemberID).Visible = False
            ' Decimal places follow gintAmountRound; for example 2 gives "###,###,##0.00" and 0
            ' gives "###,###,##0".
            grdAllRecords.RootTable.Columns(EnumGrid.ClosingBalance).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.ClosingBalance).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.ClosingDate).FormatString = gstrDisplayDateFormat
            grdAllRecords.RootTable.Columns(EnumGrid.MemberName).Width = 200
            grdAllRecords.RootTable.Columns(EnumGrid.ClosingDate).Width = 90
            grdAllRecords.RootTable.Columns(EnumGrid.ClosingBalance).Width = 90
            grdAllRecords.RootTable.Columns(EnumGrid.Comments).Width = 560
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets which inputs and buttons are enabled for the given mode, then applies the export/print
    ''' permissions and the group-type restriction, which override anything set before them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            cmbMember.Enabled = True
            dtpClosingDate.Enabled = True
            txtComments.Enabled = True
            ' Current mode means no customer is chosen: the entry fields are cleared and locked,
            ' leaving only the grid and the customer combo usable.
            If Mode.ToString = EnumDataMode.Current.ToString Then
                dtpClosingDate.Checked = False
                txtClosingBalance.Text = ""
                txtComments.Text = ""
                dtpClosingDate.Enabled = False
                txtClosingBalance.Enabled = False
                txtComments.Enabled = False
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Current)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.AddNew.ToString Then
                btnNew.Enabled = False
                ' The Save button is enabled only when "btnSave" is in the permitted control list.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.View.ToString Then
                ' A customer with no closing rows is sent straight to AddNew so that a first
                ' closing can be entered.
                If grdAllRecords.RecordCount = 0 Then
                    ApplySecurity(EnumDataMode.AddNew)
                Else
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    If mobjControlList("btnUpdate") Is Nothing Then
                        btnUpdate.Enabled = False
                    Else
                        btnUpdate.Enabled = False
                    End If
                    If mobjControlList("btnDelete") Is Nothing Then
                        btnDelete.Enabled = False
                    Else
                        btnDelete.Enabled = True
                    End If
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = True
                    txtClosingBalance.Enabled = False
                End If
            ElseIf Mode.ToString = EnumDataMode.Search.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            End If
            ' Export and Print on the grid bar are only ever disabled here, never enabled.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
            ' When the decrypted Version setting is not "1" and the user's group type is 2, the
            ' form is reset to the locked Current layout, whatever mode was requested.
            Dim lstrVersion As String = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            If lstrVersion <> "1" Then
                If gObjUserInfo.GroupInfo.GroupType = 2 Then
                    cmbMember.SelectedIndex = 0
                    dtpClosingDate.Checked = False
                    txtClosingBalance.Text = ""
                    txtComments.Text = ""
                    dtpClosingDate.Enabled = False
                    txtClosingBalance.Enabled = False
                    txtComments.Enabled = False
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.Current)
                    grdAllRecords.Enabled = True
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes through the DAL after a member-only validation and a confirmation whose default
    ''' button is No, then tries to keep the grid on the same row position.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If IsValidate(EnumDataMode.Current) Then
                Dim lResult As DialogResult = DialogResult.Yes
                lResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If lResult = Windows.Forms.DialogResult.Yes Then
                    Dim lIntCurrentRow As Integer
                    ' IsValidate has just run FillModel, so mobjModel holds the current screen
                    ' values.
                    If (New CustomerAccountClosingDAL).Deleted(mobjModel) = True Then
                        lIntCurrentRow = grdAllRecords.Row
                        GetAllRecords()
                        ApplySecurity(EnumDataMode.AddNew)
                        ReSetControls()
                        ' Clamps the old row index to the shorter list; for example, deleting at
                        ' index 4 of 5 rows leaves 4 rows, so the index becomes 3, and an empty
                        ' grid gives -1, which is skipped.
                        If lIntCurrentRow > grdAllRecords.RowCount - 1 Then
                            lIntCurrentRow = grdAllRecords.RowCount - 1
                        End If
                        If lIntCurrentRow >= 0 Then
                            grdAllRecords.Row = lIntCurrentRow
                        End If
                    End If
                End If
            End If
            ' Recomputes the proposed balance even when nothing was deleted. With no closings left
            ' and a zero result, the balance box opens for manual entry.
            getClosingBalance()
            If grdAllRecords.RecordCount = 0 AndAlso Val(txtClosingBalance.Text) = 0 Then txtClosingBalance.Enabled = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fills the customer combo with credit-allowed members of the current shop, ordered by name.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim ldtbCombo As DataTable
        Dim ldrowNew As DataRow
        Try
            Dim lstrCombo As String
            lstrCombo = "SELECT member_name, member_id, member_type_id From tblMemberInfo WHERE     (allow_credit= '1') and (shop_id =" & gObjUserInfo.ShopInfo.ShopID & ") ORDER BY tblMemberInfo.member_name "
            cmbMember.DisplayMember = "member_name"
            cmbMember.ValueMember = "member_id"
            Dim objRPT As New DALReports
            ldtbCombo = objRPT.GetDataTable(lstrCombo)
            ldrowNew = ldtbCombo.NewRow()
            ' Placeholder row at index 0 with member_id 0; elsewhere, SelectedIndex = 0 or
            ' SelectedValue = 0 means no customer is chosen.
            ldrowNew("member_name") = GetMessageString("gstrComboZeroIndexString")
            ldrowNew("member_id") = 0
            ldtbCombo.Rows.InsertAt(ldrowNew, 0)
            cmbMember.DataSource = ldtbCombo
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies the screen into mobjModel and attaches shop and activity-log details; IsValidate runs
    ''' it only after the checks pass, so the balance text is numeric by then.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            If mobjModel Is Nothing Then
                mobjModel = New CustomerAccountClosing
            End If
            With mobjModel
                .MemberClosingID = intPkId
                .Customer = New Model.Customer
                .Customer.MemberID = CInt(cmbMember.SelectedValue)
                ' Stores the closing at 23:59 of the chosen day, so the whole day counts as part
                ' of the period.
                .ClosingDate = New Date(dtpClosingDate.Value.Year, dtpClosingDate.Value.Month, dtpClosingDate.Value.Day, 23, 59, 0)
                .Shop = New Shop
                .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ClosingBalance = CDbl(txtClosingBalance.Text.Trim)
                .Comments = txtComments.Text.Trim
                .ActivityLog = New ActivityLog()
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads closings into the grid: every closing of the shop while the placeholder is selected,
    ''' otherwise only the chosen customer's.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim ldtbRecords As DataTable
        Dim lstrSQL As String = String.Empty
        Try
            ' SelectedValue is 0 only for the placeholder row inserted in FillCombos.
            If cmbMember.SelectedValue = 0 Then
                lstrSQL = " SELECT     tblMemberInfo.member_name [Customer Name], tblMemberClosing.closing_date [Closing Date] , " & _
                " tblMemberClosing.closing_balance [Closing Balance], tblMemberClosing.comments as Comments, tblMemberClosing.member_id" & _
                " FROM tblMemberClosing INNER JOIN tblMemberInfo ON tblMemberClosing.member_id = tblMemberInfo.member_id " & _
                " and tblMemberClosing.shop_id = tblMemberInfo.shop_id Where (tblMemberClosing.shop_id = '" & gObjUserInfo.ShopInfo.ShopID & "') "
            Else
                lstrSQL = " SELECT     tblMemberInfo.member_name [Customer Name], tblMemberClosing.closing_date [Closing Date]," & _
                " tblMemberClosing.closing_balance [Closing Balance] , tblMemberClosing.comments as Comments, tblMemberClosing.member_id" & _
                " FROM tblMemberClosing INNER JOIN tblMemberInfo ON tblMemberClosing.member_id = tblMemberInfo.member_id " & _
                " and tblMemberClosing.shop_id = tblMemberInfo.shop_id " & _
                " Where (tblMemberClosing.member_id = '" & cmbMember.SelectedValue & "') and tblMemberClosing.shop_id= " & gObjUserInfo.ShopInfo.ShopID & ""
            End If
            Dim objRPT As New DALReports

            ldtbRecords = objRPT.GetDataTable(lstrSQL)
            ' With no previous closings the balance box is unlocked, so an opening balance can be
            ' typed.
            If ldtbRecords.Rows.Count = 0 Then txtClosingBalance.Enabled = True
            grdAllRecords.DataSource = ldtbRecords
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after all checks for the mode pass and FillModel has run; each failure
    ''' shows a message and focuses the control. Exit Function returns the default False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim lstrSQL As String
        Dim larrQuery As ArrayList

        Try
            ' Refreshes vLastClosing and vClosingAmount for the selected customer before the date
            ' check reads them.
            getLastClosing()
            If Mode = EnumDataMode.AddNew Or Mode = EnumDataMode.View Then

                ' Index 0 is the placeholder row, so no customer is chosen.
                If cmbMember.SelectedIndex = 0 Then
                    ShowValidationMessage(GetMessageString("gstrValueRequired"))
                    cmbMember.Focus()
                    Return False
                End If
                If dtpClosingDate.Checked = False Then
                    ShowValidationMessage(GetMessageString("gstrValueRequired"))
                    dtpClosingDate.Checked = True
                    dtpClosingDate.Focus()
                    Return False
                End If

                ' An empty balance is taken as 0, and in that case the last-closing date check
                ' below is skipped.
                If txtClosingBalance.Text.Trim = String.Empty Then
                    txtClosingBalance.Text = 0
                ElseIf txtClosingBalance.Text.Trim <> String.Empty And Not IsNumeric(txtClosingBalance.Text.Trim) Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    txtClosingBalance.Focus()
                    Return False
                Else
                    ' Compares dates only, so a closing on the same day as the last closing is
                    ' also rejected.
                    If dtpClosingDate.Value.Date <= vLastClosing.Date Then
                        ShowValidationMessage(GetMessageString("gMsgClosingDateGrThanLastClosing_Cust"))
                        dtpClosingDate.Focus()
                        Exit Function
                    End If
                End If


            ElseIf Mode = EnumDataMode.Current Then
                ' Current mode, used by Delete, needs only a customer to be chosen.
                If cmbMember.SelectedIndex = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgInvalidCustomer"))
                    cmbMember.Focus()
                    Exit Function
                End If
            End If


            ' Runs only on success, so the DAL call that follows always gets the validated values.
            FillModel()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the form to an empty new entry dated at server time and recomputes the balance for
    ''' that date.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            dtpClosingDate.Checked = True
            dtpClosingDate.Value = CBOCollectionDAL.GetServerDateTime
            txtClosingBalance.Text = 0
            ' The Leave handler is called directly here so the balance is recomputed for the new
            ' date.
            dtpClosingDate_ValueChanged(Nothing, Nothing)
            txtComments.Text = String.Empty
            cmbMember.Focus()
            ' Cleared after the recompute above, so the next getLastClosing or getClosingBalance
            ' sets it again.
            vLastClosing = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new closing after AddNew validation; the confirmation is asked only when
    ''' gblnShowSaveConfirmationMessages is set, otherwise Yes is assumed.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.AddNew) Then
                Dim lResult As DialogResult = DialogResult.Yes
                ' The confirmation defaults to Yes, unlike Delete's.
                If gblnShowSaveConfirmationMessages Then
                    lResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If lResult = Windows.Forms.DialogResult.Yes Then
                    If (New CustomerAccountClosingDAL).Add(mobjModel) = True Then
                        Call GetAllRecords()
                        ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' AddNew and Current disable all four navigation buttons, View enables them, and any other
    ''' mode leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.AddNew Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Current Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Shows the shop combo on the MDI parent whenever this form becomes active.
    ''' </summary>
    Private Sub frmCustomerAccountClosing_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(True)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+S, D, N, E and X do the same as Save, Delete, New, Cancel and Exit, but only while the
    ''' matching button is enabled.
    ''' </summary>
    Private Sub frmCustomerAccountClosing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Save()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls("Save")
                    ApplySecurity(EnumDataMode.AddNew)
                    If grdAllRecords.RecordCount = 0 AndAlso Val(txtClosingBalance.Text) = 0 Then txtClosingBalance.Enabled = True
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                ' Ctrl+E copies the Cancel button branch in btnSave_Click; keep the two in step.
                If btnCancel.Enabled = True Then
                    btnSave.Enabled = False
                    btnNew.Enabled = True
                    btnDelete.Enabled = mobjControlList("btnDelete") IsNot Nothing
                    btnCancel.Enabled = False
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The security list is loaded first because ApplySecurity and the Cancel handlers read it, and
    ''' the combo is filled before GetAllRecords reads its SelectedValue.
    ''' </summary>
    Private Sub frmCustomerAccountClosing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            GetAllRecords()
            ReSetControls()
            ApplySecurity(EnumDataMode.Current)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmCustomerAccountClosing_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One handler for all action buttons; it branches on the sender's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, _
                                                                                                 btnCancel.Click, _
                                                                                                 btnDelete.Click, _
                                                                                                 btnExit.Click, _
                                                                                                 btnUpdate.Click, _
                                                                                                 btnSave.Click
        Try

            Dim tsbtn As Button = CType(sender, Button)
            If tsbtn.Name = btnNew.Name Then
                Call ReSetControls("Save")
                ApplySecurity(EnumDataMode.AddNew)
                If grdAllRecords.RecordCount = 0 AndAlso Val(txtClosingBalance.Text) = 0 Then txtClosingBalance.Enabled = True
            ElseIf tsbtn.Name = btnSave.Name Then
                Call Save()
            ElseIf tsbtn.Name = btnDelete.Name Then
                Call Delete()
            ElseIf tsbtn.Name = btnCancel.Name Then
                btnSave.Enabled = False
                btnNew.Enabled = True
                btnDelete.Enabled = mobjControlList("btnDelete") IsNot Nothing
                btnCancel.Enabled = False
            ElseIf tsbtn.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row; First goes to 0 and Last to RowCount - 1.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, _
                                                                                                   btnNext.Click, _
                                                                                                   btnPrevious.Click, _
                                                                                                   btnLast.Click
        Try
            Dim tsbtn As Button = CType(sender, Button)
            If tsbtn.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf tsbtn.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf tsbtn.Name = btnNext.Name Then
                ' Next adds one to the current row whenever the row index is not negative.
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf tsbtn.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Although named ValueChanged, this handles Leave, so the balance is recomputed only when the
    ''' date picker loses focus or when ReSetControls calls it.
    ''' </summary>
    Private Sub dtpClosingDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpClosingDate.Leave
        Try
            getClosingBalance()
            If grdAllRecords.RecordCount = 0 AndAlso Val(txtClosingBalance.Text) = 0 Then txtClosingBalance.Enabled = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the proposed closing balance in txtClosingBalance. It is the previous closing balance
    ''' plus credit sales and payments, minus receipts, for the day after vLastClosing through the
    ''' chosen date. When a result row exists the box is locked.
    ''' </summary>
    Private Function getClosingBalance()
        Dim lstrSQL As String = String.Empty
        Dim ClosingDate As Date = dtpClosingDate.Value.Date
        Try
            ' True means the customer has no closing yet, so the period starts at the
            ' Business_Start_Date setting and the carried balance is 0.
            If getLastClosing() = True Then
                txtClosingBalance.Enabled = True
                txtClosingBalance.Text = 0
                ' Overwrites vLastClosing so that the query below starts on the day after the
                ' business start date.
                vLastClosing = Convert.ToDateTime(GetSystemConfigurationValue("Business_Start_Date"))

                ' Sales and receipts are both compared by calendar day and both ends are
                ' inclusive. Sales must be credit sales, and receipts are split by CustReceipt and
                ' CustPayment transaction types.
                lstrSQL = " SELECT SUM(NT_amount) AS totalSales," & _
                                      " (SELECT     SUM(amount) AS total_receipts" & _
                                      " From tblMemberReceipts" & _
                                      " WHERE (transaction_type = '" & EnumTransactionType.CustReceipt.ToString() & "') AND (member_id = " & cmbMember.SelectedValue & ") and (shop_id = " & gObjUserInfo.ShopInfo.ShopID & ") AND " & _
                                      " (convert(Datetime,Replace(CONVERT(varchar(11), transaction_date, 106),' ','-')) BETWEEN '" & Format(vLastClosing.AddDays(1), "dd-MMM-yyyy") & "' AND  '" & Format(ClosingDate, "dd-MMM-yyyy") & "'))  " & _
                                      " AS total_receipts," & _
                                      " (SELECT     SUM(amount) AS total_payments" & _
                                      " From tblMemberReceipts" & _
                                      " WHERE  (transaction_type = '" & EnumTransactionType.CustPayment.ToString() & "') AND (member_id = " & cmbMember.SelectedValue & ") and (shop_id = " & gObjUserInfo.ShopInfo.ShopID & ") AND " & _
                                      " (convert(Datetime,Replace(CONVERT(varchar(11), transaction_date, 106),' ','-')) BETWEEN '" & Format(vLastClosing.AddDays(1), "dd-MMM-yyyy") & "' AND  '" & Format(ClosingDate, "dd-MMM-yyyy") & "'))  " & _
                                      " AS total_payments" & _
                                      " From tblSales" & _
                                      " WHERE      (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) >= '" & vLastClosing.AddDays(1).ToString("yyyy-MM-dd") & "') and (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & ClosingDate.ToString("yyyy-MM-dd") & "' ) AND (member_id = '" & cmbMember.SelectedValue & "') and (shop_id = " & _
                                      gObjUserInfo.ShopInfo.ShopID & ") AND (isCreditSale = 1)"
                Dim ReceiptsAmount, paymentsAmount, salesAmount As Double
                Dim objRPT As New DALReports
                Dim ldtbRecords As DataTable = objRPT.GetDataTable(lstrSQL)
                If ldtbRecords.Rows.Count <> 0 Then
                    If Not IsDBNull(ldtbRecords.Rows(0)("totalSales")) Then
                        salesAmount = ldtbRecords.Rows(0)("totalSales")
                    Else
                        salesAmount = 0
                    End If
                    If Not IsDBNull(ldtbRecords.Rows(0)("total_receipts")) Then
                        ReceiptsAmount = ldtbRecords.Rows(0)("total_receipts")
                    Else
                        ReceiptsAmount = 0
                    End If
                    If Not IsDBNull(ldtbRecords.Rows(0)("total_payments")) Then
                        paymentsAmount = ldtbRecords.Rows(0)("total_payments")
                    Else
                        paymentsAmount = 0
                    End If
                    ' For example, a last balance of 500 plus sales 300 and payments 50, minus
                    ' receipts 200, gives 650, rounded to gintAmountRound places.
                    txtClosingBalance.Text = Math.Round(Val(vClosingAmount + salesAmount + paymentsAmount - ReceiptsAmount), gintAmountRound)

                    txtClosingBalance.Enabled = False
                End If
            Else
                ' Same query as above, but here the sales are filtered on memberShopid instead of
                ' shop_id.
                lstrSQL = " SELECT SUM(NT_amount) AS totalSales," & _
                                     " (SELECT     SUM(amount) AS total_receipts" & _
                                     " From tblMemberReceipts" & _
                                     " WHERE (transaction_type = '" & EnumTransactionType.CustReceipt.ToString() & "') AND (member_id = " & cmbMember.SelectedValue & ") and (shop_id = " & gObjUserInfo.ShopInfo.ShopID & ") AND " & _
                                     " (convert(Datetime,Replace(CONVERT(varchar(11), transaction_date, 106),' ','-')) BETWEEN '" & Format(vLastClosing.AddDays(1), "dd-MMM-yyyy") & "' AND  '" & Format(ClosingDate, "dd-MMM-yyyy") & "'))  " & _
                                     " AS total_receipts," & _
                                     " (SELECT     SUM(amount) AS total_payments" & _
                                     " From tblMemberReceipts" & _
                                     " WHERE  (transaction_type = '" & EnumTransactionType.CustPayment.ToString() & "') AND (member_id = " & cmbMember.SelectedValue & ") and (shop_id = " & gObjUserInfo.ShopInfo.ShopID & ") AND " & _
                                     " (convert(Datetime,Replace(CONVERT(varchar(11), transaction_date, 106),' ','-')) BETWEEN '" & Format(vLastClosing.AddDays(1), "dd-MMM-yyyy") & "' AND  '" & Format(ClosingDate, "dd-MMM-yyyy") & "'))  " & _
                                     " AS total_payments" & _
                                     " From tblSales" & _
                                     " WHERE      (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) >= '" & vLastClosing.AddDays(1).ToString("yyyy-MM-dd") & "') and (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & ClosingDate.ToString("yyyy-MM-dd") & "' ) AND (member_id = '" & cmbMember.SelectedValue & "') and (memberShopid = " & _
                                     gObjUserInfo.ShopInfo.ShopID & ") AND (isCreditSale = 1)"
                Dim ReceiptsAmount, paymentsAmount, salesAmount As Double
                Dim objRPT As New DALReports

                Dim ldtbRecords As DataTable = objRPT.GetDataTable(lstrSQL)
                If ldtbRecords.Rows.Count <> 0 Then
                    If Not IsDBNull(ldtbRecords.Rows(0)("totalSales")) Then
                        salesAmount = ldtbRecords.Rows(0)("totalSales")
                    Else
                        salesAmount = 0
                    End If
                    If Not IsDBNull(ldtbRecords.Rows(0)("total_receipts")) Then
                        ReceiptsAmount = ldtbRecords.Rows(0)("total_receipts")
                    Else
                        ReceiptsAmount = 0
                    End If
                    If Not IsDBNull(ldtbRecords.Rows(0)("total_payments")) Then
                        paymentsAmount = ldtbRecords.Rows(0)("total_payments")
                    Else
                        paymentsAmount = 0
                    End If
                    txtClosingBalance.Text = Math.Round(Val(vClosingAmount + salesAmount + paymentsAmount - ReceiptsAmount), gintAmountRound)

                    txtClosingBalance.Enabled = False
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Loads the latest closing date and balance into the shared fields. It returns True only when
    ''' the customer has no closing row; otherwise it ends without a Return and gives the default
    ''' False.
    ''' </summary>
    Private Function getLastClosing() As Boolean
        Dim lstrSQL As String = String.Empty
        Try
            vClosingAmount = 0
            ' The latest closing is the row with the highest member_closing_id for this customer
            ' and shop, not the latest closing_date.
            lstrSQL = "SELECT  closing_date AS last_closing_date, closing_balance From tblMemberClosing WHERE (member_closing_id = " _
                         & "(SELECT MAX(member_closing_id) AS last_closing_id From tblMemberClosing WHERE (member_id = '" & cmbMember.SelectedValue & "') and shop_id=" & gObjUserInfo.ShopInfo.ShopID & "))"


            Dim objRPT As New DALReports
            Dim ldtbRecords As DataTable = objRPT.GetDataTable(lstrSQL)
            If ldtbRecords.Rows.Count <> 0 Then
                ' A null closing date falls back to the server's current date and time.
                vLastClosing = IIf(IsDBNull(ldtbRecords.Rows(0)("last_closing_date")), CBOCollectionDAL.GetServerDateTime(), ldtbRecords.Rows(0)("last_closing_date"))
                vClosingAmount = ldtbRecords.Rows(0)("closing_balance")
            Else
                ' vLastClosing keeps whatever value it had before and vClosingAmount stays 0.
                Return True
            End If
        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Each change of customer drops the cached last-closing date, reloads the grid and recomputes
    ''' the balance before choosing a mode.
    ''' </summary>
    Private Sub cmbMember_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMember.SelectedIndexChanged
        Try
            vLastClosing = Nothing
            ' The placeholder locks the entry fields (Current mode) and shows every closing of the
            ' shop.
            If cmbMember.SelectedIndex = 0 Then
                ApplySecurity(EnumDataMode.Current)
                GetAllRecords()
            Else
                GetAllRecords()
                dtpClosingDate.Checked = True
                txtComments.Enabled = True
                getClosingBalance()
                ApplySecurity(EnumDataMode.View)
            End If
            ' The tooltip repeats the chosen name, which may not fit in the combo.
            gObjToolTip.SetToolTip(cmbMember, cmbMember.Text)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
