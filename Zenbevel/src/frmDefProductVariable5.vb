' Implements a definition screen that lists, adds, edits and deletes ProductVariable5 records in a
' Janus grid, with text boxes for the selected record. Load fetches the security control list,
' fills the grid through ProductVariable5DAL, then resets the form to New mode. Selecting a grid
' row copies its values into the text boxes and switches the buttons to Edit or read-only mode.
' Save, Update and Delete each run IsValidate, which rebuilds mobjModel from the text boxes
' through FillModel. The DAL call then receives that model, and the grid is reloaded and
' reselected afterwards.
Imports Model
Imports DAL
Imports Utility


Public Class frmDefProductVariable5
    Implements IGeneral

    ''' <summary>
    ''' Holds the control names returned for this form by GetFormSecurityControls; ApplySecurity
    ''' enables Save, Update, Delete, Export and Print only when their name is present as a key,
    ''' because the indexer yields Nothing for a missing key.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt by every FillModel call, passed to the DAL by Save, Update and Delete, and set to
    ''' Nothing after each button click.
    ''' </summary>
    Private mobjModel As Model.ProductVariable5
    ''' <summary>
    ''' Id of the row loaded into the text boxes; ReSetControls sets it to 0, and FillModel copies
    ''' it into the model.
    ''' </summary>
    Private intPkId As Integer

