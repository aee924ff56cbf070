' Maintains combination records that belong to a line item chosen in a combo box, showing them in
' a grid and editing one at a time in text boxes. On load the form reads the user's permitted
' controls, fills the line item combo, loads the grid and starts disabled. Picking a grid row
' copies its values into the fields and sets Edit or ReadOnly mode. Save, Update and Delete each
' validate first, because validation builds the shared model object that the data layer call then
' uses. Afterwards the grid is reloaded and a row is selected again.
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports DAL
Imports Model
Imports Utility
Public Class frmDefCombinitions
    Implements IGeneral

    ''' <summary>
    ''' Permission list for this form, keyed by control name; a missing key means the button stays
    ''' disabled in ApplySecurity. It is loaded in the Load handler, and no mode change works before
    ''' that.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built fresh by FillModel on each validation and cleared after every button action, so Save,
    ''' Update and Delete always send the values currently on screen.
    ''' </summary>
    Private mobjModel As Combinations
    ''' <summary>
    ''' Id of the combination loaded from the grid; 0 means no record is selected and the form is
    ''' entering a new one.
    ''' </summary>
    Private intPkId As Integer

#Region "Grid SubItems Column Index Enum"
    ''' <summary>
    ''' These values are used as column positions in the grid, so their order must match the column
    ''' order of the table that CombinationDAL.GetAll returns.
    ''' </summary>
    Private Enum EnumGridCombinations As Integer
        combinationID
        combinationLineItem
        combinationName
        combinationCode
        SortOrder
        Comments
        ISReadOnly
    End Enum
