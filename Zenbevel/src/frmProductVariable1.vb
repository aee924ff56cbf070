' Maintains ProductVariable1 records for the line item picked in ddlLineItems. Choosing a line
' item reloads the grid with only that item's records. Selecting a grid row copies it into the
' edit boxes and sets Edit or View mode. The New, Save, Update, Delete and Cancel buttons and
' their Ctrl shortcuts route through the IGeneral members. Three fields are shared: intPkId holds
' the shown record's key, mobjModel is rebuilt from the boxes inside IsValidate for the DAL calls,
' and mobjControlList holds the security entries that gate buttons. Load must fetch that list
' before any mode change reads it.
#Region "Namespace Inclusion"

Imports Utility.Utility
Imports Model
#End Region


''' <summary>
''' Mode changes all go through ApplySecurity, which SelectionChanged, ReSetControls and the line
''' item combo call to move between NA, Add, Edit and View.
''' </summary>
Public Class frmProductVariable1
    Implements IGeneral


#Region "Constants"

    ''' <summary>
    ''' Positions double as grid column ordinals (ProductVariable1ID = 0 through ISReadOnly = 6) for
    ''' GetValue and Cells, so this order must match the column order of the table
    ''' ProductVariable1DAL.GetAll returns; ApplyGridSettings uses the same positions as literal
    ''' indices.
    ''' </summary>
    Private Enum EnumGridProductVariable1
        ProductVariable1ID
        LineItemID
        ProductVariable1Name
        ProductVariable1Code
        SortOrder
        Comments
        ISReadOnly
    End Enum

#End Region