#Region "GridControlEvent"

    ''' <summary>
    ''' The ordinal values (0 to 5) are used as grid column indexes, so their order must match the
    ''' column order of the table from GetAll; Value_Addition_By_Id is 0, which is why Save and
    ''' Update can read Cells(0) as the id.
    ''' </summary>
    Private Enum EnumGridProductVariable5
        Value_Addition_By_Id
        Name
        Code
        SortOrder
        Comments
        ISReadOnly
    End Enum

#End Region

#Region " Interface Implements "

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dtbAllRecords As DataTable

            ' The Condition argument is not passed on, so the full list is loaded every time.
            dtbAllRecords = New DAL.ProductVariable5DAL().GetAll("")

            grdAllRecords.DataSource = dtbAllRecords
            ' RetrieveStructure rebuilds the columns from the new table, so ApplyGridSettings has
            ' to run after it on every reload for the widths and hidden columns to apply to the
            ' fresh columns.
            grdAllRecords.RetrieveStructure()

            ApplyGridSettings()
            AddProductVariable5ListToHashTable()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' The id and read-only flag stay in the table for SelectionChanged to read but are
            ' hidden from the user.
            grdAllRecords.RootTable.Columns(EnumGridProductVariable5.Value_Addition_By_Id).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridProductVariable5.Value_Addition_By_Id).Visible = False

            grdAllRecords.RootTable.Columns(EnumGridProductVariable5.ISReadOnly).Visible = False


            grdAllRecords.RootTable.Columns(EnumGridProductVariable5.Name).Width = 200
            grdAllRecords.RootTable.Columns(EnumGridProductVariable5.Code).Width = 200
            grdAllRecords.RootTable.Columns(EnumGridProductVariable5.Comments).Width = 500

            grdAllRecords.RootTable.Columns(EnumGridProductVariable5.SortOrder).Width = 70
            grdAllRecords.RootTable.Columns(EnumGridProductVariable5.SortOrder).FormatString = ""

            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor

            ' Runs after the column settings, so captions are applied to the final column set for
            ' this form and grid name.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' Modes other than New and Edit leave the buttons as they are, so the LostFocus call
            ' from ApplySecurity changes nothing here.
            If mode = Utility.EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = Utility.EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' An id of 0 marks the text boxes as a new, unsaved record.
            Me.intPkId = 0
            Me.txtName.Text = String.Empty
            Me.txtName.Tag = Nothing
            Me.txtCode.Text = String.Empty
            ' The Integer 0 is converted implicitly to the text "0", which keeps the default sort
            ' order numeric for FillModel's CInt.
            Me.txtSortOrder.Text = 0
            Me.txtComments.Text = String.Empty

            Me.txtName.Focus()

            ' New mode disables the grid and navigation, so the user must save or cancel before
            ' choosing another row.
            ApplySecurity(Utility.EnumDataMode.[New])
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are compared through their names; each branch sets the full button state, and
            ' the Export and Print checks below run in every mode.
            If Mode.ToString() = EnumDataMode.Delete.ToString() Then

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.Edit)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString() = EnumDataMode.[New].ToString() Then

                btnNew.Enabled = False
                ' Save is enabled only when the security list contains btnSave.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                ' Cancel re-reads the selected row through SelectionChanged, and that call
                ' re-enables the grid.
                grdAllRecords.Enabled = False

            ElseIf Mode.ToString() = Utility.EnumDataMode.Edit.ToString() Then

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
                grdAllRecords.Focus()

            ElseIf Mode.ToString() = Utility.EnumDataMode.LostFocus.ToString() Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)

                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If

            ' These two are only ever disabled here, never re-enabled, so a missing security key
            ' keeps them off for the life of the form.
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

    ''' <summary>
    ''' With the default View mode the field checks are skipped. Delete passes Edit so that
    ''' FillModel gets a numeric sort order.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Only New and Edit check the fields; the checks stop at the first failure, focusing
            ' that field and returning False.
            If Mode = EnumDataMode.[New] Or Mode = EnumDataMode.Edit Then
                If txtName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    txtName.Focus()
                    Return False
                End If

                If txtCode.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtCode.Focus()
                    Return False
                End If

                If txtSortOrder.Text.Trim = String.Empty Then
                    ' A blank sort order becomes "0"; for example "  " is trimmed to empty,
                    ' replaced with 0, and FillModel then stores SortOrder 0.
                    txtSortOrder.Text = 0
                ElseIf (txtSortOrder.Text.Trim <> String.Empty) And Not (IsNumeric(txtSortOrder.Text.Trim)) Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    txtSortOrder.Focus()
                    Return False
                End If

            End If

            ' FillModel runs in every mode, so the DAL checks below always see the current text
            ' box values.
            FillModel()
            If Condition = "BackEndDeleteValidation" Then
                ' For deletes the result of the DAL check is returned directly, so a False from
                ' the DAL stops Delete before its confirmation prompt.
                Return New DAL.ProductVariable5DAL().IsValidateForDelete(mobjModel)
            Else
                ' The save check's return value is not used; this path returns True unless the
                ' call throws, and Save and Update catch the duplicate-name and duplicate-code
                ' messages such exceptions carry.
                Call New DAL.ProductVariable5DAL().IsValidateForSave(mobjModel)
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New Model.ProductVariable5()
            With mobjModel
                .Value_Addition_By_ID = Me.intPkId
                .Name = txtName.Text.Trim
                .Code = txtCode.Text.Trim
                ' CInt needs numeric text, which IsValidate ensures in New and Edit mode before
                ' calling here.
                .SortOrder = CInt(txtSortOrder.Text.Trim)
                .Comments = txtComments.Text.Trim

                ' The ActivityLog fields travel with the model to the DAL; the screen title comes
                ' from the tab text that Load sets from the system configuration.
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = Me.TabPgProductVariable5.Text
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = gObjUserInfo.UserID

            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim objDlResult As System.Windows.Forms.DialogResult
        Dim shtCurRowIndex As Short
        Try
            If Me.IsValidate(Utility.EnumDataMode.[New]) Then
                objDlResult = Windows.Forms.DialogResult.Yes
                ' Without the confirmation setting, objDlResult stays Yes and the record is added
                ' without asking.
                If gblnShowSaveConfirmationMessages Then objDlResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                If objDlResult = Windows.Forms.DialogResult.Yes Then
                    If New DAL.ProductVariable5DAL().Add(mobjModel) Then
                        GetAllRecords()
                        ' After the reload the new record is found by comparing the first cell of
                        ' each row with the model's id, and the grid moves to the first match.
                        For shtCurRowIndex = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(shtCurRowIndex).Cells(0).Value = mobjModel.Value_Addition_By_ID Then
                                grdAllRecords.Row = shtCurRowIndex
                                Exit For
                            End If
                        Next

                        ' Loads the selected row into the text boxes and applies its security,
                        ' then ReSetControls clears them again, leaving the form ready for the
                        ' next entry.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        Me.ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Exceptions are told apart by their message text: a duplicate name or code is shown
            ' and focuses the matching field; anything else is rethrown to btnSave_Click.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Dim objDlResult As System.Windows.Forms.DialogResult
        Dim shtCurRowIndex As Short
        Try
            If Me.IsValidate(Utility.EnumDataMode.Edit) Then
                objDlResult = Windows.Forms.DialogResult.Yes
                ' Unlike Save, Update always asks for confirmation.
                objDlResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If objDlResult = Windows.Forms.DialogResult.Yes Then
                    If New DAL.ProductVariable5DAL().Update(mobjModel) Then
                        GetAllRecords()
                        For shtCurRowIndex = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(shtCurRowIndex).Cells(0).Value = mobjModel.Value_Addition_By_ID Then
                                grdAllRecords.Row = shtCurRowIndex
                                Exit For
                            End If
                        Next
                        ' The updated row stays selected and its values are reloaded from the
                        ' fresh data.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Dim objDlResult As System.Windows.Forms.DialogResult
        Dim shtCurRowIndex As Integer

        Try
            If Me.IsValidate(Utility.EnumDataMode.Edit, "BackEndDeleteValidation") Then
                objDlResult = Windows.Forms.DialogResult.Yes
                ' Button2 makes the second button the default, so pressing Enter does not confirm
                ' the delete.
                objDlResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If objDlResult = Windows.Forms.DialogResult.Yes Then
                    If New DAL.ProductVariable5DAL().Deleted(mobjModel) Then
                        ' The old index is kept so the cursor can stay at the same position after
                        ' the reload; for example, deleting row 4 of 5 leaves 4 rows, so the index
                        ' is clamped to 3.
                        shtCurRowIndex = grdAllRecords.Row
                        GetAllRecords()
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If shtCurRowIndex > grdAllRecords.RowCount - 1 Then
                            shtCurRowIndex = grdAllRecords.RowCount - 1
                        End If
                        ' When the last record is deleted, RowCount is 0, the index becomes -1,
                        ' and no row is set.
                        If shtCurRowIndex >= 0 Then
                            grdAllRecords.Row = shtCurRowIndex
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            txtName.Focus()

            Throw ex
        End Try
    End Function

