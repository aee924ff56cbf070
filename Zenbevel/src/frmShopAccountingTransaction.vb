' Runs a shop's daily accounting-transaction screen, where manual income and expense entries are
' added, edited and deleted for one day and one point-of-sale code. The grid lists the day's
' transactions. Selecting a row copies it into the input controls and switches button states
' through ApplySecurity. Save, Update and Delete each first call IsValidate, which ends by calling
' FillModel. That builds the shared transaction model which the data layer call then receives.
' Every change reloads the grid and totals through GetAllRecords, which recomputes opening,
' credit-card and system-cash figures in GetTotals.
Imports Utility

Public Class frmShopAccountingTransaction
    Implements IGeneral

    ''' <summary>
    ''' Transaction that the next Add, Update or Deleted call sends to the data layer. FillModel
    ''' builds it, FillModel sets it to Nothing when building fails, and btnSave_Click clears it
    ''' after every button action, so each action rebuilds it through IsValidate.
    ''' </summary>
    Dim mobjModelShopAcctTransaction As Model.ShopAccountTransaction
    ''' <summary>
    ''' Security entries for this form, keyed by control name. A button is allowed only when its
    ''' name is present as a key; a missing key leaves the button disabled.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' Positions of the grid columns, used to index both RootTable.Columns and row cells. They must
    ''' match the column order of the table from GetCashTransDetails, because RetrieveStructure
    ''' rebuilds the columns from that table on every load.
    ''' </summary>
    Public Enum EnumGridAccountTransaction
        AccountRecordID = 0
        Dated = 1
        ChargeToID = 2
        ChargeTo = 3
        Amount = 4
        Comments = 5
        SaleID = 6
        ShopID = 7
        CreditFor = 8
        POSCode = 9
    End Enum

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        ' Captions are applied first; the formatting below then hides the ID columns and shapes
        ' the date and amount columns.
        ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        With grdAllRecords.RootTable
            .Columns(EnumGridAccountTransaction.AccountRecordID).FormatString = ""
            .Columns(EnumGridAccountTransaction.AccountRecordID).Visible = False
            .Columns(EnumGridAccountTransaction.Dated).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"
            .Columns(EnumGridAccountTransaction.ChargeToID).FormatString = ""
            .Columns(EnumGridAccountTransaction.ChargeToID).Visible = False

            .Columns(EnumGridAccountTransaction.SaleID).FormatString = ""
            .Columns(EnumGridAccountTransaction.SaleID).Visible = False
            .Columns(EnumGridAccountTransaction.ShopID).FormatString = ""
            .Columns(EnumGridAccountTransaction.ShopID).Visible = False

            ' The Sum aggregate fills the grid's total row, and GetTotals reads that sum back
            ' through GetTotal.
            .Columns(EnumGridAccountTransaction.Amount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


            ' The number of decimals follows gintAmountRound. For example, a value of 2 gives
            ' "###,###,##0.00", so 1234.5 is shown as "1,234.50"; a value of 0 shows whole numbers
            ' only.
            .Columns(EnumGridAccountTransaction.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            .Columns(EnumGridAccountTransaction.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
        End With
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        ' Enables or disables inputs and buttons for the given mode. Permission comes from the
        ' presence of button names in mobjControlList.
        Try
            'For Edit,New or default without giving any value to condition
            dtTransactionDate.Enabled = True
            cboChargeToAccount.Enabled = True
            txtAmount.Enabled = True
            txtComments.Enabled = True

            ' For group types 1 and 2, when the decrypted "Version" configuration value is not
            ' "1", any requested mode is replaced by a recursive call in Delete mode. The form
            ' then stays read-only; the Mode check stops the recursion after one level.
            If gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2 Then
                If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") <> "1" AndAlso Mode <> EnumDataMode.Delete Then
                    Me.ApplySecurity(EnumDataMode.Delete)
                    Exit Sub
                End If
            End If

            ' Group type 1 never sees the POS selector, and index 0 is the placeholder row.
            ' GetAllRecords therefore passes an empty POS filter for these users.
            If gObjUserInfo.GroupInfo.GroupType = 1 Then
                lblPOSCode.Visible = False
                cboPOSCode.Visible = False
                cboPOSCode.SelectedIndex = 0
            Else
                lblPOSCode.Visible = True
                cboPOSCode.Visible = True
            End If

            ' Delete mode works here as a read-only view. Inputs are cleared and disabled and
            ' every action button is off, but the grid stays enabled so records can still be
            ' browsed.
            If Mode.ToString() = EnumDataMode.Delete.ToString Then
                cboChargeToAccount.SelectedIndex = 0
                txtAmount.Text = ""
                txtComments.Text = ""
                lblQty.Text = 0
                dtTransactionDate.Enabled = False
                cboChargeToAccount.Enabled = False
                txtAmount.Enabled = False
                txtComments.Enabled = False

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Delete)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString() = EnumDataMode.Add.ToString Then
                btnNew.Enabled = False
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)

            ElseIf Mode.ToString() = EnumDataMode.Update.ToString Then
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

            ElseIf Mode.ToString() = EnumDataMode.None.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            End If
            ' Export and Print on the grid bar are only ever disabled here, never re-enabled, so a
            ' missing permission stays in force for the life of the form.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected transaction after back-end validation and a confirmation whose default
    ''' button is the second one. The grid position is kept as close as possible to the deleted row.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            ' Update mode with "BackEndDeleteValidation" checks only the posting window and
            ' dependent records. IsValidate still ends in FillModel, which sets AccountRecordID
            ' from the selected row for the Deleted call.
            If Me.IsValidate(EnumDataMode.Update, "BackEndDeleteValidation") Then
                Dim DResult As DialogResult = Windows.Forms.DialogResult.Yes
                DResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If DResult = Windows.Forms.DialogResult.Yes Then
                    If New DAL.ShopAccountTransactionDAL().Deleted(mobjModelShopAcctTransaction) = True Then
                        Dim intCurrentRecord As Integer = grdAllRecords.Row
                        Me.GetAllRecords()
                        ' The POS handler reloads the grid again and resets the button mode for
                        ' the chosen POS. The forced selection event then refreshes the input
                        ' controls from the current row.
                        cboPOSCode_SelectedIndexChanged(Me.cboPOSCode, Nothing)
                        grdAllRecords_SelectionChanged(Nothing, Nothing)

                        ' Keeps the cursor in range after the list shrinks. For example, deleting
                        ' row index 4 of 5 leaves 4 rows, so the position becomes 3.
                        If intCurrentRecord > (grdAllRecords.RowCount - 1) Then
                            intCurrentRecord = grdAllRecords.RowCount - 1
                        End If

                        If intCurrentRecord >= 0 Then
                            grdAllRecords.Row = intCurrentRecord
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        ' Binds both combos. Each gets a placeholder row with ID 0 at index 0, and IsValidate and
        ' the grid filter rely on that index to mean "nothing chosen".
        Try
            Dim drComboNewRow As DataRow

            Dim dtAccount As New DataTable
            ' The accounts are limited to the current user's shop.
            dtAccount = (New DAL.ShopAccountTransactionDAL).GetShopAccounts(gObjUserInfo.ShopInfo.ShopID)
            drComboNewRow = dtAccount.NewRow
            drComboNewRow("account_id") = 0
            drComboNewRow("Account_Name") = GetMessageString("gstrComboZeroIndexString")
            ' Inserting at position 0 rather than appending is what makes SelectedIndex 0 the
            ' placeholder.
            dtAccount.Rows.InsertAt(drComboNewRow, 0)
            Me.cboChargeToAccount.DataSource = dtAccount
            Me.cboChargeToAccount.DisplayMember = "Account_Name"
            Me.cboChargeToAccount.ValueMember = "account_id"

            Dim dtComputer As New DataTable
            dtComputer = (New DAL.ShopAccountTransactionDAL).GetComputerList()
            drComboNewRow = dtComputer.NewRow
            drComboNewRow("computer_id") = 0
            drComboNewRow("POS_Code") = GetMessageString("gstrComboZeroIndexString")
            dtComputer.Rows.InsertAt(drComboNewRow, 0)
            Me.cboPOSCode.DataSource = dtComputer
            Me.cboPOSCode.DisplayMember = "POS_Code"
            Me.cboPOSCode.ValueMember = "computer_id"

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        ' Copies the input controls into a new transaction model. Any exception leaves the model
        ' as Nothing, which IsValidate treats as a failed validation.
        Try
            mobjModelShopAcctTransaction = New Model.ShopAccountTransaction
            Dim dtTempData As New DataTable
            dtTempData = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DtShopAccounts.ToString), DataTable).Copy()

            Dim dvTempData As DataView = GetFilterDataFromDataTable(dtTempData, "[Account ID] = " & cboChargeToAccount.SelectedValue, "")
            ' The account type decides the sign of the stored amount below.
            Dim strAccountType As String = New DAL.ShopAccountTransactionDAL().GetAccountType(cboChargeToAccount.SelectedValue)
            dvTempData = Nothing

            With mobjModelShopAcctTransaction
                ' The record ID comes from the selected grid row. Val turns an empty value into 0,
                ' as happens when nothing is selected.
                .AccountRecordID = Val(grdAllRecords.GetValue(EnumGridAccountTransaction.AccountRecordID))
                .ShopID = gObjUserInfo.ShopInfo.ShopID

                Dim dServerDate As DateTime = DAL.CBOCollectionDAL.GetServerDateTime()
                ' The date comes from the picker and the time of day from the database server. For
                ' example, a picked day with a server time of 02:07:09 PM is stored as that day at
                ' 02:07:09 PM in dd/MMM/yyyy hh:mm:ss tt form.
                .TransactionDate = Format(CDate(Me.dtTransactionDate.Value.Date & " " & Format(dServerDate, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
                .TransactionTime = Format(CDate(Me.dtTransactionDate.Value.Date & " " & Format(dServerDate, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")

                ' Expense amounts are always stored as negative, whatever sign was typed: both
                ' "250" and "-250" become -250. Other account types keep the typed value.
                If strAccountType = "Expense" Then
                    .Amount = Math.Abs(Val(txtAmount.Text)) * -1
                Else
                    .Amount = Val(txtAmount.Text)
                End If

                .AccountID = Me.cboChargeToAccount.SelectedValue
                .Comments = Me.txtComments.Text
                ' POS code is taken from the logged-in user, not from the POS selector, so entries
                ' always belong to the user's own terminal.
                .PosCode = gObjUserInfo.POSCode
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = "Accounting Transaction"
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            mobjModelShopAcctTransaction = Nothing
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for one day and POS, then recomputes the summary boxes. Condition "Search"
    ''' uses the search date; any other value uses the server's current date.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim dtShopAcctTrans As DataTable
        Try
            Dim objShopOpeningBalance As New Model.ShopOpeningBalance
            Dim objOpeningBalanceDate As Object = Nothing
            If Condition = "Search" Then
                ' With the search date, the third argument is True and the same date is kept for
                ' the opening-balance lookup in GetTotals.
                dtShopAcctTrans = (New DAL.ShopAccountTransactionDAL).GetCashTransDetails(dtSearchDate.Value, gObjUserInfo.ShopInfo.ShopID, True, IIf(cboPOSCode.SelectedIndex = 0, "", cboPOSCode.Text))
                objOpeningBalanceDate = dtSearchDate.Value

            Else
                ' For the current day objOpeningBalanceDate stays Nothing, and that Nothing is
                ' what GetTotals passes to GetLastClosingBalance.
                dtShopAcctTrans = (New DAL.ShopAccountTransactionDAL).GetCashTransDetails(DAL.CBOCollectionDAL.GetServerDateTime, gObjUserInfo.ShopInfo.ShopID, False, IIf(cboPOSCode.SelectedIndex = 0, "", cboPOSCode.Text))
            End If

            grdAllRecords.DataSource = dtShopAcctTrans
            ' RetrieveStructure regenerates the columns from the new table, so ApplyGridSettings
            ' has to run after every rebind or hidden columns and formats are lost.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            GetTotals(objOpeningBalanceDate)
        Catch ex As Exception
            ' The progress bar is ended here and again in Finally, so it is closed on both the
            ' success and the failure path.
            EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Me)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the checks for the given mode and returns False after showing a message. On success it
    ''' calls FillModel, so a True result means the transaction model is ready for the data layer.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim strAccountType As String
        Try

            ' Looked up from the selected account before any branch, because both the delete and
            ' the edit rules depend on whether the account is "Income".
            strAccountType = New DAL.ShopAccountTransactionDAL().GetAccountType(cboChargeToAccount.SelectedValue)

            If Condition = "BackEndDeleteValidation" Then
                Dim dServerDate As DateTime = DAL.CBOCollectionDAL.GetServerDateTime()
                ' The posting-window check uses the selected row's own date and time. Its return
                ' value is discarded, so it can stop the delete only by throwing, and that
                ' exception is rethrown to the caller.
                Call New DAL.CommonDAL().checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, _
                                                                      Format(CDate(grdAllRecords.GetValue(EnumGridAccountTransaction.Dated).ToString()), "dd/MMM/yyyy hh:mm:ss tt"))
                If Mode = EnumDataMode.Update Then
                    ' Income records that the data layer reports as having dependents cannot be
                    ' deleted.
                    If strAccountType = "Income" Then
                        If (New DAL.ShopAccountTransactionDAL().IsValidForDeletion(CInt(grdAllRecords.GetValue(EnumGridAccountTransaction.AccountRecordID).ToString()))) = False Then
                            ShowValidationMessage(GetMessageString("MsgDependentRecordExist"))
                            Return False
                        End If
                    End If
                End If
            Else
                If Mode = EnumDataMode.Add Or Mode = EnumDataMode.Update Then
                    ' Index 0 is the placeholder row added in FillCombos, so it means no account
                    ' was chosen.
                    If Me.cboChargeToAccount.SelectedIndex = 0 Then
                        ShowValidationMessage(gMsgAccountValidation)
                        Me.cboChargeToAccount.Focus()
                        Return False
                    End If
                    If Me.txtAmount.Text.Trim = String.Empty Then
                        ShowValidationMessage(GetMessageString("gMsgAmountValidation"))
                        Me.txtAmount.Focus()
                        Return False
                    End If
                    ' Rejects amounts that cannot be parsed as numbers before any CInt conversion
                    ' below runs on them.
                    If Me.txtAmount.Text.Trim <> String.Empty And Not IsNumeric(Me.txtAmount.Text.Trim) Then
                        ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                        Me.txtAmount.Focus()
                        Return False
                    End If
                Else
                    If CInt(txtAmount.Text.Trim) >= 0 And Me.cboChargeToAccount.SelectedText = "Credit Card" Then
                        ShowValidationMessage(GetMessageString("gMsgNegativeAmtValidation"))
                        Me.txtAmount.Focus()
                        Return False
                    End If
                    If CInt(txtAmount.Text.Trim) <= 0 And Me.cboChargeToAccount.SelectedText <> "Credit Card" Then
                        ShowValidationMessage(GetMessageString("gMsgPositiveAmountValidation"))
                        Me.txtAmount.Focus()
                        Return False
                    End If
                End If
                ' Income accounts accept no negative amount, while FillModel forces expense
                ' amounts negative by itself. For example, -50 on an Income account is rejected
                ' here.
                If strAccountType = "Income" And CInt(txtAmount.Text.Trim) < 0 Then
                    ShowValidationMessage(GetMessageString("MsgIncomeAcctAmtValidation"))
                    Me.txtAmount.Focus()
                    Return False
                End If

                ' For a new entry the window is checked against the same date and time that
                ' FillModel will store: the picker day plus the server's time of day.
                If Mode = EnumDataMode.Add Then
                    Dim dServerDate As DateTime = DAL.CBOCollectionDAL.GetServerDateTime()
                    Call New DAL.CommonDAL().checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, _
                                                                          Format((CDate(Me.dtTransactionDate.Value.Date & " " & Format(dServerDate, "hh:mm:ss tt"))), "dd/MMM/yyyy hh:mm:ss tt"))
                ElseIf Mode = EnumDataMode.Update Then
                    ' For an edit the window is checked against the row's existing date, not the
                    ' picker date.
                    Call New DAL.CommonDAL().checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, _
                                                                          Format(CDate(grdAllRecords.GetValue(EnumGridAccountTransaction.Dated).ToString()), "dd/MMM/yyyy hh:mm:ss tt"))

                End If


                If Mode = EnumDataMode.Update Then
                    If strAccountType = "Income" Then
                        If (New DAL.ShopAccountTransactionDAL().IsValidForDeletion(CInt(grdAllRecords.GetValue(EnumGridAccountTransaction.AccountRecordID).ToString()))) = False Then
                            ShowValidationMessage(GetMessageString("MsgDependentRecordExist"))
                            Return False
                        End If
                    End If
                End If
            End If


            ' FillModel catches its own errors and sets the model to Nothing, which is turned into
            ' a False result here.
            FillModel()
            If mobjModelShopAcctTransaction Is Nothing Then Return False
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Clears the inputs for a new entry dated today and switches the form to Add mode.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            Me.dtTransactionDate.Value = Today()
            cboChargeToAccount.SelectedIndex = 0
            txtAmount.Text = String.Empty
            txtComments.Text = String.Empty
            lblQty.Text = String.Empty
            ApplySecurity(EnumDataMode.Add)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new transaction. The confirmation prompt appears only when
    ''' gblnShowSaveConfirmationMessages is set; otherwise the answer stays Yes and the save goes
    ''' ahead.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If Me.IsValidate(EnumDataMode.Add) Then
                Dim DResult As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then DResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                If DResult = Windows.Forms.DialogResult.Yes Then
                    If (New DAL.ShopAccountTransactionDAL().Add(Me.mobjModelShopAcctTransaction)) = True Then
                        ' After a successful insert the grid, the POS-dependent mode and the
                        ' inputs are refreshed in that order. ReSetControls runs last so the form
                        ' ends in Add mode.
                        Me.GetAllRecords()
                        cboPOSCode_SelectedIndexChanged(Me.cboPOSCode, Nothing)
                        Me.ReSetControls()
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
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the record navigation buttons: off in Add and Delete, on in Update. Any other mode,
    ''' such as None, leaves them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Add Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
                Exit Sub
            End If
            If Mode = EnumDataMode.Update Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
                Exit Sub
            End If

            If Mode = EnumDataMode.Delete Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
                Exit Sub
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Updates the selected transaction. Unlike Save, it always asks for confirmation, and
    ''' afterwards it reselects the edited row.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If Me.IsValidate(EnumDataMode.Update) Then
                Dim DResult As New DialogResult
                DResult = Windows.Forms.DialogResult.Yes
                DResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If DResult = Windows.Forms.DialogResult.Yes Then
                    If New DAL.ShopAccountTransactionDAL().Update(Me.mobjModelShopAcctTransaction) Then
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        Me.GetAllRecords()
                        cboPOSCode_SelectedIndexChanged(Me.cboPOSCode, Nothing)
                        ' Reselects the edited record by matching AccountRecordID after the
                        ' reload, because the row may have moved in the refreshed list. If no row
                        ' matches, the position is left unchanged.
                        For celIterator As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(celIterator).Cells(EnumGridAccountTransaction.AccountRecordID).Value = Me.mobjModelShopAcctTransaction.AccountRecordID Then
                                grdAllRecords.Row = celIterator
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reports whether the selected grid row's account is among the shop accounts bound to the
    ''' charge-to combo.
    ''' </summary>
    Public Function AccountExists() As Boolean
        Try
            Dim dt As New DataTable
            dt = CType(cboChargeToAccount.DataSource, DataTable)
            ' Rows.Find needs a primary key on the table. The constraint is added once per table,
            ' marked as primary key, and is identified by its name on later calls.
            If dt.Constraints.Contains("PKAcctID") = False Then
                Dim uniqueAccID As New UniqueConstraint("PKAcctID", dt.Columns("account_id"), True)
                dt.Constraints.Add(uniqueAccID)
            End If
            Dim rowFound As DataRow
            If grdAllRecords.RecordCount > 0 Then
                ' Finding by the string form of ChargeToID relies on the key column converting it
                ' to its own type. With no records, rowFound stays Nothing and the result is
                ' False.
                rowFound = dt.Rows.Find(((grdAllRecords.GetValue(EnumGridAccountTransaction.ChargeToID)).ToString()))
            End If
            If rowFound Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#Region "Private Methods"

    ''' <summary>
    ''' Fills the summary boxes. Opening amount is the grid's amount sum plus the last closing
    ''' balance, credit value is the sum of "Credit Card" rows, and system cash is the first minus
    ''' the second.
    ''' </summary>
    Private Sub GetTotals(ByVal objOpeningBalanceDate As Object)
        Try
            Dim dCreditCardValue As Double = 0
            ' Only rows whose ChargeTo text is exactly "Credit Card" count as card money.
            For Each grdRow As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows()
                If grdRow.Cells(EnumGridAccountTransaction.ChargeTo).Value = "Credit Card" Then
                    dCreditCardValue += grdRow.Cells(EnumGridAccountTransaction.Amount).Value
                End If
            Next
            Dim objShopOpeningBalance As New Model.ShopOpeningBalance
            objShopOpeningBalance = (New DAL.ShopAccountTransactionDAL).GetLastClosingBalance(gObjUserInfo.ShopInfo.ShopID, objOpeningBalanceDate)
            txtOpeningBalance.Text = CStr(objShopOpeningBalance.OpeningBalance)

            ' For example, a grid sum of 1000, an opening balance of 200 and 300 in credit-card
            ' rows give 1200 opening amount, 300 credit value and 900 system cash.
            txtOpeningAmount.Text = grdAllRecords.GetTotal(Me.grdAllRecords.RootTable.Columns(EnumGridAccountTransaction.Amount), Janus.Windows.GridEX.AggregateFunction.Sum) + objShopOpeningBalance.OpeningBalance
            txtCreditValue.Text = dCreditCardValue
            txtSystemCash.Text = Val(txtOpeningAmount.Text) - dCreditCardValue
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Control Events"

    Private Sub frmShopAccountingTransaction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Removing before adding keeps exactly one subscription, however many times the form is
        ' activated. Selection changes are handled only after the first activation, so loading the
        ' grid in Load does not fill the inputs.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf Me.grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf Me.grdAllRecords_SelectionChanged
    End Sub

    Private Sub frmShopAccountingTransaction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Keyboard shortcuts mirror the buttons and act only while the matching button is
            ' enabled, so they obey the same mode and security rules.
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Call Me.Save()
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Call Me.Update()
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Call Me.Delete()
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then Call Me.ReSetControls()
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The security list must be loaded before ReSetControls, because ApplySecurity reads it to
    ''' enable buttons.
    ''' </summary>
    Private Sub frmShopAccountingTransaction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        mobjControlList = GetFormSecurityControls(EnumProjectForms.frmShopAccountingTransaction.ToString)
        ' The POS handler is detached while the combos are bound and the user's POS code is
        ' selected. Binding and assigning the text would otherwise trigger extra grid reloads and
        ' mode changes before loading finishes.
        RemoveHandler cboPOSCode.SelectedIndexChanged, AddressOf cboPOSCode_SelectedIndexChanged
        Me.FillCombos()
        cboPOSCode.Text = gObjUserInfo.POSCode
        Me.GetAllRecords()
        Me.ReSetControls()
        AddHandler cboPOSCode.SelectedIndexChanged, AddressOf cboPOSCode_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Copies the selected manual transaction into the inputs and enters Update mode. Empty grids,
    ''' unknown accounts and rows tied to a sale fall back to a fresh entry.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If grdAllRecords.RowCount = 0 Then
                Me.ReSetControls()
                Exit Sub
            End If
            ' If the total row is selected, the cursor moves to the last data row instead, and
            ' that move raises this event again for a real row.
            If CType(grdAllRecords.GetRow, Janus.Windows.GridEX.GridEXRow).RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
            If AccountExists() = False Then
                ReSetControls()
                Exit Sub
            End If
            ' Rows with a SaleID come from sales and are not edited here; only rows without one
            ' are loaded for editing.
            If IsDBNull(CType(grdAllRecords.GetRow, Janus.Windows.GridEX.GridEXRow).Cells(EnumGridAccountTransaction.SaleID).Value) = True Then

                Me.dtTransactionDate.Value = CDate(IIf(IsDBNull(grdAllRecords.GetValue(EnumGridAccountTransaction.Dated).ToString), Date.Today, grdAllRecords.GetValue(EnumGridAccountTransaction.Dated).ToString))
                Me.cboChargeToAccount.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridAccountTransaction.ChargeToID).ToString), 0, CInt(grdAllRecords.GetValue(EnumGridAccountTransaction.ChargeToID)))
                Me.txtAmount.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridAccountTransaction.Amount).ToString), "", grdAllRecords.GetValue(EnumGridAccountTransaction.Amount).ToString)
                Me.txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridAccountTransaction.Comments).ToString), "", grdAllRecords.GetValue(EnumGridAccountTransaction.Comments).ToString)
                ' Shows the data layer's daily quantity for the shop on the loaded transaction's
                ' date.
                Me.lblQty.Text = New DAL.ShopAccountTransactionDAL().GetDailyQuantity(dtTransactionDate.Value, gObjUserInfo.ShopInfo.ShopID)

                Me.ApplySecurity(EnumDataMode.Update)
            Else
                ReSetControls()
                Exit Sub
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            ReSetControls()
        End Try
    End Sub

    Private Sub frmShopAccountingTransaction_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Shared click handler that dispatches on the sender button's name to the matching action.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, _
                                                                                                       btnExit.Click, _
                                                                                                       btnDelete.Click, _
                                                                                                       btnUpdate.Click, _
                                                                                                       btnSave.Click, _
                                                                                                       btnCancel.Click

        Try
            Dim btnTemp As Button = CType(sender, Button)

            If btnTemp.Name = btnNew.Name Then
                Me.ReSetControls()
            ElseIf btnTemp.Name = btnSave.Name Then
                Me.Save()
            ElseIf btnTemp.Name = btnUpdate.Name Then
                Me.Update()
            ElseIf btnTemp.Name = btnDelete.Name Then
                Me.Delete()
            ElseIf btnTemp.Name = btnCancel.Name Then
                ' Cancel reloads the selected row. Manual rows return to Update mode; sale rows
                ' and rows with unknown accounts get a cleared amount and None mode, so nothing
                ' can be saved or changed.
                grdAllRecords_SelectionChanged(Nothing, Nothing)
                If AccountExists() Then
                    If IsDBNull(CType(grdAllRecords.GetRow, Janus.Windows.GridEX.GridEXRow).Cells(EnumGridAccountTransaction.SaleID).Value) Then
                        Me.ApplySecurity(EnumDataMode.Update)
                    Else
                        Me.txtAmount.Text = String.Empty
                        Me.ApplySecurity(EnumDataMode.None)
                    End If
                Else
                    Me.txtAmount.Text = String.Empty
                    Me.ApplySecurity(EnumDataMode.None)
                End If
            ElseIf btnTemp.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' The model is cleared after every button action, so no later action can reuse a
            ' transaction built for an earlier one.
            mobjModelShopAcctTransaction = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Moves the grid cursor. Changing Row raises the selection event, which reloads the inputs for
    ''' the new row.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click, _
                                                                                            btnPrevious.Click, _
                                                                                            btnFirst.Click, _
                                                                                            btnLast.Click
        Try
            Dim btnTemp As Button = CType(sender, Button)

            If btnTemp.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnTemp.Name = btnPrevious.Name Then
                ' Previous stops at the first row instead of moving below index 0.
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnTemp.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnTemp.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btnCloseAccount_Click(sender As System.Object, e As System.EventArgs) Handles btnCloseAccount.Click
        ' Opens the account-closing form as an MDI child of this form's parent, styled like the
        ' other project forms.
        Dim objShopAcctClosing As New frmShopAccountClosing
        Try
            Dim objForm As MDIParent1
            objForm = Me.MdiParent
            objShopAcctClosing.MdiParent = objForm
            System.Windows.Forms.Application.DoEvents()
            ApplyStyleSheet(objShopAcctClosing, EnumProjectForms.frmShopAccountClosing, "Form")
            objShopAcctClosing.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When the search date changes, the form is locked for days already closed and the grid is
    ''' reloaded for that day.
    ''' </summary>
    Private Sub dtSearchDate_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dtSearchDate.Validating

        Try
            Dim dtLastClosingDate As Date = New DAL.ShopAccountTransactionDAL().GetLastClosingDate(gObjUserInfo.ShopInfo.ShopID, Me.dtSearchDate.Value, "")

            ' CDate(Nothing) is the minimum date value, and it stands for "no closing found" in
            ' this comparison.
            If dtLastClosingDate <> CDate(Nothing) Then
                ' A day on or before the last closing date is read-only: the main group box is
                ' disabled and Delete mode turns off every action button.
                If dtLastClosingDate.Date >= Me.dtSearchDate.Value.Date Then
                    Me.grpBoxMain.Enabled = False
                    Me.ApplySecurity(EnumDataMode.Delete)
                Else
                    Me.grpBoxMain.Enabled = True
                    Me.ApplySecurity(EnumDataMode.Update)
                End If
            Else
                Me.grpBoxMain.Enabled = True
                Me.ApplySecurity(EnumDataMode.Update)
            End If

            ' The opening balance is set here as well as by GetTotals during the reload that
            ' follows.
            Me.txtOpeningBalance.Text = New DAL.ShopAccountTransactionDAL().GetLastClosingBalance(gObjUserInfo.ShopInfo.ShopID, Me.dtSearchDate.Value).OpeningBalance

            Me.GetAllRecords("Search")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the newly chosen POS. Only the user's own POS allows adding; any other
    ''' POS is opened read-only through Delete mode.
    ''' </summary>
    Private Sub cboPOSCode_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboPOSCode.SelectedIndexChanged
        Try
            ' The selector is hidden for group type 1, and then changing its index does nothing.
            If cboPOSCode.Visible Then
                Me.GetAllRecords()
                If cboPOSCode.Text = gObjUserInfo.POSCode Then
                    ApplySecurity(EnumDataMode.Add)
                Else
                    ApplySecurity(EnumDataMode.Delete)
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

End Class
