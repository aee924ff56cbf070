Imports Model
Imports DAL
Imports Utility

''' <summary>
''' Definition screen for product categories, one list per line item (tblDefCategory). frmDefProduct and
''' frmAddConfigValue name it for its rights and style sheet.
''' </summary>
Public Class frmDefCategory
    Implements IGeneral

    ''' <summary>
    ''' Rights for this form from GetFormSecurityControls, filled at Load; a button is allowed only
    ''' when the collection holds an entry under its name. ddlLineItems_SelectedIndexChanged treats
    ''' Nothing here as "Load has not run yet".
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt by every FillModel call (so by every IsValidate), then handed to the DAL; the button
    ''' handler clears it after each action.
    ''' </summary>
    Private mobjModel As Model.Category
    ''' <summary>
    ''' Key of the row loaded into the form, or 0 while a new entry is being typed (ReSetControls).
    ''' FillModel copies it into CategoryID, and Update uses it to find the same row again after the
    ''' reload.
    ''' </summary>
    Private intPkId As Integer

    ''' <summary>
    ''' Grid column order, as the DAL's GetAll returns the columns.
    ''' </summary>
    Private Enum EnumGridCategory
        ''' <summary>
        ''' Members are used as column indexes by ApplyGridSettings and GetValue, so their order
        ''' must match the columns GetAll returns; CategoryID is 0, which is also the index Update
        ''' reads with Cells(0).
        ''' </summary>
        CategoryID
        LineItemID
        CategoryName
        CategoryCode
        SortOrder
        Comments
        ISReadOnly
    End Enum

#Region " Interface Implements "

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Loads all line items and puts a placeholder row with ID 0 at index 0, so SelectedIndex 0
    ''' means "no line item chosen"; both SelectionChanged and SelectedIndexChanged test this with
    ''' &lt;= 0. Condition is not used.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtData As DataTable
            Dim dtrowData As DataRow
            ' Each call builds a new DAL object; no DAL instance is kept between calls.
            dtData = (New DAL.LineItemDAL).GetAll("", 0, "1")
            dtrowData = dtData.NewRow()
            ' The column names here must match those the line item DAL returns, or the assignment
            ' throws.
            dtrowData("Line Item ID") = 0
            dtrowData("Line Item Name") = gstrComboZeroIndexString
            dtData.Rows.InsertAt(dtrowData, 0)

            ' DisplayMember and ValueMember are set before DataSource, so any change event raised
            ' by the binding already sees a non-empty ValueMember and passes the guard in
            ' ddlLineItems_SelectedIndexChanged.
            Me.ddlLineItems.DisplayMember = "Line Item Name"
            Me.ddlLineItems.ValueMember = "Line Item ID"
            Me.ddlLineItems.DataSource = dtData
        Catch ex As Exception
            ' Errors go back to the caller; Load catches them and shows the message.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads every category and filters in memory by the chosen line item. For example, line item 3
    ''' gives the filter "[Line Item ID] = 3"; the placeholder gives "[Line Item ID] = 0".
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dtAllRecords As DataTable = (New DAL.CategoryDAL).GetAll("")
            Me.grdAllRecords.DataSource = GetFilterDataFromDataTable(dtAllRecords, "[Line Item ID] = " & CInt(Me.ddlLineItems.SelectedValue), "")
            ' RetrieveStructure rebuilds the columns from the new source, which discards earlier
            ' widths and visibility, so ApplyGridSettings has to run after it each time.
            Me.grdAllRecords.RetrieveStructure()
            Me.ApplyGridSettings()
            Call AddCategoryListToHashTable()
            ' With no rows nothing is selected, so the selection handler is called directly to set
            ' the form for an empty list.
            If Me.grdAllRecords.RecordCount = 0 Then
                Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Hides the key, line item and read-only flag columns; GetValue can still read them. An empty
    ''' FormatString shows the sort order as a plain number. Captions come from ApplyGridCaptions,
    ''' keyed by form and grid name.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            With Me.grdAllRecords.RootTable
                .Columns(EnumGridCategory.CategoryID).Visible = False
                .Columns(EnumGridCategory.LineItemID).Visible = False
                .Columns(EnumGridCategory.ISReadOnly).Visible = False
                .Columns(EnumGridCategory.CategoryName).Width = 200
                .Columns(EnumGridCategory.CategoryCode).Width = 200
                .Columns(EnumGridCategory.SortOrder).Width = 70
                .Columns(EnumGridCategory.SortOrder).FormatString = ""
                .Columns(EnumGridCategory.Comments).Width = 500
            End With
            Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Navigation works only while a saved row is shown (Update or View); it is off during new
    ''' entry (Save) and while no line item is chosen (New).
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Dim blnEnabled As Boolean = (Mode = EnumDataMode.Update Or Mode = EnumDataMode.View)
        Me.btnFirst.Enabled = blnEnabled
        Me.btnPrevious.Enabled = blnEnabled
        Me.btnNext.Enabled = blnEnabled
        Me.btnLast.Enabled = blnEnabled
    End Sub

    ''' <summary>
    ''' Puts the form into new-entry state: intPkId 0 makes FillModel produce CategoryID 0, and
    ''' ApplySecurity(Save) enables Save and Cancel and locks the grid.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            Me.intPkId = 0
            Me.txtName.Text = String.Empty
            Me.txtName.Tag = Nothing
            Me.txtCode.Text = String.Empty
            ' The integer 0 is converted implicitly to the text "0".
            Me.txtSortOrder.Text = 0
            Me.txtComments.Text = String.Empty
            Me.txtName.Focus()
            Me.ApplySecurity(EnumDataMode.Save)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Mode decides the buttons: Save allows Save and Cancel; Update allows New, Update, Delete and
    ''' navigation; View allows New and navigation only; New leaves every action button off. Save,
    ''' Update and Delete also need an entry in mobjControlList.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' With no line item chosen (New) nothing can be entered; only the list stays usable.
            Dim blnEntry As Boolean = (Mode <> EnumDataMode.New)
            Me.txtName.Enabled = blnEntry
            Me.txtCode.Enabled = blnEntry
            Me.txtSortOrder.Enabled = blnEntry
            Me.txtComments.Enabled = blnEntry
            Me.btnNew.Enabled = (Mode = EnumDataMode.Update Or Mode = EnumDataMode.View)
            ' For example, in Save mode with no "btnSave" entry in the rights list, Save stays
            ' disabled.
            Me.btnSave.Enabled = (Mode = EnumDataMode.Save AndAlso Me.mobjControlList("btnSave") IsNot Nothing)
            Me.btnUpdate.Enabled = (Mode = EnumDataMode.Update AndAlso Me.mobjControlList("btnUpdate") IsNot Nothing)
            Me.btnDelete.Enabled = (Mode = EnumDataMode.Update AndAlso Me.mobjControlList("btnDelete") IsNot Nothing)
            Me.btnCancel.Enabled = (Mode = EnumDataMode.Save)
            Me.SetNavigationButtons(Mode)
            ' The grid is locked during new entry so that clicking a row cannot load over the
            ' typed values; Cancel leaves this state by reloading from the selection.
            Me.grdAllRecords.Enabled = (Mode <> EnumDataMode.Save)

            ' Export and Print are only ever turned off here, never back on.
            If Me.mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If Me.mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Save and Update modes check name, code and sort order first; View mode skips these checks.
    ''' FillModel then always runs, and the DAL gives the final answer: IsValidateForDelete for the
    ''' delete condition, and IsValidateForSave for every other case, updates included.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = EnumDataMode.Save Or Mode = EnumDataMode.Update Then
                If Me.txtName.Text.Trim() = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    Me.txtName.Focus()
                    Return False
                End If
                If Me.txtCode.Text.Trim() = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    Me.txtCode.Focus()
                    Return False
                End If
                If Me.txtSortOrder.Text.Trim() = String.Empty Then
                    ' A blank sort order becomes "0" instead of failing.
                    Me.txtSortOrder.Text = 0
                ElseIf IsNumeric(Me.txtSortOrder.Text.Trim) = False Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    Me.txtSortOrder.Focus()
                    Return False
                End If
            End If

            Call FillModel()
            ' Delete also calls with Update mode, so an empty name or code blocks a delete too.
            If Condition = "BackEndDeleteValidation" Then
                Return (New DAL.CategoryDAL).IsValidateForDelete(Me.mobjModel)
            End If
            Return (New DAL.CategoryDAL).IsValidateForSave(Me.mobjModel)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a new model from the form each time. SortOrder goes through Val and CInt: "7" gives
    ''' 7, and an empty box gives 0. The activity log takes shop and user from the global user info.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            Me.mobjModel = New Model.Category()
            With Me.mobjModel
                .CategoryID = Me.intPkId
                ' SelectedValue comes from the "Line Item ID" column and is converted implicitly.
                .LineItemID = Me.ddlLineItems.SelectedValue
                .CategoryName = Me.txtName.Text.Trim()
                .CategoryCode = Me.txtCode.Text.Trim()
                .SortOrder = CInt(Val(Me.txtSortOrder.Text.Trim()))
                .Comments = Me.txtComments.Text.Trim()
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = "Category Configuration"
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after a successful Add. If validation fails, the user declines, or Add
    ''' returns False, the function ends without a Return and gives False. Any exception, duplicate
    ''' or not, goes to ShowDuplicateError.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Save) Then
                ' Starts as Yes so that, with confirmation messages switched off globally, the
                ' save goes ahead without asking.
                Dim result As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then
                    If (New DAL.CategoryDAL).Add(Me.mobjModel) Then
                        Call GetAllRecords()
                        ' Runs after the reload so the form is left blank for the next entry.
                        Call ReSetControls()
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            Call ShowDuplicateError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike Save, always asks for confirmation. After reloading it selects the row whose column 0
    ''' equals the saved CategoryID.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Update) Then
                If ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    If (New DAL.CategoryDAL).Update(Me.mobjModel) Then
                        Call GetAllRecords()
                        For intRow As Integer = 0 To Me.grdAllRecords.RowCount - 1
                            If Me.grdAllRecords.GetRow(intRow).Cells(0).Value = Me.mobjModel.CategoryID Then
                                Me.grdAllRecords.Row = intRow
                                Exit For
                            End If
                        Next
                        ' Called directly, whether or not the row was found, so the form and
                        ' buttons match the selection.
                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            Call ShowDuplicateError(ex)
        End Try
    End Function

    ''' <summary>
    ''' The confirmation defaults to the second button, so pressing Enter does not delete.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If IsValidate(EnumDataMode.Update, "BackEndDeleteValidation") Then
                If ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If (New DAL.CategoryDAL).Deleted(Me.mobjModel) Then
                        Dim intRow As Integer = Me.grdAllRecords.Row
                        Call GetAllRecords()
                        ' Keeps the cursor near the deleted row: deleting index 4 of 5 rows leaves
                        ' 4 rows, so intRow becomes 3. An empty list gives -1, no row is set, and
                        ' the selection handler resets the form.
                        If intRow > Me.grdAllRecords.RowCount - 1 Then intRow = Me.grdAllRecords.RowCount - 1
                        If intRow >= 0 Then Me.grdAllRecords.Row = intRow
                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Unlike Save and Update, errors are shown without moving the focus.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' The DAL's duplicate checks throw with the duplicate name or code message; the field
    ''' concerned gets the focus.
    ''' </summary>
    Private Sub ShowDuplicateError(ByVal ex As Exception)
        ShowErrorMessage(ex.Message)
        ' The exception text is compared with the code message; any other text, including errors
        ' that are not duplicates, moves the focus to the name.
        If ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
            Me.txtCode.Focus()
        Else
            Me.txtName.Focus()
        End If
    End Sub

    Private Sub frmDefCategory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Rights are loaded before the combo is bound, because loading the grid from a combo
            ' change calls ApplySecurity, which reads this collection.
            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            Me.FillCombos()
            ' Attached after the combo is filled, so the first grid load does not go through this
            ' handler; the combo change handler sets the form itself.
            AddHandler Me.grdAllRecords.SelectionChanged, AddressOf Me.grdAllRecords_SelectionChanged
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The shortcuts run their actions only when the matching button is enabled, so they obey the
    ''' same mode and rights rules. Ctrl+E acts as Cancel.
    ''' </summary>
    Private Sub frmDefCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If Me.btnSave.Enabled Then Call Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If Me.btnUpdate.Enabled Then Call Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If Me.btnDelete.Enabled Then Call Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If Me.btnNew.Enabled Then Call ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If Me.btnCancel.Enabled Then Call grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's name. Cancel reloads the form
    ''' from the selected row, or resets it when there is none.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Select Case CType(sender, Button).Name
                Case Me.btnNew.Name
                    Call ReSetControls()
                Case Me.btnSave.Name
                    Call Save()
                Case Me.btnUpdate.Name
                    Call Update()
                Case Me.btnDelete.Name
                    Call Delete()
                Case Me.btnCancel.Name
                    Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                Case Me.btnExit.Name
                    Me.Close()
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every action, even a failed one, so no model is carried over into the
            ' next action.
            Me.mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Previous and Next stop at the first and last row; any error here is ignored.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Select Case CType(sender, Button).Name
                Case Me.btnFirst.Name
                    Me.grdAllRecords.Row = 0
                Case Me.btnPrevious.Name
                    If Me.grdAllRecords.Row > 0 Then Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                Case Me.btnNext.Name
                    If Me.grdAllRecords.Row < Me.grdAllRecords.RowCount - 1 Then Me.grdAllRecords.Row = Me.grdAllRecords.Row + 1
                Case Me.btnLast.Name
                    Me.grdAllRecords.Row = Me.grdAllRecords.RowCount - 1
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected row into the form and chooses View or Update from the row's read-only
    ''' flag. With no row it locks entry when no line item is chosen, and otherwise opens a blank
    ''' new entry.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.grdAllRecords.RowCount = 0 OrElse Me.grdAllRecords.Row < 0 Then
                ' An index of -1 (nothing chosen) is treated like the placeholder.
                If Me.ddlLineItems.SelectedIndex <= 0 Then
                    Call ApplySecurity(EnumDataMode.New)
                Else
                    Call ReSetControls()
                End If
                Exit Sub
            End If
            Me.intPkId = Convert.ToInt32(Me.grdAllRecords.GetValue(EnumGridCategory.CategoryID))
            Me.txtName.Text = "" & Me.grdAllRecords.GetValue(EnumGridCategory.CategoryName).ToString()
            ' The Tag keeps the name as it was loaded; ReSetControls clears it.
            Me.txtName.Tag = Me.txtName.Text
            Me.txtCode.Text = "" & Me.grdAllRecords.GetValue(EnumGridCategory.CategoryCode).ToString()
            ' Val followed by CInt turns a blank or non-numeric cell into 0.
            Me.txtSortOrder.Text = CInt(Val("" & Me.grdAllRecords.GetValue(EnumGridCategory.SortOrder).ToString()))
            Me.txtComments.Text = "" & Me.grdAllRecords.GetValue(EnumGridCategory.Comments).ToString()
            ' Rows marked ReadOnly can be viewed, not changed.
            If UCase("" & Me.grdAllRecords.GetValue(EnumGridCategory.ISReadOnly).ToString()) = "READONLY" Then
                Call ApplySecurity(EnumDataMode.View)
            Else
                Call ApplySecurity(EnumDataMode.Update)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the new line item, then opens a blank entry instead of showing the
    ''' first row. The placeholder locks entry instead.
    ''' </summary>
    Private Sub ddlLineItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlLineItems.SelectedIndexChanged
        Try
            ' Skips events raised before Load has read the rights or before the combo's
            ' ValueMember is set.
            If Me.mobjControlList Is Nothing OrElse Me.ddlLineItems.ValueMember = "" Then Exit Sub
            Call GetAllRecords()
            If Me.ddlLineItems.SelectedIndex <= 0 Then
                Call ApplySecurity(EnumDataMode.New)
            Else
                Call ReSetControls()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On leaving the name, an empty code is filled from it: the name "Shoes" with a blank code
    ''' gives the code "Shoes". A code already typed is kept.
    ''' </summary>
    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If Me.txtCode.Text.Trim.Length = 0 Then
            Me.txtCode.Text = Me.txtName.Text.Trim
        End If
    End Sub

End Class
