''' <summary>
''' Maintains the template fields (name, code and sort order) that belong to one line item, which
''' the user picks in the category combo box. Changing the combo reloads the grid with that line
''' item's rows and resets the editing controls. Picking a grid row copies its values into the text
''' boxes and switches the buttons to Edit mode. Save, Update and Delete each go through IsValidate,
''' which also rebuilds mobjModel via FillModel, then call TemplateDAL and reload the grid. Buttons
''' are enabled from mobjControlList, which Load fills before anything calls ApplySecurity.
''' </summary>
Public Class frmDefTemplate
    Implements IGeneral
    ''' <summary>
    ''' Security list for this form, keyed by control name. A key that is present enables the
    ''' matching button; a Nothing lookup disables it. ApplySecurity reads it, so it must be loaded
    ''' before the first ApplySecurity call.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt from the controls by FillModel on every IsValidate call and passed to TemplateDAL
    ''' Add, Update, Deleted and the validation checks. The shared button click handler sets it to
    ''' Nothing after each action.
    ''' </summary>
    Private mobjModel As Model.Template
    ''' <summary>
    ''' Id of the template row shown in the text boxes. ReSetControls sets it to 0 for a new entry,
    ''' SelectionChanged fills it from the grid, and FillModel copies it into Template_ID.
    ''' </summary>
    Private intPkId As Integer

    ''' <summary>
    ''' Column positions in the grid structure built from TemplateDAL.GetAll, read with GetValue in
    ''' SelectionChanged. If the data-access column order changes, values come from the wrong
    ''' columns; Update also relies on column 0 being the template id.
    ''' </summary>
    Private Enum EnumGridTemplate
        Template_id = 0
        line_item_id = 1
        field_Name = 2
        field_Code = 3
        SortOrder = 4
        Comments = 5
        ISReadOnly = 6
    End Enum

