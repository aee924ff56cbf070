' Maintains dispatch records in one Windows form: a grid lists the records returned by
' DispatchManagmentDAL, and the input controls edit one record at a time. Selecting a grid row
' copies its values into the controls and switches to Update mode, while ReSetControls clears them
' and switches to Add mode. Save, Update and Delete each run IsValidate first, which on success
' rebuilds mobjModel from the controls; they then pass that model to the DAL and reload the grid.
' Button states come from ApplySecurity, driven by the current mode and by the permission list
' read when the form loads.
Imports Model
Imports DAL
Public Class frmDispatchManagment
    Implements IGeneral

    ''' <summary>
    ''' Permission list loaded once in frmDispatchManagment_Load. ApplySecurity treats a control
    ''' name with no entry here as not granted and keeps that button disabled, so this must be
    ''' filled before the first ApplySecurity call.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt from the controls by FillModel on every successful IsValidate; this is the object
    ''' handed to the DAL by Save, Update and Delete.
    ''' </summary>
    Private mobjModel As Model.DispatchManagmentModel
    ''' <summary>
    ''' Zero while entering a new record (set by ReSetControls); otherwise the DispatchID of the
    ''' selected grid row. FillModel copies it into the model.
    ''' </summary>
    Private intPkId As Integer

#Region " Private Const Area "
    ''' <summary>
    ''' Values are used as column positions in the grid, so DispatchID is column 0 and Remarks is
    ''' column 6. The order must match the column order of the table GetAll returns, because
    ''' RetrieveStructure builds the columns from it.
    ''' </summary>
    Private Enum EnumGridDispatchManagement
        DispatchID
        BatchNO
        GatePassNO
        Quantity
        DisDate
        TransType
        Remarks
    End Enum
#End Region

#Region " Implemented Methods of Interface IGeneral "
    ''' <summary>
    ''' Must run after RetrieveStructure, which creates the columns these settings apply to;
    ''' GetAllRecords calls it in that order. The key column and the transaction type id stay loaded
    ''' but hidden, because selection still reads them.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            With grdAllRecords.RootTable
                .Columns(EnumGridDispatchManagement.DispatchID).FormatString = ""
                .Columns(EnumGridDispatchManagement.DispatchID).Visible = False

                .Columns(EnumGridDispatchManagement.BatchNO).FormatString = ""
                .Columns(EnumGridDispatchManagement.BatchNO).Width = 100
                .Columns(EnumGridDispatchManagement.BatchNO).Caption = "Batch NO"

                .Columns(EnumGridDispatchManagement.GatePassNO).FormatString = ""
                .Columns(EnumGridDispatchManagement.GatePassNO).Width = 100
                .Columns(EnumGridDispatchManagement.GatePassNO).Caption = "Gate Pass NO"

                .Columns(EnumGridDispatchManagement.Quantity).FormatString = ""
                .Columns(EnumGridDispatchManagement.Quantity).Width = 100
                .Columns(EnumGridDispatchManagement.Quantity).Caption = "Quantity"

                .Columns(EnumGridDispatchManagement.DisDate).FormatString = ""
                .Columns(EnumGridDispatchManagement.DisDate).Width = 85
                .Columns(EnumGridDispatchManagement.DisDate).Caption = "Date"

                .Columns(EnumGridDispatchManagement.TransType).FormatString = ""
                .Columns(EnumGridDispatchManagement.TransType).Visible = False

                .Columns(EnumGridDispatchManagement.Remarks).Width = 100
                .Columns(EnumGridDispatchManagement.Remarks).Caption = "Remarks"
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets each button for the given mode. Save, Update and Delete are enabled only when both the
    ''' mode allows them and mobjControlList grants them. The other buttons follow the mode alone.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Read mode disables every edit button but still enables navigation by passing Update
            ' to SetNavigationButtons, which only acts on Add and Update.
            If Mode.ToString = Utility.Utility.EnumDataMode.Read.ToString Then

                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                Me.SetNavigationButtons(Utility.Utility.EnumDataMode.Update)
                Me.grdAllRecords.Enabled = True
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Add.ToString Then

                Me.btnNew.Enabled = False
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
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Update.ToString Then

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
                Me.grdAllRecords.Focus()
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Delete.ToString Then

                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                Me.SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()
            End If
            Dim objExportButton As String = mobjControlList("btnExport")
            Dim objPrintButton As String = mobjControlList("btnPrint")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' IsValidate also rebuilds mobjModel from the controls, including the selected row's intPkId,
    ''' and that model is what Deleted receives. The confirmation defaults to the second button, so
    ''' pressing Enter does not delete.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            Dim resp As DialogResult = DialogResult.Yes
            If IsValidate(Utility.Utility.EnumDataMode.Read, "BackEndDeleteValidation") Then

                resp = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)

                If resp = Windows.Forms.DialogResult.Yes Then
                    If New DAL.DispatchManagmentDAL().Deleted(mobjModel) Then
                        ' The old row position is kept so the cursor stays near the deleted
                        ' record. For example, deleting the last of 5 rows at index 4 leaves 4
                        ' rows, so the index is clamped to 3. On an empty grid it becomes -1 and
                        ' is not applied.
                        Dim RowIndex As Integer = grdAllRecords.Row
                        Me.GetAllRecords()
                        ' Called directly to refill the controls from whatever row is current
                        ' after the reload, or to reset them when no rows remain.
                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If RowIndex > grdAllRecords.RowCount - 1 Then
                            RowIndex = grdAllRecords.RowCount - 1
                        End If
                        If RowIndex >= 0 Then
                            grdAllRecords.Row = RowIndex
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' A placeholder row with id 0 is put at the top of the list. ReSetControls selects it by value
    ''' 0, and IsValidate rejects it as "no type chosen".
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim objTable As DataTable = Nothing
            Dim objRow As DataRow
            objTable = New DispatchManagmentDAL().FillcOmbo()

            objRow = objTable.NewRow
            objRow("Trans_type_id") = 0
            objRow("Trans_name") = gstrComboZeroIndexString
            objTable.Rows.InsertAt(objRow, 0)

            ddlTransType.DisplayMember = "Trans_name"
            ddlTransType.ValueMember = "Trans_type_id"
            ddlTransType.DataSource = objTable
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' CInt and CDate throw on bad text. The error is passed on to IsValidate, which shows it and
    ''' returns False.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        ' A new model object is created on each call, so no value from a previous record carries
        ' over.
        mobjModel = New Model.DispatchManagmentModel
        Try
            With mobjModel
                ' Zero here means a record not yet saved; a loaded row supplies its own id.
                .DispatchID = intPkId
                .BatchNO = CInt(txtBatchNO.Text)
                .GatePassNO = txtGatePassNO.Text
                .Quantity = CInt(txtQuantity.Text)
                ' The picker's day (its dd/MM/yyyy text read back whatever the culture's date order).
                .DispatchDate = DateTimePicker1.Value.Date
                .TransType = CInt(ddlTransType.SelectedValue)
                .Remarks = txtRemarks.Text
            End With

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the grid's data source and rebuilds its columns, so the column settings have to be
    ''' applied again after each reload.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim objTable As DataTable = Nothing
            objTable = New DAL.DispatchManagmentDAL().GetAll("")
            grdAllRecords.DataSource = objTable
            grdAllRecords.RetrieveStructure()
            Me.ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which gets a message and the
    ''' focus. Mode and Condition are not read, so every caller gets the same checks.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If txtBatchNO.Text.Trim = String.Empty Then
                ShowValidationMessage("Batch NO is required")
                txtBatchNO.Focus()
                Return False
            End If

            If txtGatePassNO.Text.Trim = String.Empty Then
                ShowValidationMessage("Gate Pass NO is required")
                txtGatePassNO.Focus()
                Return False
            End If

            If txtQuantity.Text.Trim = String.Empty Then
                ShowValidationMessage("Quantity is required")
                txtQuantity.Focus()
                Return False
            End If

            ' Zero is the placeholder row added by FillCombos.
            If ddlTransType.SelectedValue = 0 Then
                ShowValidationMessage("Please Select a Transaction Type")
                ddlTransType.Focus()
                Return False
            End If

            ' Fills mobjModel only after all checks pass; callers rely on this before using the
            ' model.
            Me.FillModel()
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Puts the form into new-record state: clearing intPkId makes the next FillModel describe an
    ''' unsaved record, and Add mode locks the grid.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0

            txtBatchNO.Text = ""
            txtGatePassNO.Text = ""
            txtQuantity.Text = ""
            ddlTransType.SelectedValue = 0
            txtRemarks.Text = ""

            Me.ApplySecurity(Utility.Utility.EnumDataMode.Add)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation is asked only when the global setting asks for it; otherwise the response
    ''' stays Yes and the add goes ahead.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            Dim objResponse As DialogResult = DialogResult.Yes
            If IsValidate(Utility.Utility.EnumDataMode.Add) Then

                If gblnShowSaveConfirmationMessages Then
                    objResponse = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If objResponse = Windows.Forms.DialogResult.Yes Then
                    If New DispatchManagmentDAL().Add(mobjModel) Then
                        Me.GetAllRecords()
                        ' Runs only after a successful add, so the entered values are
                        ' cleared only then.
                        ReSetControls()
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
    ''' Only Add and Update change the four buttons. Any other mode leaves them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.Utility.EnumDataMode.Add Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.Utility.EnumDataMode.Update Then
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
    ''' Unlike Save, the confirmation here is always shown. After the reload the grid rows are
    ''' searched for the updated DispatchID so that the same record is selected again; if none
    ''' matches, the current row is kept.
    ''' </summary>
    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            Dim objResponse As DialogResult
            If IsValidate(Utility.Utility.EnumDataMode.Update) Then
                objResponse = DialogResult.Yes
                objResponse = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                If objResponse = DialogResult.Yes Then
                    If New DispatchManagmentDAL().Update(mobjModel) Then
                        Me.GetAllRecords()
                        Dim iCount As Int16
                        For iCount = 0 To grdAllRecords.RowCount - 1 Step 1
                            If (grdAllRecords.GetRow(iCount).Cells(EnumGridDispatchManagement.DispatchID).Value = mobjModel.DispatchID) Then
                                grdAllRecords.Row = iCount
                                Exit For
                            End If
                        Next
                        ' Reloads the controls from the selected row so they show what was stored
                        ' and the form returns to Update mode.
                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region " Controls Event "
    ''' <summary>
    ''' The shortcuts act only when the matching button is enabled, so they follow the same mode and
    ''' permission rules as the buttons.
    ''' </summary>
    Private Sub frmDispatchManagment_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then ' Save
                If btnSave.Enabled = True Then
                    Me.Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then ' Update
                If btnUpdate.Enabled = True Then
                    Me.Update("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then ' Delete
                If btnDelete.Enabled = True Then
                    Me.Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then ' NEW
                If btnNew.Enabled = True Then
                    Me.ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then ' Cancel
                ' Ctrl+E cancels by reloading the selected row, which throws away unsaved edits.
                If btnCancel.Enabled = True Then
                    Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the permission list is needed by ApplySecurity, and the combo must be filled
    ''' before ReSetControls selects value 0. ReSetControls runs last, so the form opens in Add mode
    ''' with empty inputs whatever row the grid loaded on.
    ''' </summary>
    Private Sub frmDispatchManagment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.SetButtonImages()

            Me.FillCombos()
            Me.GetAllRecords()
            Me.ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and picks the action by comparing the sender's Name with each
    ''' button's Name.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click, btnSave.Click, btnNew.Click, btnExit.Click, btnDelete.Click, btnCancel.Click
        Try
            Dim btnButton As System.Windows.Forms.Button = sender
            If btnButton.Name = btnNew.Name Then
                Me.ReSetControls()
            End If
            If btnButton.Name = btnExit.Name Then
                Me.Close()
            End If
            If btnButton.Name = btnCancel.Name Then
                ' Cancel reloads the current row, or resets the form when the grid is empty.
                Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If
            If btnButton.Name = btnSave.Name Then
                Me.Save()
            End If
            If btnButton.Name = btnUpdate.Name Then
                Me.Update("")
            End If
            If btnButton.Name = btnDelete.Name Then
                Me.Delete()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments by Delete, Update and Cancel to refresh the
    ''' controls from the current row.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(sender As Object, e As EventArgs) Handles grdAllRecords.SelectionChanged

        Try
            ' An empty grid has no record to show, so the form drops to Add mode.
            If grdAllRecords.RowCount = 0 Then
                Me.ReSetControls()
            Else
                ' The grid's new-record row holds no data, so selection steps back to the row
                ' above it instead of loading that row.
                If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then
                    grdAllRecords.Row -= 1
                    Exit Try
                End If


                ' The hidden DispatchID column supplies intPkId, which later tells FillModel which
                ' record is being edited or deleted.
                intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridDispatchManagement.DispatchID).ToString()), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridDispatchManagement.DispatchID).ToString()))
                txtBatchNO.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridDispatchManagement.BatchNO).ToString()), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridDispatchManagement.BatchNO).ToString()))
                txtGatePassNO.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridDispatchManagement.GatePassNO).ToString()), " ", grdAllRecords.GetValue(EnumGridDispatchManagement.GatePassNO).ToString())
                txtQuantity.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridDispatchManagement.Quantity).ToString()), " ", grdAllRecords.GetValue(EnumGridDispatchManagement.Quantity).ToString())
                DateTimePicker1.Value = CDate(IIf(IsDBNull(grdAllRecords.GetValue(EnumGridDispatchManagement.DisDate).ToString()), " ", grdAllRecords.GetValue(EnumGridDispatchManagement.DisDate).ToString()))
                ddlTransType.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridDispatchManagement.TransType).ToString()), " ", CInt(grdAllRecords.GetValue(EnumGridDispatchManagement.TransType)))
                txtRemarks.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridDispatchManagement.Remarks).ToString()), " ", grdAllRecords.GetValue(EnumGridDispatchManagement.Remarks).ToString())

                ' A loaded row is an existing record, so Update and Delete become available,
                ' subject to permissions.
                Me.ApplySecurity(Utility.Utility.EnumDataMode.Update)
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the four navigation buttons. Each moves the grid's current row. Previous
    ''' stops at row 0, so pressing it on the first row leaves the row unchanged.
    ''' </summary>
    Private Sub btnFirst_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click, btnNext.Click, btnLast.Click, btnFirst.Click
        Try
            Dim btnButton As System.Windows.Forms.Button = sender
            If btnButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnButton.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnButton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnButton.Name = btnLast.Name Then
                ' On a grid with 5 rows this selects index 4.
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Any text that IsNumeric rejects clears the whole box, not just the last character. For
    ''' example, typing "12a" leaves the box empty. This keeps CInt in FillModel away from typed
    ''' letters.
    ''' </summary>
    Private Sub txtBatchNO_TextChanged(sender As Object, e As EventArgs) Handles txtBatchNO.TextChanged
        Try
            If Not IsNumeric(txtBatchNO.Text.Trim) Then
                txtBatchNO.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the batch number box: text IsNumeric rejects is cleared in full before
    ''' FillModel converts it with CInt.
    ''' </summary>
    Private Sub txtQuantity_TextChanged(sender As Object, e As EventArgs) Handles txtQuantity.TextChanged
        Try
            If Not IsNumeric(txtQuantity.Text.Trim) Then
                txtQuantity.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
End Class
