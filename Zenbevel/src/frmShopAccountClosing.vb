' Records a shop's daily cash closing on a Windows Forms screen. It lists past closings for the
' logged-in user's shop in a grid and saves, updates or deletes them through
' ShopAccountClosingDAL. Buttons and Ctrl shortcuts lead into Save, Update and Delete, and each of
' these calls IsValidate. IsValidate ends by calling FillModel, which builds the shared
' mobjModelShopAcctClosing from the input boxes before the DAL call. After a change, GetAllRecords
' reloads the grid and the selection handler copies the chosen row back into the inputs.
' ApplySecurity then enables buttons by data mode and by the permission list loaded at form load.
Imports DAL
Imports Model
Imports Utility
Public Class frmShopAccountClosing

    Implements IGeneral

#Region "Enums"

    ''' <summary>
    ''' The values are used as numeric column indexes into the grid that RetrieveStructure builds,
    ''' so their order has to match the column order of the table returned by GetAll.
    ''' </summary>
    Enum EnumGridShopAccountClosing

        ClosingID
        ClosingDate
        FranchiseBalance
        ClosingBalance
        CashDifference
        Comments

    End Enum

#End Region

#Region "Variables"

    ''' <summary>
    ''' Holds the closing for the pending Save, Update or Delete; FillModel replaces it on every
    ''' validation and the shared button handler sets it back to Nothing after each click.
    ''' </summary>
    Dim mobjModelShopAcctClosing As ShopOpeningBalance
    ''' <summary>
    ''' Names of the controls the user may use, loaded at form load; a missing name (lookup returns
    ''' Nothing) keeps the matching button disabled in ApplySecurity.
    ''' </summary>
    Dim mobjControlList As Specialized.NameValueCollection

#End Region

#Region "Methods"

    ''' <summary>
    ''' GetAllRecords calls this right after RetrieveStructure, which rebuilds the columns, so the
    ''' hidden columns, sort locks and captions are set again on every reload.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings


        With grdAllRecords

            .RootTable.Columns(EnumGridShopAccountClosing.ClosingID).FormatString = ""
            .RootTable.Columns(EnumGridShopAccountClosing.ClosingID).Visible = False

            .RootTable.Columns(EnumGridShopAccountClosing.ClosingBalance).FormatString = ""
            .RootTable.Columns(EnumGridShopAccountClosing.CashDifference).FormatString = ""

            .RootTable.Columns(EnumGridShopAccountClosing.FranchiseBalance).FormatString = ""
            .RootTable.Columns(EnumGridShopAccountClosing.FranchiseBalance).Visible = False

            .RootTable.Columns(EnumGridShopAccountClosing.Comments).FormatString = ""

            .RootTable.Columns(EnumGridShopAccountClosing.ClosingDate).AllowSort = False
            .RootTable.Columns(EnumGridShopAccountClosing.CashDifference).AllowSort = False
            .RootTable.Columns(EnumGridShopAccountClosing.ClosingBalance).AllowSort = False
            .RootTable.Columns(EnumGridShopAccountClosing.Comments).AllowSort = False

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        End With

    End Sub

    ''' <summary>
    ''' Sets enabled states by mode: View locks every input and action button, Save is new-record
    ''' entry with only Save and Cancel, EditDelete offers New, Update and Delete for a selected
    ''' row, and Undo returns to the idle New-only state.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            'set all the Security as saved state
            'set all the Security as saved state
            Me.dtClosingDate.Enabled = True
            Me.txtCashInHand.Enabled = True
            Me.txtComments.Enabled = True

            If Mode.ToString = EnumDataMode.View.ToString Then

                Me.dtClosingDate.Text = ""
                Me.txtCashInHand.Text = ""
                Me.txtComments.Text = ""
                Me.dtClosingDate.Enabled = False
                Me.txtClosingBalance.Enabled = False
                Me.txtCashDifference.Enabled = False
                Me.txtCashInHand.Enabled = False
                Me.txtComments.Enabled = False
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                SetNavigationButtons(EnumDataMode.View)

                Me.grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.Save.ToString Then

                Me.btnNew.Enabled = False

                ' Save is enabled only when "btnSave" is in the permission list, even in Save
                ' mode; Update and Delete follow the same rule below.
                If mobjControlList("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If

                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True

                Me.SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = False

            ElseIf Mode.ToString = EnumDataMode.EditDelete.ToString Then


                ' Only the row at index 0 stays editable; for any later row this recurses into
                ' View mode, which clears the date, cash-in-hand and comments boxes and disables
                ' every action button, leaving only the grid usable.
                If grdAllRecords.GetRow.RowIndex > 0 Then
                    ApplySecurity(EnumDataMode.View)

                Else

                    Me.btnNew.Enabled = True
                    Me.btnSave.Enabled = False

                    If mobjControlList("btnUpdate") Is Nothing Then
                        Me.btnUpdate.Enabled = False
                    Else
                        Me.btnUpdate.Enabled = True
                    End If

                    If mobjControlList("btnDelete") Is Nothing Then
                        Me.btnDelete.Enabled = False
                    Else
                        Me.btnDelete.Enabled = True
                    End If

                    Me.btnCancel.Enabled = False
                    Me.SetNavigationButtons(Mode)
                    Me.grdAllRecords.Enabled = True

                End If

            ElseIf Mode.ToString = EnumDataMode.Undo.ToString Then

                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True


            End If

            ' Export and print are switched off whenever they are not permitted, whatever the
            ' mode, and nothing here switches them back on.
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
    ''' Deletes the closing built from the current inputs. IsValidate in View mode skips the cash
    ''' checks and does not read the condition argument, so it only builds the model. The
    ''' confirmation defaults to its second button.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

        Try
            If IsValidate(EnumDataMode.View, "BackEndDeleteValidation") = True Then

                Dim dlgResult As DialogResult = Windows.Forms.DialogResult.Yes
                dlgResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)

                If dlgResult = Windows.Forms.DialogResult.Yes Then

                    Dim objDAL As New ShopAccountClosingDAL
                    If objDAL.Deleted(mobjModelShopAcctClosing) = True Then

                        ' Remembered before the reload so the cursor can return near the deleted
                        ' record; for example, deleting index 4 of 5 rows leaves 4 rows, so the
                        ' index clamps to 3, and an emptied grid gives -1, so no row is set.
                        Dim intCurrentRow As Integer = grdAllRecords.Row

                        Me.GetAllRecords()

                        ' Called directly so the inputs and button states follow whatever row the
                        ' reload selected.
                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)

                        If intCurrentRow > grdAllRecords.RowCount - 1 Then _
                            intCurrentRow = grdAllRecords.RowCount - 1

                        If intCurrentRow >= 0 Then _
                            Me.grdAllRecords.Row = intCurrentRow

                    End If
                End If

            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Builds a fresh model from the inputs each time. CType to Double throws InvalidCastException
    ''' when the closing balance or cash difference box is empty or not numeric.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Me.mobjModelShopAcctClosing = New ShopOpeningBalance

        With mobjModelShopAcctClosing
            .Dated = Me.dtClosingDate.Value
            .ClosingBalance = CType(txtClosingBalance.Text, Double)
            .ShopID = gObjUserInfo.ShopInfo.ShopID
            .CashDifference = CType(txtCashDifference.Text, Double)
            .Comments = txtComments.Text
            ' The payable-to-head-office amount comes from OpeningPayableToHO on a newly created
            ' ShopAccountClosingDAL, not from any input on the form.
            .FranchiseClosingPayableToHO = New ShopAccountClosingDAL().OpeningPayableToHO
            ' With the "Shift Type" setting equal to "Time", only the date part is kept, so 14:30
            ' on a day becomes midnight of that day; any other setting keeps the full date and
            ' time.
            If GetSystemConfigurationValue("Shift Type") = "Time" Then
                .TransactionTime = dtClosingDate.Value.Date
            Else
                .TransactionTime = dtClosingDate.Value
            End If

        End With

    End Sub

    ''' <summary>
    ''' Loads the closings of the current user's shop only. When no rows come back, the selection
    ''' handler is called directly so ReSetControls puts the form into blank new-entry mode.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim dtblResult As DataTable = New DataTable
        Dim objDAL As New ShopAccountClosingDAL


        dtblResult = objDAL.GetAll(gObjUserInfo.ShopInfo.ShopID)

        Me.grdAllRecords.DataSource = dtblResult
        Me.grdAllRecords.RetrieveStructure()
        Me.ApplyGridSettings()
        If Me.grdAllRecords.RecordCount = 0 Then
            Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Only Save and EditDelete modes check cash in hand, which must be non-empty and numeric;
    ''' every mode that passes ends in FillModel, so a True result means the model is ready for the
    ''' DAL call.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If Mode = EnumDataMode.Save Or Mode = EnumDataMode.EditDelete Then
                If Me.txtCashInHand.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gMsgCashInHand"))
                    Me.txtCashInHand.Focus()
                    Return False
                ElseIf Me.txtCashInHand.Text.Trim <> String.Empty And Not IsNumeric(Me.txtCashInHand.Text.Trim) Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    Me.txtCashInHand.Focus()
                    Return False
                End If
            End If

            Call FillModel()

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Clears the inputs, sets the date to the server's current date and time, and switches to Save
    ''' mode; used for New, at load and when the grid is empty.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

        txtClosingBalance.Text = ""
        txtCashDifference.Text = ""
        txtCashInHand.Text = ""
        txtComments.Text = ""
        dtClosingDate.Value = CBOCollectionDAL.GetServerDateTime

        ApplySecurity(EnumDataMode.Save)

    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the global save-confirmation flag is set, and returns True
    ''' only when the DAL Add succeeds. Errors are shown as messages instead of rethrown, so the
    ''' caller then gets the default False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Save) Then

                Dim dlgResult As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    dlgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If dlgResult = Windows.Forms.DialogResult.Yes Then
                    If New ShopAccountClosingDAL().Add(mobjModelShopAcctClosing) = True Then
                        Me.GetAllRecords()

                        ' Runs after the reload so the form ends blank in new-entry mode whatever
                        ' row the reload selected.
                        Me.ReSetControls()
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Save and View disable the four navigation buttons and EditDelete enables them; Undo matches
    ''' no branch, so they keep their previous state.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Save Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.EditDelete Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.View Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unlike Save, this always asks for confirmation. After the DAL update it reloads the grid and
    ''' reselects the row whose ClosingDate equals the model's Dated; if none matches, the reload's
    ''' selection stays.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

        Dim dlgResult As Windows.Forms.DialogResult
        Try
            If IsValidate(EnumDataMode.EditDelete) Then
                dlgResult = Windows.Forms.DialogResult.Yes
                dlgResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                If dlgResult = Windows.Forms.DialogResult.Yes Then
                    If New ShopAccountClosingDAL().Update(mobjModelShopAcctClosing) = True Then

                        GetAllRecords()
                        Dim intCounter As Short

                        For intCounter = 0 To grdAllRecords.RowCount - 1

                            ' The match compares full date-time values, so a row whose stored
                            ' closing date carries a different time than the picker is not found.
                            If grdAllRecords.GetRow(intCounter).Cells(EnumGridShopAccountClosing.ClosingDate).Value = mobjModelShopAcctClosing.Dated Then

                                grdAllRecords.Row = intCounter
                                Exit For

                            End If

                        Next

                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then _
                            Call ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))

                    End If

                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Events"

    Private Sub frmShopAccountClosing_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Ctrl+S, U, D, N, E and X mirror the action buttons and fire only when the matching button is
    ''' enabled, so ApplySecurity's mode and permission rules also govern the keyboard.
    ''' </summary>
    Private Sub frmShopAccountClosing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Me.Save()
                End If

            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Me.Update()
                End If

            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Me.Delete()
                End If

            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    Me.ReSetControls()
                End If

            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                ' Ctrl+E only reruns the selection handler; the Cancel click also applies
                ' EditDelete security afterwards.
                If btnCancel.Enabled = True Then
                    Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If

            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The permission list must be loaded first because ReSetControls calls ApplySecurity, which
    ''' reads it. The selection handler is attached only after the first load and reset, so the
    ''' first load ends in new-entry mode.
    ''' </summary>
    Private Sub frmShopAccountClosing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Utility.EnumProjectForms.frmShopAccountClosing.ToString)
            Me.FillCombos()
            Me.GetAllRecords()
            Me.ReSetControls()


            AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected row into the inputs; a null balance or difference shows as 0 and a null
    ''' comment as empty. A total row moves the selection one row up, which raises this event again
    ''' for a data row.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If grdAllRecords.RowCount = 0 Then
                Me.ReSetControls()
                Exit Sub
            End If
            If grdAllRecords.GetRow().RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
            Else
                Me.txtClosingBalance.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridShopAccountClosing.ClosingBalance)), 0, grdAllRecords.GetValue(EnumGridShopAccountClosing.ClosingBalance))
                Me.txtCashDifference.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridShopAccountClosing.CashDifference)), 0, grdAllRecords.GetValue(EnumGridShopAccountClosing.CashDifference))
                Me.dtClosingDate.Value = grdAllRecords.GetValue(EnumGridShopAccountClosing.ClosingDate)
                ' Cash in hand is not stored in the grid, so it is rebuilt as closing balance plus
                ' difference: a balance of 1000 with a difference of -50 shows 950.
                Me.txtCashInHand.Text = Val(Me.txtClosingBalance.Text) + Val(Me.txtCashDifference.Text)
                Me.txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridShopAccountClosing.Comments)), "", grdAllRecords.GetValue(EnumGridShopAccountClosing.Comments))
                ApplySecurity(Utility.EnumDataMode.EditDelete)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopAccountClosing_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' One handler serves all six action buttons and dispatches on the sender's Name. The Finally
    ''' block discards the model after every click, so no operation reuses a model from an earlier
    ''' one.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnSave.Click, btnUpdate.Click, btnNew.Click, btnDelete.Click, btnExit.Click

        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = Me.btnNew.Name Then
                Call Me.ReSetControls()
            ElseIf btn.Name = Me.btnSave.Name Then
                Call Me.Save()
            ElseIf btn.Name = Me.btnUpdate.Name Then
                Call Me.Update()
            ElseIf btn.Name = Me.btnDelete.Name Then
                Call Me.Delete()
            ElseIf btn.Name = Me.btnCancel.Name Then
                Call Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                ' The selection handler already applies EditDelete for a selected row; this call
                ' repeats it.
                Call ApplySecurity(Utility.EnumDataMode.EditDelete)
            ElseIf btn.Name = Me.btnExit.Name Then
                Me.Close()
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModelShopAcctClosing = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Moving the grid row raises SelectionChanged, which refills the inputs. Previous stops at
    ''' index 0, and Last goes to RowCount minus one.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnNext.Click, btnPrevious.Click, btnFirst.Click
        Try
            Dim btn As Button = CType(sender, Button)

            If btn.Name = Me.btnFirst.Name Then
                Me.grdAllRecords.Row = 0
            ElseIf btn.Name = Me.btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                End If
            ElseIf btn.Name = Me.btnNext.Name Then
                If Me.grdAllRecords.Row >= 0 Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row + 1
                End If
            ElseIf btn.Name = Me.btnLast.Name Then
                Me.grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the date picker loads the stored closing balance for the shop and date and presets
    ''' cash in hand to the same amount, so the difference starts at 0; for example, a balance of
    ''' 1200 gives cash in hand 1200 and difference 0.
    ''' </summary>
    Private Sub dtClosingDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtClosingDate.LostFocus
        Dim ObjShopOpeningBalance As New ShopOpeningBalance
        ObjShopOpeningBalance = New ShopAccountClosingDAL().GetShopClosingBalance(gObjUserInfo.ShopInfo.ShopID, dtClosingDate.Value)
        Me.txtClosingBalance.Text = ObjShopOpeningBalance.ClosingBalance
        Me.txtCashInHand.Text = ObjShopOpeningBalance.ClosingBalance
        Me.txtCashDifference.Text = Val(Me.txtCashInHand.Text) - Val(Me.txtClosingBalance.Text)
    End Sub

    ''' <summary>
    ''' Empty boxes become "0" before the difference is worked out as cash in hand minus closing
    ''' balance: a balance of 1200 and cash of 1150 gives -50, which the selection handler turns
    ''' back into 1150 by adding it to the balance.
    ''' </summary>
    Private Sub txtCashInHand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCashInHand.Validating
        If txtClosingBalance.Text.Trim.Length = 0 Then
            txtClosingBalance.Text = "0"
        End If
        If txtCashInHand.Text.Trim.Length = 0 Then
            txtCashInHand.Text = "0"
        End If
        If txtCashDifference.Text.Trim.Length = 0 Then
            txtCashDifference.Text = "0"
        End If
        Me.txtCashDifference.Text = Val(Me.txtCashInHand.Text) - Val(Me.txtClosingBalance.Text)
    End Sub

#End Region


End Class