#Region "Methods from Interface"

    ''' <summary>
    ''' Hides the id columns (0 and 1) and sizes the name and sort order columns. GetAllRecords
    ''' calls it after each RetrieveStructure, because the grid's columns are rebuilt on every
    ''' reload.
    ''' </summary>
    Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns.Item(0).FormatString = ""
            grdAllRecords.RootTable.Columns.Item(1).Visible = (False)
            grdAllRecords.RootTable.Columns.Item(0).FormatString = ""
            grdAllRecords.RootTable.Columns.Item(0).Visible = (False)
            grdAllRecords.RootTable.Columns.Item(2).Width = (200)
            grdAllRecords.RootTable.Columns.Item(4).Width = (70)
            grdAllRecords.RootTable.Columns.Item(4).FormatString = ""
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' All three text boxes are re-enabled first, so only View mode leaves them disabled. The mode
    ''' is compared through ToString, which matches on the enum member name.
    ''' </summary>
    Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            txtName.Enabled = True
            txtCode.Enabled = True
            txtSortOrder.Enabled = True
            If Mode.ToString = Utility.EnumDataMode.View.ToString Then

                ' View mode is used when the placeholder line item is selected. Its fields are
                ' blanked and every action button is turned off, so nothing can be saved without a
                ' real line item.
                txtName.Text = ""
                txtCode.Text = ""
                txtSortOrder.Text = ""

                txtName.Enabled = False
                txtCode.Enabled = False
                txtSortOrder.Enabled = False

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' SetNavigationButtons only acts on New and Edit, so in View mode the navigation
                ' buttons keep their previous state.
                SetNavigationButtons(Utility.EnumDataMode.View)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = Utility.EnumDataMode.New.ToString Then
                ' New mode disables the grid so that clicking a row cannot overwrite the entry
                ' being typed. Save is enabled only when "btnSave" is in the security list.
                btnNew.Enabled = False

                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Utility.EnumDataMode.New)
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then
                ' Edit mode offers New, plus Update and Delete when the security list allows them.
                ' Cancel is off because the fields already match the grid row.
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
                grdAllRecords.Focus()
            ElseIf Mode.ToString = Utility.EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If
            ' Export and Print are only ever disabled here when they are missing from the security
            ' list; this method never enables them.
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validation runs in Edit mode with the "BackEndDeleteValidation" condition, so the result
    ''' comes from TemplateDAL.IsValidateForDelete. The confirmation defaults to the second button,
    ''' so pressing Enter does not delete.
    ''' </summary>
    Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If Me.IsValidate(Utility.EnumDataMode.Edit, "BackEndDeleteValidation") = True Then
                Dim strMessage As String
                Dim result As DialogResult = DialogResult.Yes
                strMessage = ModUtlGlobalFunctions.GetMessageString("gstrMsgDelete")
                result = ModUtlGlobalFunctions.ShowConfirmationMessage(strMessage, MessageBoxDefaultButton.Button2)
                If result = Windows.Forms.DialogResult.Yes Then
                    If New DAL.TemplateDAL().Deleted(mobjModel) Then
                        ' Keeps the old row position after the reload. Example: with 5 rows,
                        ' deleting index 4 leaves indexes 0 to 3, so intRow is clamped to 3. If
                        ' the list is now empty, intRow becomes -1 and the row is not set.
                        Dim intRow As Integer = grdAllRecords.Row
                        GetAllRecords()
                        Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If intRow > grdAllRecords.RowCount - 1 Then intRow = grdAllRecords.RowCount - 1
                        If intRow >= 0 Then grdAllRecords.Row = intRow
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds a placeholder row with ID 0 at index 0. SelectedIndex 0 therefore means no line item:
    ''' cboCategory_SelectedIndexChanged switches to View mode, and ReSetControls skips the code
    ''' length lookup.
    ''' </summary>
    Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim objTable As DataTable
            Dim dr As DataRow
            objTable = (New DAL.LineItemDAL).GetAll("", 0, "1")
            dr = objTable.NewRow()
            dr("Line Item ID") = 0
            dr("Line Item Name") = ModUtlVariables.gstrComboZeroIndexString
            objTable.Rows.InsertAt(dr, 0)
            Me.cboCategory.DisplayMember = "Line Item Name"
            Me.cboCategory.ValueMember = "Line Item ID"
            Me.cboCategory.DataSource = objTable
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Always creates a new Template from the current controls. SortOrder is taken from the text
    ''' box, so in New or Edit mode it relies on IsValidate having left a number there, or "0" for a
    ''' blank.
    ''' </summary>
    Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New Model.Template()
            With mobjModel
                .Template_ID = intPkId
                .Line_item_Id = cboCategory.SelectedValue
                .Field_Name = txtName.Text.Trim
                .Field_Code = txtCode.Text.Trim
                .SortOrder = txtSortOrder.Text.Trim
                ' Fixed activity log values; the screen title comes from the tab caption and the
                ' user from the logged-in user info.
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = Me.TabPgTemplate.Text
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = ModUtlVariables.gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fetches every template and filters it in memory by the combo's line item id. With the
    ''' placeholder selected, the filter is "[Line Item ID] = 0".
    ''' </summary>
    Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim objApprDt As DataTable = New DAL.TemplateDAL().GetAll()
            Dim objView As New DataView
            objView = Utility.GetFilterDataFromDataTable(objApprDt, "[Line Item ID] = " & CInt(cboCategory.SelectedValue))
            grdAllRecords.DataSource = objView
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            ' Refreshes the shared template list in the application hash table after each reload,
            ' so other code sees the current rows.
            ModUtlGlobalFunctions.AddTemplateListToHashTable()

            ' Called directly so that an empty list still resets the editing controls to a
            ' new-entry state.
            If grdAllRecords.RecordCount = 0 Then
                Call grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Field checks run only in New and Edit modes; each failure shows a message, focuses the field
    ''' and returns False. FillModel runs in every mode, so mobjModel is always rebuilt before the
    ''' data-access check.
    ''' </summary>
    Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = Utility.EnumDataMode.New Or Mode = Utility.EnumDataMode.Edit Then
                If txtName.Text.Trim = String.Empty Then
                    ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgNameRequired"))
                    txtName.Focus()
                    Return (False)
                End If
                If txtCode.Text.Trim = String.Empty Then
                    ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgCodeRequired"))
                    txtCode.Focus()
                    Return (False)
                End If
                ' A blank sort order becomes "0". A non-numeric value such as "1a" is rejected.
                If txtSortOrder.Text.Trim = String.Empty Then
                    txtSortOrder.Text = 0
                ElseIf txtSortOrder.Text.Trim <> String.Empty And Not IsNumeric(txtSortOrder.Text.Trim) Then
                    ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgWrongInput"))
                    txtSortOrder.Focus()
                    Return (False)
                End If
            End If
            FillModel()
            If Condition = "BackEndDeleteValidation" Then
                Return (New DAL.TemplateDAL().IsValidateForDelete(mobjModel))
            Else
                ' The return value of IsValidateForSave is discarded, so a save-side rejection
                ' reaches Save or Update only as an exception, where its message picks the field
                ' to focus.
                Call New DAL.TemplateDAL().IsValidateForSave(mobjModel)
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Puts the form into new-entry state. intPkId 0 makes FillModel build a model with Template_ID
    ''' 0, and the method ends with ApplySecurity in New mode.
    ''' </summary>
    Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            txtName.Text = String.Empty
            txtName.Tag = Nothing
            txtCode.Text = String.Empty
            txtSortOrder.Text = 0
            txtName.Focus()

            ' The code length limit depends on the selected line item, looked up in the cached
            ' LineItems table. That line item must be in the cache, or Rows(0) throws. With the
            ' placeholder selected, the previous MaxLength is kept.
            If cboCategory.SelectedIndex > 0 Then
                Dim objDataTable As DataTable = Utility.gObjMyAppHashTable.Item(Utility.EnumHashTableKeyConstants.LineItems.ToString)
                Dim objDV As DataView = Utility.GetFilterDataFromDataTable(objDataTable, "[Line Item ID] = " & cboCategory.SelectedValue)
                Dim blnIsWithColor As Boolean = objDV.ToTable.Rows(0).Item("With Size Color")
                If blnIsWithColor Then
                    ' Example: if product_code_length is "10", MaxLength becomes 7. Val turns the
                    ' configuration string into a number before 3 is subtracted.
                    txtCode.MaxLength = Val(Utility.GetSystemConfigurationValue("product_code_length")) - 3
                Else
                    ' Line items without size and color use the variable length setting when
                    ' "variable_length_code" is true, and the fixed product code length otherwise.
                    If CType(Utility.GetSystemConfigurationValue("variable_length_code"), Boolean) Then
                        txtCode.MaxLength = Val(Utility.GetSystemConfigurationValue("variable_product_code_length")) - 3
                    Else
                        txtCode.MaxLength = Val(Utility.GetSystemConfigurationValue("product_code_length")) - 3
                    End If
                End If
            End If
            ApplySecurity(Utility.EnumDataMode.New)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validates in New mode, which also fills mobjModel for Add. The confirmation is shown only
    ''' when the global flag asks for it; otherwise result stays Yes. A successful add reloads the
    ''' grid and clears the form for the next entry.
    ''' </summary>
    Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(Utility.EnumDataMode.New) Then
                Dim strMessage As String = ModUtlGlobalFunctions.GetMessageString("gstrMsgSave")
                Dim result As DialogResult = DialogResult.Yes
                If ModUtlVariables.gblnShowSaveConfirmationMessages = True Then
                    result = ModUtlGlobalFunctions.ShowConfirmationMessage(strMessage, MessageBoxDefaultButton.Button1)
                End If
                If result = Windows.Forms.DialogResult.Yes Then
                    If New DAL.TemplateDAL().Add(mobjModel) Then
                        GetAllRecords()
                        ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Exception messages are compared case-insensitively with the duplicate name and
            ' duplicate code texts to move focus to the field at fault. The exception is rethrown
            ' so the calling handler shows the message.
            If ex.Message.ToLower = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName").ToLower Then
                txtName.Focus()
                Throw ex
            ElseIf ex.Message.ToLower = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateCode").ToLower Then
                txtCode.Focus()
                Throw ex
            ElseIf ex.Message = ex.Message Then
                txtName.Focus()
                Throw ex
            Else
                Throw ex
            End If
        End Try
    End Function

    Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Only New (all navigation off) and Edit (all on) change anything; any other mode leaves the
    ''' buttons as they are.
    ''' </summary>
    Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.Edit Then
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
    ''' Unlike Save, the confirmation is always shown here. After the update, the grid is reloaded
    ''' and the loop finds the row whose column 0 equals the saved Template_ID, so the same record
    ''' stays selected.
    ''' </summary>
    Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(Utility.EnumDataMode.Edit) Then
                Dim strMessage As String
                Dim result As DialogResult = DialogResult.Yes
                strMessage = ModUtlGlobalFunctions.GetMessageString("gstrMsgUpdate")
                result = ModUtlGlobalFunctions.ShowConfirmationMessage(strMessage, MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then
                    If New DAL.TemplateDAL().Update(mobjModel) Then
                        GetAllRecords()
                        Dim intRecordIndex As Short = 0
                        For intRecordIndex = 0 To grdAllRecords.RowCount - 1 Step 1
                            If grdAllRecords.GetRow(intRecordIndex).Cells.Item(0).Value = mobjModel.Template_ID Then
                                grdAllRecords.Row = intRecordIndex
                                Exit For
                            End If
                        Next
                        ' Refreshes the text boxes and the Edit-mode buttons from the row that was
                        ' just selected.
                        Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If ModUtlVariables.gblnShowAfterUpdateMessages = True Then ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If
        Catch ex As Exception
            ' Same focus rules as Save: a duplicate name focuses txtName, and a duplicate code
            ' focuses txtCode.
            If ex.Message.ToLower = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName").ToLower Then
                txtName.Focus()
                Throw ex
            ElseIf ex.Message.ToLower = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateCode").ToLower Then
                txtCode.Focus()
                Throw ex
            ElseIf ex.Message = ex.Message Then
                txtName.Focus()
                Throw ex
            Else
                Throw ex
            End If
        End Try
    End Function

#End Region

#Region "Form Specific Methods & Functions"

    ''' <summary>
    ''' Removing the handler before adding it keeps repeated activations from attaching it more than
    ''' once.
    ''' </summary>
    Private Sub frmDefTemplate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ModUtlGlobalFunctions.SetShopComboOnMDI(False)
            RemoveHandler grdAllRecords.SelectionChanged, AddressOf Me.grdAllRecords_SelectionChanged
            AddHandler grdAllRecords.SelectionChanged, AddressOf Me.grdAllRecords_SelectionChanged

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub frmDefTemplate_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    ''' <summary>
    ''' Order matters: the security list must exist before ApplySecurity runs, and the combo must be
    ''' filled before GetAllRecords filters by its value. The combo handler is then called directly
    ''' to apply View or New mode for the initial selection.
    ''' </summary>
    Private Sub frmDefTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)

            Call FillCombos()
            Call GetAllRecords()
            Call ReSetControls()

            Call cboCategory_SelectedIndexChanged(Me, New EventArgs)

            Me.ActiveControl = cboCategory
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A single handler for the action buttons, dispatched on the sender's Name. Cancel re-reads
    ''' the current grid row, which discards any edits. Errors are shown here, and mobjModel is
    ''' cleared after every action.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click
        Try
            Select Case DirectCast(sender, Button).Name
                Case btnNew.Name
                    ReSetControls()
                Case btnSave.Name
                    Save()
                Case btnUpdate.Name
                    Update()
                Case btnDelete.Name
                    Delete()
                Case btnCancel.Name
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                Case btnExit.Name
                    Me.Close()
            End Select

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Previous stops at the first row. Any exception raised while setting Row is ignored.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Select Case DirectCast(sender, Button).Name
                Case btnFirst.Name
                    grdAllRecords.Row = 0
                Case btnPrevious.Name
                    If grdAllRecords.Row > 0 Then grdAllRecords.Row -= 1
                Case btnNext.Name
                    If grdAllRecords.Row >= 0 Then grdAllRecords.Row += 1
                Case btnLast.Name
                    grdAllRecords.Row = grdAllRecords.RowCount - 1
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An empty grid resets the form to New mode. Otherwise, the selected row's values are copied
    ''' into the text boxes and Edit mode is applied.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        Try
            If grdAllRecords.RowCount = 0 Then
                Call ReSetControls()
            Else
                ' The grid's new-record row holds no data, so the selection moves back one row and
                ' this handler stops. The next selection change loads the real row.
                If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                    Exit Sub
                End If
                intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridTemplate.Template_id).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridTemplate.Template_id).ToString))
                txtName.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridTemplate.field_Name).ToString), " ", grdAllRecords.GetValue(EnumGridTemplate.field_Name).ToString)
                txtCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridTemplate.field_Code).ToString), " ", grdAllRecords.GetValue(EnumGridTemplate.field_Code).ToString)
                txtSortOrder.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridTemplate.SortOrder).ToString), 0, grdAllRecords.GetValue(EnumGridTemplate.SortOrder).ToString)
                ApplySecurity(Utility.EnumDataMode.Edit)
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the chosen line item. The placeholder at index 0 means View mode; any
    ''' real line item resets the form for a new entry and sets the code length for it.
    ''' </summary>
    Private Sub cboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCategory.SelectedIndexChanged
        GetAllRecords()
        If cboCategory.SelectedIndex = 0 Then
            ApplySecurity(Utility.EnumDataMode.View)
        Else
            ReSetControls()
        End If
        cboCategory.Focus()
    End Sub

    ''' <summary>
    ''' Each shortcut runs only when its matching button is enabled, so the same security and mode
    ''' rules apply. Unlike the button handler, these calls do not clear mobjModel afterwards.
    ''' </summary>
    Private Sub frmDefTemplate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try
            If e.Control And e.KeyCode = Keys.S Then 'control and s key
                If btnSave.Enabled Then
                    Call Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then 'control and u key
                If btnUpdate.Enabled Then
                    Call Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then 'control and d key
                If btnDelete.Enabled Then
                    Call Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then 'control and n key
                If btnNew.Enabled Then
                    Call ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then 'control and e key
                If btnCancel.Enabled Then
                    Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then 'control and x key
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
    End Sub

    ''' <summary>
    ''' Backspace always passes. Any other character must match \w, and underscore is blocked even
    ''' though \w matches it. For example, "A" and "7" are accepted, while "-" and "_" are rejected.
    ''' </summary>
    Private Sub txtCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCode.KeyPress
        Try
            If e.KeyChar <> Chr(Keys.Back) Then
                If e.KeyChar = "_"c Then
                    e.Handled = True
                ElseIf Not System.Text.RegularExpressions.Regex.IsMatch(CType(e.KeyChar, String), ("\w")) Then
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
