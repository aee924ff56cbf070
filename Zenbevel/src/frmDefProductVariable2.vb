' A Windows Forms screen that maintains ProductVariable2 records belonging to a chosen line item,
' with add, update and delete done through ProductVariable2DAL and a Janus grid listing the
' records. On load the form reads its security control list and fills the line-item combo.
' Changing the combo reloads the grid, filtered to that line item, and puts the form into New or
' Save mode. Selecting a grid row copies its values into the text boxes and switches to Update or
' View mode. Each write path goes through IsValidate, which rebuilds mobjModel via FillModel
' before the DAL call, and ApplySecurity decides which buttons are enabled from the current mode
' and mobjControlList.
Imports System.Data
Imports System.Data.SqlClient
Imports Zenbevel.ModUtlGlobalFunctions
Imports Utility.Utility
Imports Zenbevel.ModUtlVariables

Public Class frmDefProductVariable2


    Implements IGeneral

    ''' <summary>
    ''' Control names the current user may use, keyed by name; a key that returns Nothing keeps the
    ''' matching button disabled in ApplySecurity.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built fresh by FillModel from the current inputs and passed to the DAL Add, Update, Deleted
    ''' and IsValidateForSave calls; it is set back to Nothing after every button click.
    ''' </summary>
    Private mobjModel As Model.ProductVariable2
    ''' <summary>
    ''' Key of the record shown in the text boxes. It is 0 after ReSetControls and is taken from the
    ''' grid's ID column on selection, so a 0 here marks a new record in the model.
    ''' </summary>
    Private intPkId As Integer

    ''' <summary>
    ''' Grid column positions used with GetValue; they must follow the column order returned by
    ''' ProductVariable2DAL.GetAll, so SortOrder is position 4, matching the width and format set on
    ''' column 4 in ApplyGridSettings.
    ''' </summary>
    Private Enum EnumGridProductVariable2
        ProductVariable2ID
        LineItemID
        ProductVariable2Name
        ProductVariable2Code
        SortOrder
        Comments
        ISReadOnly
    End Enum