#End Region
#Region "Page Methods"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Inserts a placeholder row with ID 0 at index 0, so index 0 of the combo always means no line
    ''' item chosen. The selection handler relies on this when it disables editing.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim objLineItemDAL As New LineItemDAL
            Dim dtLineItem As DataTable
            dtLineItem = objLineItemDAL.GetAll("", 0, "1")
            Dim dtrLineItem As DataRow
            dtrLineItem = dtLineItem.NewRow
            dtrLineItem.Item("Line Item ID") = 0
            dtrLineItem.Item("Line Item Name") = gstrComboZeroIndexString
            dtLineItem.Rows.InsertAt(dtrLineItem, 0)
            cboLineItem.DisplayMember = "Line Item Name"
            cboLineItem.ValueMember = "Line Item ID"
            ' The display and value members are set before the data source, so the combo binds to
            ' the right columns straight away.
            cboLineItem.DataSource = dtLineItem
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim objCombinationDAL As New CombinationDAL
            Dim dt As DataTable
            ' Loads every combination, then keeps only the rows for the selected line item. With
            ' the placeholder selected the filter becomes "[Line Item ID] = 0".
            dt = objCombinationDAL.GetAll("")
            Dim dv As New DataView
            dv = GetFilterDataFromDataTable(dt, "[Line Item ID] = " & CInt(cboLineItem.SelectedValue), "")
            grdAllRecords.DataSource = dv
            ' RetrieveStructure rebuilds the columns from the view and discards earlier settings,
            ' so ApplyGridSettings has to run after it every time.
            grdAllRecords.RetrieveStructure()
            Call ApplyGridSettings()
            AddCombinitionListToHashTable()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Hides the id, line item and read-only flag columns, which the selection handler
            ' still reads by index, and sizes the visible ones.
            grdAllRecords.RootTable.Columns(EnumGridCombinations.combinationID).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridCombinations.combinationID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCombinations.combinationLineItem).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCombinations.combinationName).Width = 200
            grdAllRecords.RootTable.Columns(EnumGridCombinations.combinationCode).Width = 200
            grdAllRecords.RootTable.Columns(EnumGridCombinations.ISReadOnly).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCombinations.Comments).Width = 450
            grdAllRecords.RootTable.Columns(EnumGridCombinations.SortOrder).Width = 70
            grdAllRecords.RootTable.Columns(EnumGridCombinations.SortOrder).FormatString = ""
            ' Captions are applied after the widths, from a lookup keyed by form and grid name.
            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords)
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' Only New and Edit change the buttons; Disabled and ReadOnly leave them as they
            ' already were.
            Select Case mode
                Case Utility.EnumDataMode.[New]
                    btnFirst.Enabled = False
                    btnPrevious.Enabled = False
                    btnNext.Enabled = False
                    btnLast.Enabled = False
                Case Utility.EnumDataMode.Edit
                    btnFirst.Enabled = True
                    btnPrevious.Enabled = True
                    btnNext.Enabled = True
                    btnLast.Enabled = True
            End Select
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the fields and sets intPkId to 0, so the next validation builds a model without an
    ''' existing id. It then switches to New mode, which locks the grid until Cancel or a save.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            txtName.Text = String.Empty
            txtName.Tag = Nothing
            txtCode.Text = String.Empty
            ' The sort order starts at 0 rather than empty, so it passes the numeric check in
            ' IsValidate without any typing.
            txtSortOrder.Text = 0
            txtComments.Text = String.Empty
            txtName.Focus()
            ApplySecurity(Utility.EnumDataMode.[New])
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub


    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' The fields are enabled up front, and only the Disabled branch turns them off again.
            ' Every other mode leaves them editable, including ReadOnly.
            txtName.Enabled = True
            txtCode.Enabled = True
            txtSortOrder.Enabled = True
            txtComments.Enabled = True
            ' Modes are compared by name. Each branch sets the buttons for that mode, and Save,
            ' Update and Delete are enabled only if the permission list has their key.
            If Mode.ToString = Utility.EnumDataMode.Disabled.ToString Then
                txtName.Text = ""
                txtCode.Text = ""
                txtSortOrder.Text = ""
                txtComments.Text = ""
                txtName.Enabled = False
                txtCode.Enabled = False
                txtSortOrder.Enabled = False
                txtComments.Enabled = False
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                Call SetNavigationButtons(Utility.EnumDataMode.Disabled)
                ' Even when disabled the grid stays enabled, so the user can still browse rows
                ' while the fields stay locked.
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = Utility.EnumDataMode.[New].ToString Then
                btnNew.Enabled = False
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                ' In New mode the grid is locked, so an unsaved entry cannot be overwritten by a
                ' row selection.
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then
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
            ElseIf Mode.ToString = Utility.EnumDataMode.[ReadOnly].ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If
            ' Export and Print are only ever turned off here, never back on, so a missing
            ' permission lasts for the life of the form.
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' The field checks run only for New and Edit. Name and code must be non-blank after trimming.
    ''' A blank sort order is changed to "0", and a non-numeric one such as "abc" fails.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If (Mode = Utility.EnumDataMode.[New] Or Mode = Utility.EnumDataMode.Edit) Then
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
                If Not (txtSortOrder.Text.Trim <> String.Empty And IsNumeric(txtSortOrder.Text.Trim)) Then
                    If txtSortOrder.Text.Trim = String.Empty Then
                        txtSortOrder.Text = 0
                    ElseIf (txtSortOrder.Text.Trim <> String.Empty And Not IsNumeric(txtSortOrder.Text.Trim)) Then
                        ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                        txtSortOrder.Focus()
                        Return False
                    End If
                End If
            End If
            ' FillModel runs here, after the field checks, so CInt on the sort order only sees a
            ' number or "0". This is the one place the model is built before Save, Update and
            ' Delete use it.
            FillModel()
            ' The Condition text picks the back-end check. For delete the method returns the data
            ' layer's answer; for update and save it returns True once the check call has
            ' finished.
            If Condition = "BackEndDeleteValidation" Then
                Dim objCombinationDAL As New CombinationDAL
                Return objCombinationDAL.IsValidateForDelete(mobjModel)
            Else
                If Condition = "BackEndUpdateValidation" Then
                    Dim objCombinationDAL As New CombinationDAL
                    objCombinationDAL.IsValidateForUpdate(mobjModel)
                Else
                    Dim objCombinationDAL As New CombinationDAL
                    objCombinationDAL.IsValidateForSave(mobjModel)
                End If
            End If
            Return True

        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New Combinations
            With mobjModel
                .CombinationID = intPkId
                .LineItemID = CType(cboLineItem.SelectedValue, Int32)
                .CombinationName = txtName.Text.Trim()
                .CombinationCode = txtCode.Text.Trim()
                .SortOrder = CInt(txtSortOrder.Text.Trim)
                .Comments = txtComments.Text.Trim
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = Me.TabPgCombinations.Text
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            ' Validation in New mode also fills mobjModel, which Add then receives.
            If IsValidate(Utility.EnumDataMode.[New]) Then
                Dim enmResult As System.Windows.Forms.DialogResult
                enmResult = Windows.Forms.DialogResult.Yes
                ' The confirmation prompt is shown only when the global setting asks for it;
                ' otherwise enmResult keeps its preset Yes and the save goes ahead.
                If gblnShowSaveConfirmationMessages Then
                    enmResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), Windows.Forms.MessageBoxDefaultButton.Button1)
                End If
                If enmResult = Windows.Forms.DialogResult.Yes Then
                    Dim objCombinationDAL As New CombinationDAL
                    If objCombinationDAL.Add(mobjModel) Then
                        Call GetAllRecords()
                        ' After the reload, the row whose first cell matches the model's
                        ' CombinationID is selected.
                        For iLLop As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(iLLop).Cells(0).Value = mobjModel.CombinationID Then
                                grdAllRecords.Row = iLLop
                                Exit For
                            End If
                        Next
                        ' The selection handler is called directly because changing Row in code
                        ' may not load the fields. ReSetControls then clears the form for the next
                        ' entry.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        Call ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Duplicate name or code errors come back as exceptions and are recognised by their
            ' message text. They are shown to the user and focus moves to the offending field,
            ' while any other error is rethrown to the caller.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw (ex)
            End If

        End Try
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(Utility.EnumDataMode.Edit, "BackEndUpdateValidation") Then
                Dim enmResult As System.Windows.Forms.DialogResult
                enmResult = Windows.Forms.DialogResult.Yes
                ' Unlike Save, the update confirmation is always shown; only the message after the
                ' update depends on a global setting.
                enmResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), Windows.Forms.MessageBoxDefaultButton.Button1)
                If enmResult = Windows.Forms.DialogResult.Yes Then
                    Dim objCombinationDAL As New CombinationDAL
                    If objCombinationDAL.Update(mobjModel) Then
                        Call GetAllRecords()
                        ' Finds the row again after the reload by the id kept in the model, so the
                        ' record just updated stays selected.
                        For iLLop As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(iLLop).Cells(0).Value = mobjModel.CombinationID Then
                                grdAllRecords.Row = iLLop
                                Exit For
                            End If
                        Next
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If IsValidate(Utility.EnumDataMode.Edit, "BackEndDeleteValidation") Then
                Dim enmResult As System.Windows.Forms.DialogResult
                enmResult = Windows.Forms.DialogResult.Yes
                ' The second button is the default here, while Save and Update default to the
                ' first.
                enmResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), Windows.Forms.MessageBoxDefaultButton.Button2)
                If enmResult = Windows.Forms.DialogResult.Yes Then
                    Dim objCombinationDAL As New CombinationDAL
                    If objCombinationDAL.Deleted(mobjModel) Then
                        ' The current row position is kept before the reload and then limited to
                        ' the last row. For example, deleting row 4 of 5 leaves 4 rows, so iCount
                        ' goes from 4 to 3. If the grid is now empty, iCount is -1 and no row is
                        ' set.
                        Dim iCount As Integer = grdAllRecords.Row
                        Call GetAllRecords()
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If iCount > grdAllRecords.RowCount - 1 Then iCount = grdAllRecords.RowCount - 1
                        If iCount >= 0 Then grdAllRecords.Row = iCount
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Control Events"
    Private Sub frmDefCombinitions_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub frmDefCombinitions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The permission list must be loaded before ReSetControls, because ApplySecurity reads
            ' it. FillCombos runs before GetAllRecords because the grid filter reads the combo's
            ' selected value.
            mobjControlList = GetFormSecurityControls(Me.Name)
            Call FillCombos()
            Call GetAllRecords()
            Call ReSetControls()
            ' The form finishes Disabled, so nothing can be edited until a line item with the
            ' size/colour flag is chosen.
            Call ApplySecurity(Utility.EnumDataMode.Disabled)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefCombinitions_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The selection handler is attached here rather than with Handles. Removing it before
        ' adding means repeated activations never attach it twice, and the grid loads during Load
        ' without firing it.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub
    ''' <summary>
    ''' One handler serves six buttons and picks the action by comparing the sender's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btnTemp As Button
            btnTemp = sender
            If btnTemp.Name = btnNew.Name Then
                Call ReSetControls()
            ElseIf btnTemp.Name = btnSave.Name Then
                Save()
            ElseIf btnTemp.Name = btnUpdate.Name Then
                Update()
            ElseIf btnTemp.Name = btnDelete.Name Then
                Delete()
            ElseIf btnTemp.Name = btnCancel.Name Then
                ' Cancel reloads the current grid row into the fields, which also restores that
                ' row's Edit or ReadOnly mode.
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btnTemp.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every action, even after an error, so a stale model is never reused.
            mobjModel = Nothing
        End Try
    End Sub
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click, btnNext.Click, btnFirst.Click, btnLast.Click
        Try
            Dim btnTemp As Button
            btnTemp = sender
            If btnTemp.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnTemp.Name = btnPrevious.Name Then
                ' Previous stops at row 0, and First and Last jump straight to the ends.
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
        End Try
    End Sub
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' An empty grid clears the form. If the total row gets selected, the selection steps
            ' back one row, so its values never reach the fields.
            If grdAllRecords.RowCount = 0 Then
                Call ReSetControls()
            ElseIf grdAllRecords.GetRow.RowType = RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            Else
                intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridCombinations.combinationName).ToString()), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridCombinations.combinationID).ToString))
                txtName.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridCombinations.combinationName).ToString()), " ", grdAllRecords.GetValue(EnumGridCombinations.combinationName).ToString())
                txtCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridCombinations.combinationCode).ToString()), " ", grdAllRecords.GetValue(EnumGridCombinations.combinationCode).ToString())
                ' Val reads the leading number of the cell text, so "5" gives 5 and a blank gives
                ' 0.
                txtSortOrder.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridCombinations.SortOrder).ToString()), 0, Convert.ToInt32(Val(grdAllRecords.GetValue(EnumGridCombinations.SortOrder).ToString())))
                txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridCombinations.Comments).ToString()), " ", grdAllRecords.GetValue(EnumGridCombinations.Comments).ToString())
                ' The read-only flag is compared in upper case, so "ReadOnly" and "READONLY" both
                ' give ReadOnly mode. Any other value, empty included, gives Edit mode.
                If IIf(UCase("" & grdAllRecords.GetValue(EnumGridCombinations.ISReadOnly).ToString()) = "READONLY", True, False) = True Then
                    ApplySecurity(Utility.EnumDataMode.[ReadOnly])
                Else
                    ApplySecurity(Utility.EnumDataMode.Edit)
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmDefCombinitions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Each Ctrl shortcut acts only when its button is enabled, so the keys follow the same
            ' permissions and modes that ApplySecurity sets. Ctrl+E works as Cancel.
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Call Save()
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Call Update()
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Call Delete()
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then Call ReSetControls()
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then Call Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub txtCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCode.KeyPress
        ' Keystrokes go through the shared alphanumeric filter, which is given the event and the
        ' code box.
        Call AlphaNumericInput(e, txtCode)
    End Sub

    Private Sub txtCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.LostFocus
        ' Pads the code with leading zeros to three characters, so "7" becomes "007" and "12"
        ' becomes "012". Codes of three or more characters stay as they are.
        If txtCode.Text.Trim.Length < 3 Then
            txtCode.Text = New String("0", 3 - txtCode.Text.Trim.Length) + txtCode.Text
        End If
    End Sub

    ''' <summary>
    ''' This handler is wired to txtName's Validating event, so the code is also padded whenever the
    ''' name box is validated.
    ''' </summary>
    Private Sub txtCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If txtCode.Text.Trim.Length < 3 Then
            txtCode.Text = New String("0", 3 - txtCode.Text.Trim.Length) + txtCode.Text
        End If
    End Sub

    Private Sub cboLineItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLineItem.SelectedIndexChanged
        ' The grid is reloaded first, so it always shows the combinations of the newly chosen line
        ' item before the mode is set.
        Call GetAllRecords()
        ' Index 0 is the placeholder row from FillCombos, so editing is disabled.
        If cboLineItem.SelectedIndex = 0 Then
            ApplySecurity(Utility.EnumDataMode.Disabled)
        Else
            ' The chosen line item is looked up in the cached line item list. Only items whose
            ' "With Size color" flag is true open the form for a new entry; all others stay
            ' disabled.
            Dim dv As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.LineItemList.ToString), "[Line Item ID] = " & cboLineItem.SelectedValue, "")
            If dv.ToTable.Rows(0).Item("With Size color") Then
                Call ReSetControls()
            Else
                ApplySecurity(Utility.EnumDataMode.Disabled)
            End If
        End If
        cboLineItem.Focus()
    End Sub
#End Region

End Class
