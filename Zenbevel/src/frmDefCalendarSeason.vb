' Maintains the calendar season list in a Janus grid and lets the user add, edit and delete a
' season through text boxes and two date pickers. On load, the form gets the user's security
' control list, binds every season from the data layer to the grid, and clears the inputs.
' Selecting a grid row copies its values into the inputs and switches the buttons to edit or
' read-only mode through ApplySecurity. Save, Update and Delete all go through IsValidate, which
' fills the model before the data layer is called. Each of them then reloads the grid and
' reselects a row, and that reselection refills the inputs.
Option Explicit On
Imports Utility.ModGlobalFunctions
Imports Utility.ModuleFunctions
Imports Utility.Utility
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlVariables
Public Class frmDefCalendarSeason
    Implements Utility.IGeneral
    ''' <summary>
    ''' Security control names for this form, loaded in Load before anything calls ApplySecurity. A
    ''' button whose name is missing from this list stays disabled.
    ''' </summary>
    Dim mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Model built by FillModel and passed to the data layer. The button handler sets it back to
    ''' Nothing after each button action, so it only lives for the length of one operation.
    ''' </summary>
    Dim mobjModel As Model.CalSeason
    ''' <summary>
    ''' Primary key of the season shown in the inputs. ReSetControls sets it to 0, which marks a new
    ''' record; selecting a grid row loads the row's key.
    ''' </summary>
    Dim intPkId As Integer
    ''' <summary>
    ''' Used as grid column indexes, so the order here has to match the column order of the table
    ''' returned by the data layer's GetAll. RetrieveStructure builds the columns from that table.
    ''' </summary>
    Private Enum EnumGridCalSeason
        CalSeasonID
        CalSeasonName
        CalSeasonCode
        StartSeason
        EndSeason
        SortOrder
        Comments
        ISReadOnly
    End Enum

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Condition is ignored, so every season is always loaded. RetrieveStructure rebuilds the
    ''' columns on each reload, which is why ApplyGridSettings has to run again after it every time.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
        Try
            Dim objDTGeneral As DataTable = (New DAL.CalSeasonDAL).GetAll("")
            grdAllRecords.DataSource = objDTGeneral
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            AddCalendarSeasonListToHashTable()
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Hides the key and read-only flag columns, sets the widths, and clears the number formats on
    ''' the ID and sort order columns. The captions then come from the shared caption settings for
    ''' this form and grid.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGridCalSeason.CalSeasonID).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridCalSeason.CalSeasonID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCalSeason.ISReadOnly).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCalSeason.CalSeasonName).Width = 200
            grdAllRecords.RootTable.Columns(EnumGridCalSeason.Comments).Width = 500
            grdAllRecords.RootTable.Columns(EnumGridCalSeason.SortOrder).Width = 70
            grdAllRecords.RootTable.Columns(EnumGridCalSeason.SortOrder).FormatString = ""
            ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, Me.grdAllRecords, "")
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' ClearMode disables these buttons. PopulateMode, Edit and ReadOnlyMode enable them.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.ClearMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.PopulateMode Or mode = EnumDataMode.Edit Or mode = EnumDataMode.ReadOnlyMode Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into new-record state. The key is zeroed, the inputs are emptied, and the date
    ''' pickers are unchecked so an empty date is saved as Date.MinValue. ClearMode disables the
    ''' grid so a row selection cannot overwrite what the user is typing.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try
            intPkId = 0
            txtName.Text = String.Empty
            txtName.Tag = Nothing
            txtCode.Text = String.Empty
            txtSortOrder.Text = 0
            txtComments.Text = String.Empty
            dtpEndDate.Checked = False
            dtpFromDate.Checked = False
            Me.ActiveControl = txtName
            ApplySecurity(EnumDataMode.ClearMode)
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Modes are compared by their names. Save, Update and Delete are turned on only when the mode
    ''' allows them and the button's name is in the security list. Export and Print on the grid bar
    ''' are turned off whenever they are missing from the list, whatever the mode.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            If Mode.ToString() = EnumDataMode.Populate.ToString() Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.PopulateMode)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString() = EnumDataMode.ClearMode.ToString() Then
                btnNew.Enabled = False
                ' In ClearMode, Cancel stays available so the user can return to the selected row.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString() = EnumDataMode.Edit.ToString() Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                ' Edit and ReadOnly modes give focus back to the grid so the arrow keys move
                ' between records straight away.
                grdAllRecords.Focus()
            ElseIf Mode.ToString() = EnumDataMode.ReadOnlyMode.ToString() Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Field checks run only for ClearMode and Edit. The default View mode skips them but still
    ''' fills the model and calls the DAL. Only the first failing field is reported, in the order
    ''' name, code, sort order.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            ' Empty sort order text is replaced with 0 instead of being rejected, so the CInt call
            ' in FillModel does not fail. A numeric value such as 1.5 passes here, and CInt later
            ' rounds it to 2.
            If Mode = EnumDataMode.ClearMode Or Mode = EnumDataMode.Edit Then
                If txtName.Text.Trim() = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    txtName.Focus()
                    Return False
                ElseIf txtCode.Text.Trim() = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtCode.Focus()
                    Return False
                ElseIf txtSortOrder.Text.Trim() = String.Empty Then
                    txtSortOrder.Text = CStr(0)
                ElseIf txtSortOrder.Text.Trim() <> String.Empty And Not IsNumeric(txtSortOrder.Text.Trim()) Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    txtSortOrder.Focus()
                    Return False
                End If

            End If
            ' The model is filled even when validation was skipped, because Save, Update and
            ' Delete all pass mobjModel to the data layer.
            FillModel()
            ' For a delete, the data layer's answer decides the result. For a save or update, the
            ' data layer check runs but the function still returns True, so that check can only
            ' stop the operation by throwing.
            If Condition = "BackEndDeleteValidation" Then
                Return (New DAL.CalSeasonDAL).IsValidateForDelete(mobjModel)
            Else
                Call (New DAL.CalSeasonDAL).IsValidateForSave(mobjModel)
                Return True
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Creates a fresh model each time from the current inputs and the key. The ActivityLog part
    ''' records the tab caption as the screen title, a fixed log group, ShopID -1 and the logged-in
    ''' user.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
        Try
            mobjModel = New Model.CalSeason
            With mobjModel
                .CalSeasonID = CStr(intPkId)
                .CalSeasonName = txtName.Text.Trim()
                .CalSeasonCode = txtCode.Text.Trim()
                ' An unchecked date picker is stored as Date.MinValue, which is how the empty date
                ' case reaches the data layer.
                .StartSeason = CDate(IIf(dtpFromDate.Checked, dtpFromDate.Value, Date.MinValue))
                .EndSeason = CDate(IIf(dtpEndDate.Checked, dtpEndDate.Value, Date.MinValue))
                .SortOrder = CInt(txtSortOrder.Text.Trim())
                .Comments = txtComments.Text.Trim()
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = TabPgCalSeason.Text
                .ActivityLog.LogGroup = "Configuration -> Misc"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Validates in ClearMode, then asks for confirmation only when the global save-confirmation
    ''' flag is set; otherwise the answer defaults to Yes.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save
        Dim msgRes As DialogResult
        Try

            If IsValidate(EnumDataMode.ClearMode) Then
                msgRes = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    msgRes = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If msgRes = DialogResult.Yes Then
                    If (New DAL.CalSeasonDAL).Add(mobjModel) = True Then
                        GetAllRecords()
                        ' After the reload, looks for the row whose ID equals the model's ID and
                        ' selects it. SelectionChanged loads that row, and ReSetControls then
                        ' clears the inputs for the next new entry.
                        For i As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(EnumGridCalSeason.CalSeasonID).Value = mobjModel.CalSeasonID Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ReSetControls()
                    End If
                End If
            End If
        Catch Ex As Exception
            ' The data layer reports duplicates by message text. A matching message is shown and
            ' focus goes to the field in question, and the function returns False. Any other error
            ' is passed up to the caller.
            If Ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(Ex.Message)
                txtName.Focus()
            ElseIf Ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(Ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw Ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Unlike Save, Update always asks for confirmation. The information message after the update
    ''' depends on its own global flag.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update
        Dim msgRes As DialogResult
        Try
            If IsValidate(EnumDataMode.Edit) Then
                msgRes = DialogResult.Yes
                msgRes = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If msgRes = DialogResult.Yes Then
                    If (New DAL.CalSeasonDAL).Update(mobjModel) = True Then
                        GetAllRecords()
                        For i As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(EnumGridCalSeason.CalSeasonID).Value = mobjModel.CalSeasonID Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If ModUtlVariables.gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            If Ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(Ex.Message)
                txtName.Focus()
            ElseIf Ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(Ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw Ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' The confirmation defaults to the second button, so pressing Enter does not confirm a delete.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete
        Dim msgRes As DialogResult
        Try
            If IsValidate(EnumDataMode.Edit, "BackEndDeleteValidation") Then
                msgRes = DialogResult.Yes
                msgRes = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If msgRes = DialogResult.Yes Then
                    If (New DAL.CalSeasonDAL).Deleted(mobjModel) = True Then
                        ' Remembers the selected index before the reload and limits it to the new
                        ' last row. For example, deleting index 4 of 5 rows leaves 4 rows, so
                        ' index 3 is selected. Deleting the only row gives -1, and the grid row is
                        ' left as it is.
                        Dim intRow As Integer = grdAllRecords.Row
                        GetAllRecords()
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If intRow > grdAllRecords.RowCount - 1 Then
                            intRow = grdAllRecords.RowCount - 1
                        End If
                        If intRow >= 0 Then
                            grdAllRecords.Row = intRow
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            txtName.Focus()
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Security has to be loaded first, because ReSetControls calls ApplySecurity, which reads
    ''' mobjControlList.
    ''' </summary>
    Private Sub frmCalendarSeason_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()
            ReSetControls()
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removing the handler before adding it keeps exactly one subscription, however often the form
    ''' is activated. The handler is not attached with Handles, so the grid binding in Load does not
    ''' raise it.
    ''' </summary>
    Private Sub frmCalendarSeason_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        Try
            SetShopComboOnMDI(False)
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler for all action buttons, chosen by the button's name. Errors are shown here
    ''' instead of being passed further up, and the model is cleared in Finally whatever the
    ''' outcome.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnCancel.Click, btnExit.Click, btnNew.Click, btnUpdate.Click
        Try
            Dim btnSaveObj As Button = DirectCast((sender), System.Windows.Forms.Button)
            If btnSaveObj.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnSaveObj.Name = btnSave.Name Then
                Save()
            ElseIf btnSaveObj.Name = btnUpdate.Name Then
                Update()
            ElseIf btnSaveObj.Name = btnDelete.Name Then
                Delete()
            ElseIf btnSaveObj.Name = btnCancel.Name Then
                ' Cancel reloads the selected row into the inputs, which drops unsaved edits and
                ' restores that row's mode.
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btnSaveObj.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moving the grid row raises SelectionChanged, which fills the inputs. Any error from a move
    ''' is caught and ignored here.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btnFirstObj As Button = DirectCast((sender), System.Windows.Forms.Button)
            If btnFirstObj.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnFirstObj.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnFirstObj.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnFirstObj.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Called by the grid and directly by other methods with Nothing arguments; it reads only the
    ''' grid's current row. An empty grid resets the form.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
            ElseIf grdAllRecords.GetRow().RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
            Else
                ' The numeric text conversions throw on non-numeric values, and the error is shown
                ' by the Catch below.
                intPkId = CInt((IIf(IsDBNull((grdAllRecords.GetValue(EnumGridCalSeason.CalSeasonID)).ToString), 0, Convert.ToInt32((grdAllRecords.GetValue(EnumGridCalSeason.CalSeasonID)).ToString))))
                txtName.Text = CStr((IIf(IsDBNull((grdAllRecords.GetValue(EnumGridCalSeason.CalSeasonName)).ToString), " ", (grdAllRecords.GetValue(EnumGridCalSeason.CalSeasonName)).ToString)))
                txtCode.Text = CStr((IIf(IsDBNull((grdAllRecords.GetValue(EnumGridCalSeason.CalSeasonCode)).ToString), " ", (grdAllRecords.GetValue(EnumGridCalSeason.CalSeasonCode)).ToString)))
                ' Whether a picker is checked depends only on whether the raw cell is DBNull, so
                ' an empty date unchecks it.
                dtpFromDate.Checked = CBool(IIf(IsDBNull(grdAllRecords.GetValue(EnumGridCalSeason.StartSeason)), False, True))
                ' Set as values: Mono's DateTimePicker takes Text only in its custom format (a null date
                ' leaves today, as an empty Text does).
                dtpFromDate.Value = CDate(IIf(IsDate(grdAllRecords.GetValue(EnumGridCalSeason.StartSeason)), grdAllRecords.GetValue(EnumGridCalSeason.StartSeason), Now))
                dtpEndDate.Checked = CBool(IIf(IsDBNull(grdAllRecords.GetValue(EnumGridCalSeason.EndSeason)), False, True))
                dtpEndDate.Value = CDate(IIf(IsDate(grdAllRecords.GetValue(EnumGridCalSeason.EndSeason)), grdAllRecords.GetValue(EnumGridCalSeason.EndSeason), Now))
                ' Val turns leading numeric text into a number, so a sort order of "7" shows as 7.
                txtSortOrder.Text = CStr((IIf(IsDBNull((grdAllRecords.GetValue(EnumGridCalSeason.SortOrder)).ToString), 0, Convert.ToInt32(Val((grdAllRecords.GetValue(EnumGridCalSeason.SortOrder)).ToString)))))
                txtComments.Text = CStr((IIf(IsDBNull((grdAllRecords.GetValue(EnumGridCalSeason.Comments)).ToString), " ", (grdAllRecords.GetValue(EnumGridCalSeason.Comments)).ToString)))
                ' The flag is compared in upper case, so "ReadOnly" or "readonly" in that column
                ' locks the row into ReadOnlyMode.
                If (IIf(UCase("" + (grdAllRecords.GetValue(EnumGridCalSeason.ISReadOnly)).ToString) = "READONLY", True, False)) = True Then
                    ApplySecurity(EnumDataMode.ReadOnlyMode)
                Else
                    ApplySecurity(EnumDataMode.Edit)
                End If
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Each shortcut runs only while its button is enabled, so the keyboard follows the same
    ''' security and mode rules as the buttons. Unlike the button handler, this path does not clear
    ''' the model afterwards.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then  'Ctrl +S
                If btnSave.Enabled Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then  'Ctrl +U
                If btnUpdate.Enabled Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then  'Ctrl +D
                If btnDelete.Enabled Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then  'Ctrl +N
                If btnNew.Enabled Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then  'Ctrl +E
                If btnCancel.Enabled Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then  'Ctrl +X
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the name into an empty code when the name field is left. For example, the name
    ''' "Summer" with an empty code sets the code to "Summer"; a code that is already filled in is
    ''' kept.
    ''' </summary>
    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If txtCode.Text.Trim.Length = 0 Then txtCode.Text = txtName.Text.Trim
    End Sub

    Private Sub frmCalendarSeason_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub


End Class