#End Region

#Region " Private Event "


    Private Sub frmDefProductVariable_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub frmDefProductVariable5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Must come before ReSetControls, because ApplySecurity reads mobjControlList.
            mobjControlList = GetFormSecurityControls(Me.Name)

            GetAllRecords()
            ReSetControls()
            TabPgProductVariable5.Text = GetSystemConfigurationValue("Value Addition")
            Me.Text = GetSystemConfigurationValue("Value Addition")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefProductVariable5_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Removing before adding keeps a single subscription however often the form is activated,
        ' because RemoveHandler on a handler that is not attached does nothing. The handler is
        ' first attached here, so grid selection changes during Load do not reach it.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub

    ''' <summary>
    ''' One handler serves all six action buttons, telling them apart by the sender's name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Dim objButton As Button
        Try
            objButton = CType(sender, Button)
            If objButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
                Update()
            ElseIf objButton.Name = btnDelete.Name Then
                Delete()
            ElseIf objButton.Name = btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf objButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every button, including failed ones, so no model outlives the action that
            ' built it.
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Dim objButton As Button
        Try
            objButton = CType(sender, Button)
            If objButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf objButton.Name = btnPrevious.Name Then
                ' Previous stops at row 0.
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf objButton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf objButton.Name = btnLast.Name Then
                ' Any exception from moving the grid row is ignored by the empty Catch below.
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If grdAllRecords.RowCount = 0 Then
                Me.ReSetControls()
            Else
                ' The total row holds no record, so the selection steps back one row instead of
                ' loading it.
                If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                    Exit Sub
                Else
                    ' Each column is read by its enum index from the current row; the sort order
                    ' goes through Val, so non-numeric text becomes 0.
                    Me.intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable5.Value_Addition_By_Id).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridProductVariable5.Value_Addition_By_Id).ToString))
                    Me.txtName.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable5.Name).ToString), " ", grdAllRecords.GetValue(EnumGridProductVariable5.Name).ToString)
                    Me.txtCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable5.Code).ToString), " ", grdAllRecords.GetValue(EnumGridProductVariable5.Code).ToString)
                    Me.txtSortOrder.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable5.SortOrder).ToString), 0, Convert.ToInt32(Val(grdAllRecords.GetValue(EnumGridProductVariable5.SortOrder).ToString)))
                    Me.txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable5.Comments).ToString), " ", grdAllRecords.GetValue(EnumGridProductVariable5.Comments).ToString)
                    ' The flag is compared in upper case, so for example "ReadOnly" becomes
                    ' "READONLY" and gives the read-only LostFocus mode.
                    If IIf(UCase("" & grdAllRecords.GetValue(EnumGridProductVariable5.ISReadOnly).ToString) = "READONLY", True, False) = True Then
                        'For Read Only User Disable All Controls
                        Me.ApplySecurity(Utility.EnumDataMode.LostFocus)
                    Else
                        'For Rights Users
                        Me.ApplySecurity(Utility.EnumDataMode.Edit)
                    End If


                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub frmDefProductVariable5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Each shortcut acts only while the matching button is enabled, so the keyboard
            ' follows the same security and mode rules as the buttons.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled Then Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        ' When Code is blank it is filled from the trimmed name, for example a Name of " Gold "
        ' with an empty Code gives Code "Gold"; a Code that is already filled is left unchanged.
        If txtCode.Text.Trim.Length = 0 Then
            txtCode.Text = txtName.Text.Trim
        End If
    End Sub

#End Region


End Class