#Region "Class Level Variables"

    ''' <summary>
    ''' Security entries for this form keyed by control name; a button whose name has no entry stays
    ''' disabled. It is Nothing until Load runs, so ApplySecurity must not run before then.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Built by FillModel from the edit boxes and handed to the DAL by Save, Update and Delete;
    ''' btnSave_Click sets it back to Nothing after every button press.
    ''' </summary>
    Private mobjModel As ProductVariable1
    ''' <summary>
    ''' Key of the record in the edit boxes: 0 after ReSetControls, which makes FillModel describe a
    ''' new record, otherwise the ID column of the selected grid row.
    ''' </summary>
    Private intPkId As Integer
#End Region


#Region "Interface Functions"

    ''' <summary>
    ''' Columns exist only after RetrieveStructure, so GetAllRecords calls this right after it. The
    ''' ID (0), line item ID (1) and read-only flag (6) columns are hidden, and widths are set for
    ''' name (2), sort order (4) and comments (5) before captions are applied by form and grid name.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            'ID
            grdAllRecords.RootTable.Columns(0).FormatString = ""
            grdAllRecords.RootTable.Columns(0).Visible = False
            grdAllRecords.RootTable.Columns(1).FormatString = ""
            grdAllRecords.RootTable.Columns(1).Visible = False
            grdAllRecords.RootTable.Columns(6).Visible = False
            grdAllRecords.RootTable.Columns(2).Width = 200
            grdAllRecords.RootTable.Columns(5).Width = 500
            grdAllRecords.RootTable.Columns(4).Width = 70
            grdAllRecords.RootTable.Columns(4).FormatString = ""
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Every mode starts with the four edit boxes enabled. NA clears and locks everything while no
    ''' line item is chosen. Add permits Save only with a security entry and locks the grid so a
    ''' selection cannot overwrite the entry. Edit permits Update and Delete per their entries. View
    ''' leaves only New.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            txtName.Enabled = True
            txtCode.Enabled = True
            txtSortOrder.Enabled = True
            txtComments.Enabled = True

            ' Modes are compared by their names as strings, which matches comparing the enum
            ' values because each member name is distinct.
            If Mode.ToString = EnumDataMode.NA.ToString Then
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

                SetNavigationButtons(EnumDataMode.NA)

                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.Add.ToString Then
                btnNew.Enabled = False

                ' A security entry named btnSave is what permits saving; its absence keeps the
                ' button off even in Add mode.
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

            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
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

            ElseIf Mode.ToString = EnumDataMode.View.ToString Then

                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            End If

            ' Export and print are only ever disabled here, never re-enabled, so a missing entry
            ' keeps them off for the life of the form.
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' IsValidate with Edit mode and "BackEndDeleteValidation" checks the boxes, fills mobjModel
    ''' and returns the DAL's delete check. The confirmation defaults to the second button. After a
    ''' delete the row index is kept so the cursor stays near the removed record.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If IsValidate(EnumDataMode.Edit, "BackEndDeleteValidation") = True Then
                Dim lintResult As DialogResult = DialogResult.Yes
                lintResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                ' DialogResult is compared with MsgBoxResult.Yes; both enums give Yes the value 6,
                ' so the test holds when the user answers Yes.
                If lintResult = MsgBoxResult.Yes Then
                    Dim lintRowNumber As Integer

                    If New DAL.ProductVariable1DAL().Deleted(mobjModel) Then
                        lintRowNumber = grdAllRecords.Row
                        GetAllRecords()
                        ' The selection handler is called directly so the edit boxes and mode
                        ' reflect the reloaded grid before the row is restored.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ' Clamps to the last row: deleting index 4 of 5 rows leaves 4 rows, so the
                        ' index becomes 3; an emptied grid gives -1 and no row is set.
                        If lintRowNumber > grdAllRecords.RowCount - 1 Then
                            lintRowNumber = grdAllRecords.RowCount - 1
                        End If
                        If lintRowNumber >= 0 Then grdAllRecords.Row = lintRowNumber
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' A placeholder row with ID 0 and the zero-index text is inserted at position 0, so
            ' index 0 of the combo means no line item; ddlLineItems_SelectedIndexChanged relies on
            ' that to choose NA mode.
            Dim dtbTemp As DataTable = New DAL.LineItemDAL().GetAll("", 0, "1")
            Dim drNew As DataRow

            drNew = dtbTemp.NewRow
            drNew.Item("Line Item ID") = 0
            drNew.Item("Line Item Name") = gstrComboZeroIndexString
            dtbTemp.Rows.InsertAt(drNew, 0)

            ' Display and value columns are named before DataSource is assigned, so the binding
            ' reads those columns.
            ddlLineItems.DisplayMember = "Line Item Name"
            ddlLineItems.ValueMember = "Line Item ID"
            ddlLineItems.DataSource = dtbTemp
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces mobjModel with a fresh object on each call. The key comes from intPkId, so 0
    ''' describes a new record. SortOrder takes the box text through implicit conversion, which
    ''' IsValidate prepares by writing 0 into an empty box and rejecting non-numeric text.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New ProductVariable1

            With mobjModel
                .ProductVariable1ID = intPkId
                .LineItemID = ddlLineItems.SelectedValue
                .ProductVariable1Name = txtName.Text.Trim
                .ProductVariable1Code = txtCode.Text.Trim
                .SortOrder = txtSortOrder.Text.Trim
                .Comments = txtComments.Text.Trim

                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                ' The screen title joins the system configuration value for "Age Group" with "
                ' Configuration".
                .ActivityLog.ScreenTitle = GetSystemConfigurationValue("Age Group") & " Configuration"
                .ActivityLog.LogGroup = "Configuration -> Misc"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Every record is fetched and then filtered in memory to the chosen line item before the grid
    ''' is rebound, its structure rebuilt and its settings reapplied.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dtb As DataTable = New DAL.ProductVariable1DAL().GetAll("")
            Dim dvw As DataView = New DataView()
            ' Line item 3 gives the filter "[Line Item ID] = 3"; the placeholder gives "[Line Item
            ' ID] = 0".
            dvw = GetFilterDataFromDataTable(dtb, "[Line Item ID] = " & CInt(ddlLineItems.SelectedValue), "")


            grdAllRecords.DataSource = dvw
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()

            AddProductVariable1ListToHashTable()

            ' An empty result still runs the selection handler, which resets the boxes and
            ' switches to Add mode.
            If grdAllRecords.RecordCount = 0 Then grdAllRecords_SelectionChanged(Nothing, Nothing)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' For Add and Edit, checks run in order name, code, sort order; the first failure shows a
    ''' message, focuses that box and returns False. FillModel then runs in every mode, so mobjModel
    ''' is current before the DAL check. The delete condition returns the DAL's answer. Otherwise
    ''' True is returned once IsValidateForSave completes, and any exception it raises reaches the
    ''' caller's Catch.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = EnumDataMode.Add Or Mode = EnumDataMode.Edit Then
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

                ' An empty sort order becomes "0", so FillModel always gets a number: "" becomes
                ' "0", "12" passes, and "1a" is rejected.
                If txtSortOrder.Text.Trim = String.Empty Then
                    txtSortOrder.Text = 0

                ElseIf txtSortOrder.Text.Trim <> String.Empty And IsNumeric(txtSortOrder.Text.Trim()) = False Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    txtSortOrder.Focus()
                    Return False
                End If

            End If

            FillModel()

            If Condition = "BackEndDeleteValidation" Then
                Return New DAL.ProductVariable1DAL().IsValidateForDelete(mobjModel)
            Else
                Call New DAL.ProductVariable1DAL().IsValidateForSave(mobjModel)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Puts the form into new-record state: key 0, sort order 0, empty text boxes, and Add mode,
    ''' which locks the grid and navigation. New, Ctrl+N, a successful Save, an empty grid and a
    ''' real line item choice all lead here.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

        Try
            intPkId = 0
            txtName.Text = String.Empty
            txtName.Tag = Nothing
            txtCode.Text = String.Empty
            txtSortOrder.Text = 0
            txtComments.Text = String.Empty

            txtName.Focus()

            ApplySecurity(EnumDataMode.Add)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Validates in Add mode, which also fills mobjModel. The confirmation appears only when the
    ''' global flag asks for it, otherwise the answer stays Yes. On success the grid is reloaded and
    ''' the form reset for the next entry. In the Catch, a duplicate-name message focuses the name
    ''' box, a duplicate-code message focuses the code box, and other messages are shown with the
    ''' name box focused.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try

            If IsValidate(EnumDataMode.Add) Then

                Dim lintResult As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    lintResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If lintResult = MsgBoxResult.Yes Then
                    If New DAL.ProductVariable1DAL().Add(mobjModel) Then
                        GetAllRecords()
                        ReSetControls()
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
            ElseIf ex.Message = ex.Message Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            Else
                Throw ex
            End If
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Add and NA disable the four navigation buttons; Edit and View enable them.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = Utility.EnumDataMode.Add Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = Utility.EnumDataMode.Edit Or Mode = Utility.EnumDataMode.View Then

                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = Utility.EnumDataMode.NA Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unlike Save, the confirmation is always shown. After the reload the grid is scanned for the
    ''' updated key to reselect it; ID 17 found at index 2 sets Row to 2.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Edit, "") Then
                Dim lintResult As DialogResult = DialogResult.Yes

                lintResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                If lintResult = MsgBoxResult.Yes Then
                    If New DAL.ProductVariable1DAL().Update(mobjModel) Then
                        GetAllRecords()
                        For i As Int16 = 0 To grdAllRecords.RowCount() - 1
                            If grdAllRecords.GetRow(i).Cells(EnumGridProductVariable1.ProductVariable1ID).Value = mobjModel.ProductVariable1ID Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next

                        ' Called directly so the boxes and mode match the reselected row even if
                        ' setting Row raised no event.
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
            ElseIf ex.Message = ex.Message Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            Else
                Throw ex
            End If
        End Try
    End Function


