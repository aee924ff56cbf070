' Registers POS computers (client tills): it lists the registered computers in a grid and lets the
' user add, update or delete one through RegisterNewClientDAL. On load the form reads the security
' control list, fills the grid and resets to Add mode. Selecting a grid row copies that row into
' the text boxes and check boxes and switches to Edit mode, while New resets to Add mode. Save,
' Update and Delete all go through IsValidate, which calls FillModel to build mobjModel from the
' controls before the DAL call; afterwards the grid is reloaded and the affected row is
' reselected. Buttons are enabled only when their names appear in mobjControlList.
#Region " Imports "

Imports Utility.Utility
Imports Model
Imports DAL

#End Region


Public Class frmRegisterNewClient
    Implements IGeneral

#Region " System Generated "

    ''' <summary>
    ''' Column ordinals of the grid as built by RetrieveStructure from the DataTable returned by
    ''' GetAll, so these values must match that table's column order.
    ''' </summary>
    Enum EnumGridComputerList
        ComputerID = 0
        CompputerName = 1
        POSCode = 2
        IsHeadOfficeComputer = 3
        ComputerType = 4
        NonPaymentTill = 5
    End Enum

#End Region

#Region " Variables "

    ''' <summary>
    ''' Controls the current user may use, loaded in form Load; a missing key (lookup returns
    ''' Nothing) keeps the matching button disabled in ApplySecurity.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built by FillModel and passed to every DAL call; the shared button click handler sets it
    ''' back to Nothing after each action.
    ''' </summary>
    Private mobjModel As RegisterNewClient
    ''' <summary>
    ''' Key of the selected computer: 0 after ReSetControls, meaning a new record, otherwise the
    ''' ComputerID of the selected grid row.
    ''' </summary>
    Private intPkId As Integer

#End Region


#Region " Functions "

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        '************************************************************
        'Purpose: Apply the Grid Settings
        '************************************************************
        Try
            ' Must run after every RetrieveStructure, as GetAllRecords does, because that call
            ' rebuilds the columns from the data source and the ID column would show again.
            grdAllRecords.RootTable.Columns(EnumGridComputerList.ComputerID).Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        '************************************************************
        'Purpose: Apply the Security and disable the controls if not
        'required
        '************************************************************
        Try
            ' Delete mode disables every action button but leaves the grid and navigation buttons
            ' usable, passing Edit so navigation is enabled.
            If Mode.ToString = EnumDataMode.Delete.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Edit)
                Me.grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.Add.ToString Then
                ' Add mode offers only Save (if permitted) and Cancel; the grid and navigation are
                ' locked so a selection change cannot overwrite the unsaved entry.
                Me.btnNew.Enabled = False
                If mobjControlList("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
                ' Edit mode keeps New available, turns Save off because the record exists, and
                ' allows Update and Delete only if the security list contains them.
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
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()
            ElseIf Mode.ToString = EnumDataMode.View.ToString Then
                ' View mode matches Edit except that Update and Delete stay off regardless of
                ' permissions.
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()
            End If
            ' Export and Print are only ever disabled here and nothing in the form enables them
            ' again.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        '************************************************************
        'Purpose: Delete the current record from the database and rearrange
        'grid index
        '************************************************************
        Try
            ' The delete check refreshes mobjModel from the controls and returns the DAL's
            ' IsValidForDelete result; on False, Exit Function returns the default False without
            ' asking the user.
            If IsValidate(EnumDataMode.Delete, "BackEndDeleteValidation") = False Then Exit Function
            Dim mResult As DialogResult = DialogResult.Yes
            ' Focus defaults to the second button here, while Save and Update default to the
            ' first.
            mResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
            If mResult = DialogResult.Yes Then
                Dim mblnIsDeleted As Boolean = New RegisterNewClientDAL().Deleted(mobjModel)
                If mblnIsDeleted = True Then
                    ' The old row index is kept across the reload and clamped to the new last row.
                    ' For example, deleting index 4 of 5 rows leaves 4 rows, so intCurrent becomes
                    ' 3. With an empty grid the limit is -1 and Row is left alone; the selection
                    ' handler has already reset the form.
                    Dim intCurrent As Integer = grdAllRecords.Row
                    GetAllRecords()
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                    If intCurrent > grdAllRecords.RowCount - 1 Then intCurrent = grdAllRecords.RowCount - 1
                    If intCurrent >= 0 Then grdAllRecords.Row = intCurrent
                End If
            End If
        Catch ex As Exception
            Me.txtName.Focus()
            Throw ex
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        '************************************************************
        'Purpose: Fill the Combos
        '************************************************************
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            ' A fresh model on every call, so no earlier values carry over. ComputerType is always
            ' "POS". The ActivityLog fields describe the audit entry: shop -1, the tab page title
            ' as screen name, and the logged-in user.
            mobjModel = New RegisterNewClient
            With mobjModel
                .ComputerID = intPkId
                .ComputerName = txtName.Text
                .POSCode = txtCode.Text
                .IsHeadOfficeComputer = chkIsHeadOffice.Checked
                .ComputerType = "POS"
                .IsNonPaymentTill = chkIsNonPaymentTill.Checked
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = Me.TabPgRegNewClients.Text
                .ActivityLog.LogGroup = "Utilities"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            ' Errors are only shown, so the caller continues with whatever mobjModel was assigned
            ' before the failure.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        '************************************************************
        'Purpose: Get All the records from the database to the grid
        '************************************************************
        Try
            ' An empty condition loads every row; the new table replaces the grid source, and
            ' ApplyGridSettings then hides the rebuilt ID column.
            Dim dt As New DataTable
            dt = New RegisterNewClientDAL().GetAll("")
            grdAllRecords.DataSource = dt
            grdAllRecords.RetrieveStructure()
            Me.ApplyGridSettings()
        Catch ex As Exception
            ' A load failure is only shown, and the grid keeps its previous source.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        '************************************************************
        'Purpose: Validate the content
        '************************************************************
        Try
            ' Required-field checks apply only to Add and Edit; Trim makes whitespace-only input
            ' count as blank. Each failure focuses the offending box and returns False so the
            ' caller exits quietly.
            If Mode = EnumDataMode.Add Or Mode = EnumDataMode.Edit Then
                If txtName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    txtName.Focus() : Return False
                End If
                If txtCode.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtCode.Focus() : Return False
                End If

                ' In Add mode the DAL decides whether another POS licence is available; a refusal
                ' is raised as an exception carrying the licence message, which the caller's
                ' handler shows or rethrows.
                If Mode = EnumDataMode.Add Then
                    Dim Value As Boolean = New RegisterNewClientDAL().MoreLicensesAllowed(mobjModel)
                    If Value = False Then Throw New Exception(GetMessageString("gMsgLicenseReqPOS"))
                End If
            End If

            ' The model is built after the field checks, so the delete and save checks below see
            ' the current control values and intPkId.
            FillModel()

            If Condition = "BackEndDeleteValidation" Then
                ' This result alone decides whether Delete goes on to confirmation.
                Return New RegisterNewClientDAL().IsValidForDelete(mobjModel)
            Else
                ' The return value is discarded, so here a failure can only stop the save by
                ' raising an exception, which Save and Update compare against the duplicate name
                ' and code messages. The mode is passed as "Save" for Add and an empty string
                ' otherwise.
                Call New RegisterNewClientDAL().IsValidateForSave(mobjModel, IIf(Mode = EnumDataMode.Add, "Save", ""))
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        '************************************************************
        'Purpose: Make the controls empty/zero
        '************************************************************
        Try
            ' intPkId 0 marks the next save as a new record. Assigning Nothing to Checked gives
            ' the Boolean default False. The method ends in Add mode through ApplySecurity.
            intPkId = 0 : txtName.Text = String.Empty : txtName.Tag = Nothing
            txtCode.Text = String.Empty : chkIsHeadOffice.Checked = Nothing
            chkIsNonPaymentTill.Checked = False
            txtName.Focus() : ApplySecurity(EnumDataMode.Add)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        '************************************************************
        'Purpose:  Save the record
        '************************************************************
        Try
            Dim dr As DialogResult
            ' A validation failure leaves through Exit Function with the default False.
            ' Confirmation is asked only when the global setting is on; otherwise dr stays Yes and
            ' the add proceeds.
            If IsValidate(EnumDataMode.Add) = False Then Exit Function
            dr = DialogResult.Yes
            If gblnShowSaveConfirmationMessages Then dr = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
            If dr = DialogResult.Yes Then
                ' After a successful add the grid is reloaded, the computer list is refreshed, and
                ' the row whose ComputerID equals mobjModel.ComputerID is selected and loaded.
                ' ReSetControls then returns the form to Add mode for the next entry.
                If New RegisterNewClientDAL().Add(mobjModel) Then
                    GetAllRecords()
                    AddComputerListToHashTable()
                    For intCounter As Int16 = 0 To grdAllRecords.RowCount - 1
                        If grdAllRecords.GetRow(intCounter).Cells(EnumGridComputerList.ComputerID).Value = mobjModel.ComputerID Then
                            grdAllRecords.Row = intCounter
                            Exit For
                        End If
                    Next
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                    ReSetControls()
                End If
            End If
        Catch ex As Exception
            ' Duplicate name or code errors are recognised by comparing the message text with the
            ' localised strings; those are shown and focus moves to the field at fault. Anything
            ' else is rethrown and reaches the click handler's message box.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus() : Throw ex
            End If
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        '************************************************************
        'Purpose : Set Images on the Buttons
        '************************************************************
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        '************************************************************
        'Purpose:For Configuration Based Setting Of The Implementing Screens
        '************************************************************
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        '************************************************************
        'Purpose: Set base navigation Buttons
        '************************************************************
        Try
            ' Add disables all four buttons and Edit enables them; any other mode leaves them
            ' unchanged.
            If Mode = EnumDataMode.Add Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        '************************************************************
        'Purpose:  Update the current record
        '************************************************************
        Try
            Dim dr As DialogResult
            If IsValidate(EnumDataMode.Edit) = False Then Exit Function
            dr = DialogResult.Yes
            ' Unlike Save, Update always asks for confirmation, whatever
            ' gblnShowSaveConfirmationMessages holds.
            dr = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
            If dr = DialogResult.Yes Then
                ' After an update the form stays in Edit mode on the updated row rather than
                ' resetting, and shows a message only if gblnShowAfterUpdateMessages is set.
                If New RegisterNewClientDAL().Update(mobjModel) Then
                    GetAllRecords()
                    AddComputerListToHashTable()
                    For intCounter As Int16 = 0 To grdAllRecords.RowCount - 1
                        If grdAllRecords.GetRow(intCounter).Cells(EnumGridComputerList.ComputerID).Value = mobjModel.ComputerID Then
                            grdAllRecords.Row = intCounter
                            Exit For
                        End If
                    Next
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                    If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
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
                txtName.Focus() : Throw ex
            End If
        End Try
    End Function

#End Region


#Region " Events "

#Region " Form Events "

    Private Sub frmRegisterNewClient_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The handler is wired here instead of with Handles, so selection changes made during Load
        ' are not processed. Removing it first keeps it attached exactly once, even though
        ' Activated fires each time the form regains focus.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub

    Private Sub frmRegisterNewClient_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '*********************************************************************
        'Purpose : Event is generated if key is pressed and that key is e.KeyCode
        '*********************************************************************
        Try
            ' Each shortcut checks the matching button's Enabled state, so the keyboard follows
            ' the same mode and security rules as the buttons. Ctrl+E acts as Cancel by reloading
            ' the selected row.
            If e.Control And e.KeyCode = Keys.S Then        'Ctrl+S
                If btnSave.Enabled Then Call Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then    'Ctrl+U
                If btnUpdate.Enabled Then Call Update("")
            ElseIf e.Control And e.KeyCode = Keys.D Then    'Ctrl+D
                If btnDelete.Enabled Then Call Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then    'Ctrl+N
                If btnNew.Enabled Then Call ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then    'Ctrl+E
                If btnCancel.Enabled Then grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then    'Ctrl+X
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmRegisterNewClient_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*********************************************************************
        'Purpose : For Handling form Load Event.
        '*********************************************************************
        Try
            ' Loaded before ReSetControls because that call reaches ApplySecurity, which reads
            ' this list.
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords("")
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region " Button Events "

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's Name. The Finally block clears
    ''' mobjModel after every action, so each action rebuilds it through IsValidate.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnDelete.Click, btnExit.Click, btnNew.Click, btnUpdate.Click
        Try
            Dim objButton As Button = CType(sender, System.Windows.Forms.Button)
            If objButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
                Update("")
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
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moving Row changes the selection, which raises SelectionChanged and loads that record into
    ''' the controls. Any exception here is swallowed without a message.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnNext.Click, btnFirst.Click, btnPrevious.Click
        Try
            Dim objButton As Button = CType(sender, System.Windows.Forms.Button)
            If objButton.Name = Me.btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf objButton.Name = Me.btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf objButton.Name = Me.btnNext.Name Then
                If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf objButton.Name = Me.btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            'Set the Controls
            If Me.grdAllRecords.RowCount = 0 Then
                ' An empty grid puts the form back into Add mode with blank controls.
                ReSetControls()
                Return
            ElseIf grdAllRecords.GetRow().RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                ' A total row is not a record, so the selection steps back one row; that change
                ' raises this handler again and loads the real row.
                grdAllRecords.Row = grdAllRecords.Row - 1 : Exit Sub
            End If

            ' Each value is read from the current row by column ordinal. Flags stored as the text
            ' "Yes" map to True and any other text to False; the name and code use " " for their
            ' fallback.
            intPkId = IIf(IsDBNull(CType(grdAllRecords.GetValue(EnumGridComputerList.ComputerID), Object).ToString), 0, Convert.ToInt32(CType(grdAllRecords.GetValue(EnumGridComputerList.ComputerID), Object).ToString))
            txtName.Text = IIf(IsDBNull(CType(grdAllRecords.GetValue(EnumGridComputerList.CompputerName), Object).ToString), " ", CType(grdAllRecords.GetValue(EnumGridComputerList.CompputerName), Object).ToString)
            txtCode.Text = IIf(IsDBNull(CType(grdAllRecords.GetValue(EnumGridComputerList.POSCode), Object).ToString), " ", CType(grdAllRecords.GetValue(EnumGridComputerList.POSCode), Object).ToString)
            chkIsHeadOffice.Checked = IIf(IsDBNull(CType(grdAllRecords.GetValue(EnumGridComputerList.IsHeadOfficeComputer), Object)), False, IIf(CType(grdAllRecords.GetValue(EnumGridComputerList.IsHeadOfficeComputer), Object).ToString = "Yes", True, False))
            chkIsNonPaymentTill.Checked = IIf(IsDBNull(CType(grdAllRecords.GetValue(EnumGridComputerList.NonPaymentTill), Object)), False, IIf(CType(grdAllRecords.GetValue(EnumGridComputerList.NonPaymentTill), Object).ToString = "Yes", True, False))

            ' Loading a row always leaves the form in Edit mode.
            ApplySecurity(EnumDataMode.Edit)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#End Region

End Class