#Region "Interface Implementation"

    ''' <summary>
    ''' Hides columns 0, 1 and 6 (the record ID, line item ID and read-only flag by the enum order)
    ''' and sizes the name, sort order and comments columns; it must run after RetrieveStructure,
    ''' which rebuilds the columns.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Me.grdAllRecords.RootTable.Columns(0).FormatString = ""
            Me.grdAllRecords.RootTable.Columns(0).Visible = False
            Me.grdAllRecords.RootTable.Columns(1).FormatString = ""
            Me.grdAllRecords.RootTable.Columns(1).Visible = False
            Me.grdAllRecords.RootTable.Columns(6).Visible = False
            Me.grdAllRecords.RootTable.Columns(2).Width = 200
            Me.grdAllRecords.RootTable.Columns(5).Width = 500
            Me.grdAllRecords.RootTable.Columns(4).Width = 70
            Me.grdAllRecords.RootTable.Columns(4).FormatString = ""

            'Set THE PROPERTY of Grid TO Display Row Count
            Me.grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")

        Catch ex As Exception
            ' Rethrows so the calling event handler shows the message; the other interface methods
            ' follow the same pattern.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Enables the four text boxes first, then sets the buttons per mode: New means no line item is
    ''' chosen, Save means a new record is being entered, Update means an existing row is being
    ''' edited, and View means a read-only row is shown. Save, Update, Delete, Export and Print also
    ''' need an entry in mobjControlList.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            Me.txtName.Enabled = True
            Me.txtCode.Enabled = True
            Me.txtSortOrder.Enabled = True
            Me.txtComments.Enabled = True
            ' Comparing the enum names gives the same result as comparing the values.
            If Mode.ToString() = EnumDataMode.New.ToString Then

                Me.txtName.Text = ""
                Me.txtCode.Text = ""
                Me.txtSortOrder.Text = ""
                Me.txtComments.Text = ""

                ' In New mode no line item is selected, so the inputs and every action button stay
                ' locked until one is picked.
                Me.txtName.Enabled = False
                Me.txtCode.Enabled = False
                Me.txtSortOrder.Enabled = False
                Me.txtComments.Enabled = False

                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                SetNavigationButtons(EnumDataMode.New)
                Me.grdAllRecords.Enabled = True
            ElseIf Mode.ToString() = EnumDataMode.Save.ToString() Then

                ' While a new record is typed, the grid is disabled so a row selection cannot
                ' overwrite the inputs; Cancel reloads the current grid row instead.
                Me.btnNew.Enabled = False

                If Me.mobjControlList("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If

                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True

                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = False

            ElseIf Mode.ToString() = EnumDataMode.Update.ToString() Then

                ' Update mode allows starting a new record, but Save stays off; Update and Delete
                ' also depend on the user's permissions.
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False

                If Me.mobjControlList("btnUpdate") Is Nothing Then
                    Me.btnUpdate.Enabled = False
                Else
                    Me.btnUpdate.Enabled = True
                End If

                If Me.mobjControlList("btnDelete") Is Nothing Then
                    Me.btnDelete.Enabled = False
                Else
                    Me.btnDelete.Enabled = True
                End If

                Me.btnCancel.Enabled = False

                SetNavigationButtons(Mode)

                Me.grdAllRecords.Enabled = True
            ElseIf Mode.ToString() = EnumDataMode.View.ToString() Then

                ' View mode is chosen for rows flagged READONLY, so only New is offered.
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
            End If
            ' Export and Print are only ever disabled here, never enabled, so a permitted button
            ' keeps whatever state it already has.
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
    ''' Validating in Update mode also runs FillModel, so mobjModel carries intPkId for the delete.
    ''' The confirmation defaults to No. After the delete the grid reloads and the old row position
    ''' is restored, clamped to the new last row: deleting row 4 of 5 leaves 4 rows, so intRec 4
    ''' becomes 3.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try


            If IsValidate(EnumDataMode.Update, "BackEndDeleteValidation") = True Then

                Dim result As DialogResult = Windows.Forms.DialogResult.Yes

                ' Get message Confirmation
                result = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If result = Windows.Forms.DialogResult.Yes Then
                    If (New DAL.ProductVariable2DAL).Deleted(Me.mobjModel) = True Then
                        Dim intRec As Integer
                        ' The position is kept before GetAllRecords rebinds the grid.
                        intRec = Me.grdAllRecords.Row
                        Call GetAllRecords()
                        ' Reloads the inputs from the grid after the rebind; with an empty grid
                        ' this resets the controls to Save mode.
                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If intRec > Me.grdAllRecords.RowCount - 1 Then
                            intRec = Me.grdAllRecords.RowCount - 1
                        End If
                        ' intRec is -1 when no rows are left, so no row is selected.
                        If intRec >= 0 Then
                            Me.grdAllRecords.Row = intRec
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Loads the line items and inserts a placeholder row with ID 0 at index 0, so index 0 in the
    ''' combo means no line item is chosen. DisplayMember and ValueMember are set before DataSource
    ''' so the binding uses those columns from the start.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtrowData As DataRow
            Dim dtData As DataTable

            dtData = (New DAL.LineItemDAL).GetAll("", 0, "1")
            dtrowData = dtData.NewRow()
            ' These column names must match those returned by LineItemDAL.GetAll, or the
            ' assignment fails.
            dtrowData("Line Item ID") = 0
            dtrowData("Line Item Name") = gstrComboZeroIndexString
            dtData.Rows.InsertAt(dtrowData, 0)

            Me.ddlLineItems.DisplayMember = "Line Item Name"
            Me.ddlLineItems.ValueMember = "Line Item ID"
            Me.ddlLineItems.DataSource = dtData

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the model on every call. SortOrder takes the trimmed text, so IsValidate must first
    ''' turn a blank into 0 and reject non-numeric text. The activity log records the shop, the user
    ''' and a screen title built from the "Packaging Type" configuration value.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            Me.mobjModel = New Model.ProductVariable2()

            With Me.mobjModel

                .ProductVariable2ID = Me.intPkId
                ' SelectedValue is the row's "Line Item ID", which is 0 for the placeholder.
                .LineItemID = Me.ddlLineItems.SelectedValue
                .ProductVariable2Name = Me.txtName.Text.Trim()
                .ProductVariable2Code = Me.txtCode.Text.Trim()
                .SortOrder = Me.txtSortOrder.Text.Trim()
                .Comments = Me.txtComments.Text.Trim()
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = GetSystemConfigurationValue("Packaging Type") & " Configuration"
                .ActivityLog.LogGroup = "Configuration -> Misc"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fetches every record and filters it on the client to the selected line item. For example,
    ''' line item 3 gives the filter "[Line Item ID] = 3", and the placeholder gives "[Line Item ID]
    ''' = 0". RetrieveStructure rebuilds the columns, so ApplyGridSettings has to follow it.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dt As DataTable
            dt = (New DAL.ProductVariable2DAL).GetAll("")
            Dim dv As New DataView

            dv = (Utility.Utility.GetFilterDataFromDataTable(dt, "[Line Item ID] = " & CInt(Me.ddlLineItems.SelectedValue), ""))
            Me.grdAllRecords.DataSource = dv
            Me.grdAllRecords.RetrieveStructure()
            Me.ApplyGridSettings()
            Call AddProductVariable2ListToHashTable()
            ' An empty grid has no row to select, so the selection handler is called directly to
            ' reset the inputs.
            If Me.grdAllRecords.RecordCount = 0 Then
                Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' For Save and Update it requires a name and a code, turns a blank sort order into 0 and
    ''' rejects non-numeric text; each failure shows a message, focuses the field and returns False.
    ''' In every mode it then fills the model and calls IsValidateForSave. The return value of that
    ''' call is not used here, and Save's handler compares exception messages with the duplicate
    ''' name and duplicate code messages.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If Mode = EnumDataMode.Save Or Mode = EnumDataMode.Update Then

                ' Validate Name it is already there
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
                    ' A blank sort order becomes "0" so FillModel gets a number. For example, " 12
                    ' " passes and "1a" is rejected.
                    Me.txtSortOrder.Text = 0
                ElseIf Not Me.txtSortOrder.Text.Trim = String.Empty And IsNumeric(Me.txtSortOrder.Text.Trim) = False Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    Me.txtSortOrder.Focus()
                    Return False
                End If

            End If

            ' Runs in every mode, including delete validation, so mobjModel is current before any
            ' DAL call.
            Call FillModel()
            If Condition = "BackEndDeleteValidation" Then
            End If


            Call (New DAL.ProductVariable2DAL).IsValidateForSave(Me.mobjModel)

            Return True

        Catch ex As Exception
            Throw ex
        End Try


    End Function


    ''' <summary>
    ''' Clears the inputs, sets intPkId to 0 so the next model is a new record, and switches to Save
    ''' mode, which disables the grid and the navigation buttons.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

            Me.intPkId = 0
            Me.txtName.Text = String.Empty
            Me.txtName.Tag = Nothing
            Me.txtCode.Text = String.Empty
            Me.txtSortOrder.Text = 0
            Me.txtComments.Text = String.Empty
            Me.txtName.Focus()
            Me.ApplySecurity(EnumDataMode.Save)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validates in Save mode. The confirmation is asked only when gblnShowSaveConfirmationMessages
    ''' is set; otherwise result stays Yes. After a successful add the grid reloads and the form
    ''' resets for the next entry. A duplicate-name message focuses the name box, a duplicate-code
    ''' message focuses the code box, and any other exception message is shown with focus on the
    ''' name box.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Save) Then

                Dim result As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    ' Get message Confirmation
                    result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If result = Windows.Forms.DialogResult.Yes Then
                    ' Save Record

                    If (New DAL.ProductVariable2DAL).Add(Me.mobjModel) = True Then
                        Call GetAllRecords()
                        ' Resetting after the reload leaves the form in Save mode, ready for the
                        ' next record.
                        Call ReSetControls()

                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                MessageBox.Show(ex.Message)
                Me.txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                MessageBox.Show(ex.Message)
                Me.txtCode.Focus()
            ElseIf ex.Message = ex.Message Then
                MessageBox.Show(ex.Message)
                Me.txtName.Focus()
            Else
                Throw ex
            End If
        End Try

    End Function

    ''' <summary>
    ''' Left empty; IGeneral requires the member.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Navigation is disabled in Save and New mode and enabled in Update mode; View mode leaves the
    ''' buttons as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try
            If Mode = EnumDataMode.Save Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False


            ElseIf Mode = EnumDataMode.Update Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.New Then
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
    ''' Always asks for confirmation. After a successful write it reloads the grid, then scans for
    ''' the row whose first column equals the saved ID and selects it, so the edited record stays
    ''' current even if its place in the list changed.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Update) Then
                Dim result As DialogResult = Windows.Forms.DialogResult.Yes

                ' Get message Confirmation
                result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then
                    If (New DAL.ProductVariable2DAL).Update(Me.mobjModel) = True Then
                        Call GetAllRecords()
                        Dim ind As Int16
                        For ind = 0 To Me.grdAllRecords.RowCount - 1
                            If Me.grdAllRecords.GetRow(ind).Cells(0).Value = Me.mobjModel.ProductVariable2ID Then
                                Me.grdAllRecords.Row = ind
                                Exit For
                            End If
                        Next
                        ' Called explicitly so the inputs and the mode match the reloaded row even
                        ' if setting Row raised no selection event.
                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

    ''' <summary>
    ''' The Handles clause already attaches this handler, and removing one before adding one keeps a
    ''' single subscription however many times the form is activated.
    ''' </summary>
    Private Sub frmDefProductVariable2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RemoveHandler Me.grdAllRecords.SelectionChanged, AddressOf Me.grdAllRecords_SelectionChanged
        AddHandler Me.grdAllRecords.SelectionChanged, AddressOf Me.grdAllRecords_SelectionChanged
    End Sub

    ''' <summary>
    ''' Ctrl shortcuts mirror the buttons and act only when the matching button is enabled, so the
    ''' mode and permission rules still apply; Ctrl+E acts as Cancel by reloading the selected row.
    ''' </summary>
    Private Sub frmDefProductVariable2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.Control = True And e.KeyCode = Keys.S Then
                If Me.btnSave.Enabled Then Call Save()
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If Me.btnUpdate.Enabled Then Call Update()
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If Me.btnDelete.Enabled Then Call Delete()
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If Me.btnNew.Enabled Then Call ReSetControls()
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                If Me.btnCancel.Enabled Then Call grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The control list is loaded before FillCombos because binding the combo leads to
    ''' ApplySecurity, which reads mobjControlList. The tab and window titles come from the
    ''' "Packaging Type" configuration value.
    ''' </summary>
    Private Sub frmDefProductVariable2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            Me.FillCombos()
            Me.TabPgProductVariable2.Text = GetSystemConfigurationValue("Packaging Type")
            Me.Text = GetSystemConfigurationValue("Packaging Type")

        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmDefProductVariable2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's name, and each branch exits
    ''' after its action. The Finally block clears mobjModel after every click, so each action
    ''' builds it again through IsValidate.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, _
                                                                                          btnNew.Click, _
                                                                                          btnUpdate.Click, _
                                                                                          btnCancel.Click, _
                                                                                          btnExit.Click, _
                                                                                          btnDelete.Click
        Try
            ' This local variable shadows the field of the same name; Me.btnSave still refers to
            ' the form's button.
            Dim btnSave As Button = CType(sender, Button)

            If btnSave.Name = Me.btnNew.Name Then
                Call Me.ReSetControls()
                Exit Sub
            End If
            If btnSave.Name = Me.btnSave.Name Then
                Call Me.Save()
                Exit Sub
            End If
            If btnSave.Name = Me.btnUpdate.Name Then
                Call Me.Update()
                Exit Sub
            End If
            If btnSave.Name = Me.btnDelete.Name Then
                Call Me.Delete()
                Exit Sub
            End If
            If btnSave.Name = Me.btnCancel.Name Then
                Call Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                Exit Sub
            End If
            If btnSave.Name = Me.btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        Finally
            Me.mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row by one position or to either end. Previous stops at row 0, and
    ''' Last uses RowCount - 1. Any exception here is ignored.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try

            Dim btnMove As Button = CType(sender, Button)

            If btnMove.Name = Me.btnFirst.Name Then
                Me.grdAllRecords.Row = 0
                Exit Sub
            End If
            If btnMove.Name = Me.btnPrevious.Name Then
                If Me.grdAllRecords.Row > 0 Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                End If
                Exit Sub
            End If
            If btnMove.Name = Me.btnNext.Name Then
                If Me.grdAllRecords.Row >= 0 Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row + 1
                End If

                Exit Sub
            End If
            If btnMove.Name = Me.btnLast.Name Then
                Me.grdAllRecords.Row = Me.grdAllRecords.RowCount - 1
                Exit Sub
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' An empty grid resets the inputs. A total row moves the selection up one row. Otherwise the
    ''' row's values are copied into the inputs, and a read-only flag equal to "READONLY", ignoring
    ''' case, gives View mode; any other value gives Update mode. For example, "ReadOnly" becomes
    ''' "READONLY" and picks View.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged

        Try
            If Me.grdAllRecords.RowCount = 0 Then
                Call ReSetControls()
                Exit Sub
            Else
                If Me.grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                    Exit Sub
                Else
                    ' Values are read by enum position and converted from their text form.
                    Me.intPkId = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridProductVariable2.ProductVariable2ID).ToString()), 0, Convert.ToInt32(Me.grdAllRecords.GetValue(EnumGridProductVariable2.ProductVariable2ID).ToString()))
                    Me.txtName.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridProductVariable2.ProductVariable2Name).ToString()), " ", Me.grdAllRecords.GetValue(EnumGridProductVariable2.ProductVariable2Name).ToString())
                    Me.txtCode.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridProductVariable2.ProductVariable2Code).ToString()), " ", Me.grdAllRecords.GetValue(EnumGridProductVariable2.ProductVariable2Code).ToString())
                    ' Val reads the leading number of the text, so "7" gives 7 and an empty value
                    ' gives 0.
                    Me.txtSortOrder.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridProductVariable2.SortOrder).ToString()), 0, Convert.ToInt32(Val(Me.grdAllRecords.GetValue(EnumGridProductVariable2.SortOrder).ToString())))
                    Me.txtComments.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridProductVariable2.Comments).ToString()), " ", Me.grdAllRecords.GetValue(EnumGridProductVariable2.Comments).ToString())

                    If IIf(UCase("" & Me.grdAllRecords.GetValue(EnumGridProductVariable2.ISReadOnly).ToString()) = "READONLY", True, False) = True Then
                        Call ApplySecurity(EnumDataMode.View)
                    Else
                        Call ApplySecurity(EnumDataMode.Update)
                    End If
                End If

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Reloads the grid for the chosen line item. The placeholder at index 0 gives New mode with
    ''' the inputs locked; a real line item resets the inputs in Save mode, ready for a new entry.
    ''' </summary>
    Private Sub ddlLineItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlLineItems.SelectedIndexChanged

        Call GetAllRecords()
        If Me.ddlLineItems.SelectedIndex = 0 Then
            Call ApplySecurity(EnumDataMode.New)
        Else
            Call ReSetControls()
        End If
        Me.ddlLineItems.Focus()
    End Sub

    ''' <summary>
    ''' Fills a blank code from the trimmed name when the name box loses focus, so a name of " Box "
    ''' with an empty code gives the code "Box".
    ''' </summary>
    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If Me.txtCode.Text.Trim.Length = 0 Then
            Me.txtCode.Text = Me.txtName.Text.Trim
        End If
    End Sub
End Class