#End Region


#Region "Forms Handles"


    ''' <summary>
    ''' Removing before adding keeps exactly one attachment however often the form is activated. The
    ''' handler has no Handles clause, so selection changes before the first activation do not run
    ''' it.
    ''' </summary>
    Private Sub frmProductVariable1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub

    ''' <summary>
    ''' Ctrl+S, U, D, N, E and X mirror Save, Update, Delete, New, Cancel and Exit. Each acts only
    ''' when its button is enabled, so shortcuts follow the same permissions as ApplySecurity.
    ''' Unlike the buttons, mobjModel is not cleared afterwards.
    ''' </summary>
    Private Sub frmProductVariable1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' In VB, "=" binds tighter than "And", so the test reads Control And (KeyCode = S).
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                    Exit Sub
                End If
            End If

            If e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                    Exit Sub
                End If
            End If

            If e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                    Exit Sub
                End If
            End If

            If e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                    Exit Sub
                End If
            End If

            If e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                    Exit Sub
                End If
            End If

            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The security list is loaded before FillCombos so any mode change triggered by binding finds
    ''' it. Tab and form captions come from the "Age Group" configuration value.
    ''' </summary>
    Private Sub frmProductVariable1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)

            FillCombos()
            TabPgProductVariable1.Text = GetSystemConfigurationValue("Age Group")
            Me.Text = GetSystemConfigurationValue("Age Group")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmProductVariable1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' One handler for six buttons, dispatched by name. Cancel reloads the current grid row into
    ''' the boxes, discarding unsaved edits. The Finally clears mobjModel after every press,
    ''' including after errors.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnCancel.Click, btnExit.Click, btnNew.Click, btnDelete.Click
        Try
            Dim btn As Button = CType(sender, Button)

            If btn.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = btnSave.Name Then
                Save()
            ElseIf btn.Name = btnUpdate.Name Then
                Update()
            ElseIf btn.Name = btnDelete.Name Then
                Delete()
            ElseIf btn.Name = btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Previous moves only from rows above 0 and Next only while a row is current (Row &gt;= 0);
    ''' Last goes to RowCount - 1.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btn.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf btn.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf btn.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty grid resets to Add mode, and landing on the total row steps back one row. Otherwise
    ''' the row's values fill the boxes and intPkId, and the read-only flag chooses View or Edit.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
            ElseIf grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
            Else
                intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable1.ProductVariable1ID).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridProductVariable1.ProductVariable1ID).ToString))
                txtName.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable1.ProductVariable1Name).ToString), " ", grdAllRecords.GetValue(EnumGridProductVariable1.ProductVariable1Name).ToString)
                txtCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable1.ProductVariable1Code).ToString), " ", grdAllRecords.GetValue(EnumGridProductVariable1.ProductVariable1Code).ToString)
                ' Val turns "7" into 7 and non-numeric text into 0 before Convert.ToInt32.
                txtSortOrder.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable1.SortOrder).ToString), 0, Convert.ToInt32(Val(grdAllRecords.GetValue(EnumGridProductVariable1.SortOrder).ToString)))
                txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridProductVariable1.Comments).ToString), " ", grdAllRecords.GetValue(EnumGridProductVariable1.Comments).ToString)
                ' Case-insensitive: "ReadOnly" or "READONLY" gives View mode; any other value,
                ' including empty, gives Edit.
                If IIf(UCase("" & grdAllRecords.GetValue(EnumGridProductVariable1.ISReadOnly).ToString) = "READONLY", True, False) = True Then
                    ApplySecurity(EnumDataMode.View)
                Else
                    ApplySecurity(EnumDataMode.Edit)
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The grid is reloaded for the new line item first. The placeholder at index 0 then gives NA,
    ''' clearing and locking the form; a real item resets to Add mode, replacing whatever row the
    ''' reload loaded into the boxes.
    ''' </summary>
    Private Sub ddlLineItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlLineItems.SelectedIndexChanged
        GetAllRecords()
        If ddlLineItems.SelectedIndex = 0 Then
            ApplySecurity(EnumDataMode.NA)
        Else
            ReSetControls()
        End If
        ddlLineItems.Focus()
    End Sub

#End Region


    ''' <summary>
    ''' Leaving the name box with an empty code copies the trimmed name into it, so name "Small"
    ''' fills code "Small"; a code already typed is never overwritten.
    ''' </summary>
    Private Sub txtName_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If Me.txtCode.Text.Trim.Length = 0 Then
            Me.txtCode.Text = Me.txtName.Text.Trim
        End If
    End Sub

End Class
