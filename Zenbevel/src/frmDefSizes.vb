' Maintains the sizes belonging to each line item: a grid lists the sizes of the line item picked
' in the dropdown, and text boxes below it edit one size at a time. Loading the form reads the
' permitted controls and fills the dropdown. Picking a line item reloads the grid and then either
' opens a blank entry or locks editing, depending on that line item's "With Size color" flag.
' Clicking a grid row copies its values into the boxes and switches to Edit or ReadOnly mode.
' Save, Update and Delete all go through IsValidate, which checks the input, builds mobjModel via
' FillModel and asks SizeDAL to check it; after confirmation they write through SizeDAL and reload
' the grid, with intPkId carrying the selected record's ID between these steps.
Imports Utility.Utility
Imports System
Imports DAL
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Implements the shared IGeneral contract, so callers drive it through the same
''' New/Save/Update/Delete/Reset members as other maintenance forms.
''' </summary>
Public Class frmDefSizes
    Implements IGeneral

    ''' <summary>
    ''' Names of controls the current user may use, loaded once in Load; ApplySecurity disables any
    ''' button whose name is absent (lookup returns Nothing).
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built fresh by FillModel from the text boxes before each DAL call; the button handler clears
    ''' it afterwards, so it only holds data during one action.
    ''' </summary>
    Private mobjModel As Model.Size
    ''' <summary>
    ''' ID of the size shown in the editor; ReSetControls sets 0 for a new record, and
    ''' grdAllRecords_SelectionChanged loads it from the selected row.
    ''' </summary>
    Private intPkId As Integer

    ''' <summary>
    ''' Column positions in the grid, in the order RetrieveStructure builds them from the SizeDAL
    ''' result; every column lookup here depends on that order.
    ''' </summary>
    Private Enum EnumGridSizes
        SizeID = 0
        LineItemID
        SizeName
        SizeCode
        SortOrder
        Comments
        ISReadOnly
    End Enum

#Region "IGeneral Implementation"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ApplyGridSettings
        Try
            With grdAllRecords
                ' Key columns are hidden but kept, because Update and
                ' grdAllRecords_SelectionChanged read SizeID and ISReadOnly from them.
                .RootTable.Columns(EnumGridSizes.SizeID).FormatString = ""
                .RootTable.Columns(EnumGridSizes.SizeID).Visible = False
                .RootTable.Columns(EnumGridSizes.LineItemID).FormatString = ""
                .RootTable.Columns(EnumGridSizes.LineItemID).Visible = False
                .RootTable.Columns(EnumGridSizes.ISReadOnly).Visible = False
                .RootTable.Columns(EnumGridSizes.SizeName).Width = 200
                .RootTable.Columns(EnumGridSizes.Comments).Width = 500
                .RootTable.Columns(EnumGridSizes.SortOrder).Width = 70
                .RootTable.Columns(EnumGridSizes.SortOrder).FormatString = ""
                .TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
                ' Captions are looked up by form and grid name, so renaming either changes which
                ' captions apply.
                ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Enables the text boxes first, so only Disabled mode has to switch them off; each other mode
    ''' sets only buttons, navigation and the grid.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ApplySecurity
        Try
            txtName.Enabled = True
            txtCode.Enabled = True
            txtSortOrder.Enabled = True
            txtComments.Enabled = True
            ' Disabled also blanks the boxes, so nothing from a previous line item stays visible
            ' once editing is locked.
            If Mode.ToString() = EnumDataMode.Disabled.ToString() Then
                txtName.Text = String.Empty
                txtCode.Text = String.Empty
                txtSortOrder.Text = String.Empty
                txtComments.Text = String.Empty
                txtName.Enabled = False
                txtCode.Enabled = False
                txtSortOrder.Enabled = False
                txtComments.Enabled = False
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Disabled)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString() = EnumDataMode.[New].ToString() Then
                btnNew.Enabled = False
                ' Save is only enabled if the security list contains btnSave; Update and Delete
                ' follow the same rule in Edit mode.
                If mobjControlList("btnSave") Is Nothing Then btnSave.Enabled = False Else btnSave.Enabled = True
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                ' The grid is locked in New mode so selecting a row cannot overwrite the entry
                ' being typed; Cancel unlocks it again.
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString() = EnumDataMode.Edit.ToString() Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                If mobjControlList("btnUpdate") Is Nothing Then btnUpdate.Enabled = False Else btnUpdate.Enabled = True
                If mobjControlList("btnDelete") Is Nothing Then btnDelete.Enabled = False Else btnDelete.Enabled = True
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString() = EnumDataMode.[ReadOnly].ToString() Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            End If

            ' Export and print are checked after every mode, and are only ever switched off here,
            ' never back on.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Delete
        Try
            ' Edit mode makes IsValidate run the field checks and FillModel before the DAL decides
            ' whether the size may be deleted.
            If IsValidate(EnumDataMode.Edit, "BackEndDeleteValidation") = True Then
                Dim dlgResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Yes
                ' Button2 makes No the default answer, so pressing Enter does not delete.
                dlgResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If dlgResult = Windows.Forms.DialogResult.Yes Then
                    If (New SizeDAL).Deleted(mobjModel) = True Then
                        ' Remembers the row index so the selection can stay near the deleted
                        ' record after the reload.
                        Dim longRowNumber As Int32 = grdAllRecords.Row
                        Call GetAllRecords()
                        Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ' Clamps to the new last row. With rows 0 to 4 and row 4 deleted, 4 rows
                        ' remain and the index becomes 3; with none left it is -1 and no row is
                        ' set.
                        If longRowNumber > grdAllRecords.RowCount - 1 Then longRowNumber = grdAllRecords.RowCount - 1
                        If longRowNumber >= 0 Then grdAllRecords.Row = longRowNumber
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.FillCombos
        Try
            Dim dTable As DataTable
            Dim dRow As DataRow

            ' Each line item row here gets a placeholder row inserted before it at index 0.
            dTable = (New LineItemDAL).GetAll("", 0, "1")

            dRow = dTable.NewRow()
            ' The placeholder has ID 0, and ddlLineItems_SelectedIndexChanged treats index 0 as no
            ' line item chosen, disabling editing.
            dRow("Line Item ID") = 0
            dRow("Line Item Name") = gstrComboZeroIndexString
            dTable.Rows.InsertAt(dRow, 0)

            ' Display and value members are set before the data source, so the binding uses them
            ' as soon as the list is attached.
            ddlLineItems.DisplayMember = "Line Item Name"
            ddlLineItems.ValueMember = "Line Item ID"
            ddlLineItems.DataSource = dTable
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.FillModel
        Try
            mobjModel = New Model.Size
            With mobjModel
                ' A new record carries intPkId 0; a selected one carries the ID read from the
                ' grid.
                .SizeID = intPkId
                .LineItemID = ddlLineItems.SelectedValue
                .SizeName = txtName.Text.Trim
                .SizeCode = txtCode.Text.Trim
                ' CInt relies on IsValidate having already turned an empty sort order into 0 and
                ' rejected text that is not numeric; "1.5" would be rounded to 2.
                .SortOrder = CInt(txtSortOrder.Text.Trim)
                .Comments = txtComments.Text.Trim
                'Activity Log
                .ActivityLog.ShopID = -1 ' Since these masters are not shop specific
                .ActivityLog.ScreenTitle = "Size Configuration"
                .ActivityLog.LogGroup = "Configuration -> Misc"
                .ActivityLog.UserID = gObjUserInfo.UserID

            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.GetAllRecords
        Try
            Dim dtTemp As DataTable
            Dim dvTemp As New DataView

            ' Fetches every size, then keeps only those of the chosen line item in a view, e.g.
            ' "[Line Item ID] = 5".
            dtTemp = (New SizeDAL).GetAll("")
            dvTemp = GetFilterDataFromDataTable(dtTemp, "[Line Item ID] = " & CInt(ddlLineItems.SelectedValue), "")

            grdAllRecords.DataSource = dvTemp
            ' RetrieveStructure rebuilds the columns from the view, which drops earlier column
            ' settings, so ApplyGridSettings must run after it.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()

            AddSizeListToHashTable()

            ' With no rows, calling the selection handler takes its empty-grid path and resets the
            ' editor to a blank new entry.
            If grdAllRecords.RecordCount = 0 Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.IsValidate
        Try
            '----------------------------
            '++NOTE:what is meant by'++
            '++condition='++
            'condition can be any string values which needs to be passd from a 
            'particular function
            'ex. when dataspecific validations are called from front end 
            'and backendvalidations are called from backend so that backend validation happen only 
            'if it is called from backend then call like this from backend 
            'isvalidate(,"back")
            'principle of single function for all tasks
            '-------------------------------------------
            If Mode = EnumDataMode.[New] Or Mode = EnumDataMode.Edit Then

                ' data type level validations
                '----------------------------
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
                    ' An empty sort order is not an error; it is filled in as 0. "12" passes, "1a"
                    ' shows the wrong-input message.
                    txtSortOrder.Text = 0
                ElseIf txtSortOrder.Text.Trim <> String.Empty And Not IsNumeric(txtSortOrder.Text.Trim) Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    txtSortOrder.Focus()
                    Return False
                End If

            End If
            ' FillModel runs for every mode, so mobjModel always reflects the boxes before the DAL
            ' check.
            FillModel()
            If Condition = "BackEndDeleteValidation" Then
                ' For deletes, the DAL's answer decides whether Delete goes ahead.
                Return (New SizeDAL).IsValidateForDelete(mobjModel)
            Else
                Call (New SizeDAL).IsValidateForSave(mobjModel)
                ' For saves, True is returned once the DAL check returns without throwing.
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ReSetControls
        Try
            ' Clearing intPkId makes the next FillModel build a new record rather than one tied to
            ' the previous selection.
            intPkId = 0

            txtName.Text = String.Empty
            txtName.Tag = Nothing 'IMP for this code tag is used to check if there is change in the control value or not whie calling modify function
            txtCode.Text = String.Empty
            txtSortOrder.Text = 0
            txtComments.Text = String.Empty
            txtName.Focus()
            ' Leaves the form in New mode: Save and Cancel enabled, the grid and navigation
            ' locked.
            ApplySecurity(EnumDataMode.[New])
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Save
        Try
            If IsValidate(EnumDataMode.[New]) = True Then
                Dim dlgResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Yes
                ' The save prompt can be turned off globally, in which case dlgResult keeps its
                ' Yes default and the save proceeds.
                If gblnShowSaveConfirmationMessages Then
                    dlgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If dlgResult = Windows.Forms.DialogResult.Yes Then
                    If (New SizeDAL).Add(mobjModel) = True Then
                        Call GetAllRecords()
                        ' After a successful add the grid is reloaded and the editor is cleared
                        ' for the next entry.
                        Call ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            'Rise the SQL Error
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                Throw ex
            End If
        End Try
    End Function

    Public Sub SetButtonImages() Implements Utility.Utility.IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.Utility.IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' ReadOnly enables the navigation buttons the same way as Edit.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.SetNavigationButtons
        Try
            ' New and Disabled lock all four navigation buttons; Edit and ReadOnly unlock them.
            If Mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Or Mode = EnumDataMode.[ReadOnly] Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Disabled Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Edit) = True Then
                'Update the Change
                Dim dlgResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Yes
                dlgResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If dlgResult = Windows.Forms.DialogResult.Yes Then
                    ' After a successful update the grid is reloaded, which resets the selection,
                    ' so the loop finds the row with the saved SizeID and selects it again.
                    If (New SizeDAL).Update(mobjModel) = True Then
                        Call GetAllRecords()
                        'Find the updated record in the datatable
                        Dim IntLoop As Short
                        For IntLoop = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(IntLoop).Cells(EnumGridSizes.SizeID).Value = mobjModel.SizeID Then
                                grdAllRecords.Row = IntLoop
                                Exit For
                            End If
                        Next IntLoop

                        'This is used to update the Total Row
                        Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

    Private Sub frmDefSizes_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The selection handler has no Handles clause and is wired only here; removing it before
        ' adding keeps it from being attached twice on repeated activations.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub

    Private Sub frmDefSizes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl shortcuts mirror the buttons and fire only when the matching button is enabled,
            ' so security and mode rules also apply to the keyboard.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Call Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Call Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Call Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then Call ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                ' Ctrl+E acts like Cancel: it reloads the selected grid row, dropping unsaved
                ' edits.
                If btnCancel.Enabled = True Then Call grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    Private Sub frmDefSizes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The security list must be loaded before any ApplySecurity call, since that method
            ' reads it for each mode.
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            Me.ActiveControl = ddlLineItems
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefSizes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the clicked button's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btnThis As Button
            btnThis = CType(sender, Button)
            If btnThis.Name = btnNew.Name Then
                Call ReSetControls()
            ElseIf btnThis.Name = btnSave.Name Then
                Call Save()
            ElseIf btnThis.Name = btnUpdate.Name Then
                Call Update()
            ElseIf btnThis.Name = btnDelete.Name Then
                Call Delete()
            ElseIf btnThis.Name = btnCancel.Name Then
                ' Cancel reloads the editor from the currently selected row, dropping any typed
                ' changes and leaving New mode.
                Call grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btnThis.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every button action, including failed ones, so a stale model is not
            ' reused by the next action.
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btnThis As Button
            btnThis = CType(sender, Button)
            If btnThis.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnThis.Name = btnPrevious.Name Then
                ' Previous only moves when there is a row above the current one.
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf btnThis.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf btnThis.Name = btnLast.Name Then
                ' Last jumps to the final row index, RowCount minus 1.
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies the selected grid row into the editor and picks the mode; several other methods call
    ''' it directly to refresh the editor.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' An empty grid has no row to load, so the editor is reset to a blank new entry
            ' instead.
            If grdAllRecords.RowCount = 0 Then
                Call ReSetControls()
                Exit Sub
            ElseIf grdAllRecords.GetRow().RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                'if user comes to totalrows remove it
                'and shift to the last record
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridSizes.SizeID).ToString()), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridSizes.SizeID).ToString()))
            txtName.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridSizes.SizeName).ToString()), " ", grdAllRecords.GetValue(EnumGridSizes.SizeName).ToString())
            txtCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridSizes.SizeCode).ToString()), " ", grdAllRecords.GetValue(EnumGridSizes.SizeCode).ToString())
            txtSortOrder.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridSizes.SortOrder).ToString()), 0, Convert.ToInt32(Val(grdAllRecords.GetValue(EnumGridSizes.SortOrder).ToString())))
            txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridSizes.Comments).ToString()), " ", grdAllRecords.GetValue(EnumGridSizes.Comments).ToString())

            ' The ISReadOnly column is compared case-insensitively with "READONLY"; a match gives
            ' ReadOnly mode with no Update or Delete, anything else gives Edit.
            If IIf(UCase("" & grdAllRecords.GetValue(EnumGridSizes.ISReadOnly).ToString()) = "READONLY", True, False) = True Then
                ApplySecurity(EnumDataMode.[ReadOnly])
            Else
                ApplySecurity(EnumDataMode.Edit)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub ddlLineItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlLineItems.SelectedIndexChanged
        ' The grid is reloaded first, so it matches the new line item before the mode is chosen.
        GetAllRecords()
        If ddlLineItems.SelectedIndex = 0 Then
            ApplySecurity(EnumDataMode.Disabled)
        Else
            ' Looks the chosen line item up in the cached line item table kept in
            ' gObjMyAppHashTable, rather than in the dropdown's own table.
            Dim dvTemp As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.LineItemList.ToString()), DataTable), "[Line Item ID] = " & ddlLineItems.SelectedValue, "")
            ' Only line items flagged "With Size color" accept sizes; they open straight into a
            ' blank new entry, others lock editing.
            If CBool(dvTemp.ToTable().Rows(0).Item("With Size color")) Then
                ReSetControls()
            Else
                ApplySecurity(EnumDataMode.Disabled)
            End If

        End If
        ddlLineItems.Focus()
    End Sub

    Private Sub txtCode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCode.KeyPress
        ' Every keystroke in the code box goes through the shared AlphaNumericInput filter.
        AlphaNumericInput(e, txtCode)
    End Sub

    Private Sub txtCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.LostFocus
        ' Left-pads the code with zeros to three characters, e.g. "7" becomes "007"; MaxLength 3
        ' keeps the pad count from going negative. An empty code stays empty for the required-code
        ' check.
        If txtCode.Text.Trim = String.Empty Then Exit Sub
        txtCode.Text = New String("0"c, (3 - (txtCode.Text.Trim.Length))) + txtCode.Text
    End Sub

    ''' <summary>
    ''' This handles txtCode.Validating, so the code is padded when the code box validates; an
    ''' empty code stays empty for the required-code check.
    ''' </summary>
    Private Sub txtCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCode.Validating
        ' Validating and LostFocus both pad, but whichever runs second sees a three-character code
        ' and adds 3 - 3 = 0 zeros, so "7" ends as "007", not "00007".
        If txtCode.Text.Trim = String.Empty Then Exit Sub
        txtCode.Text = New String("0"c, (3 - (txtCode.Text.Trim.Length))) + txtCode.Text
    End Sub
End Class
