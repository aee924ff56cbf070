' A Windows form for maintaining supplier records. A grid lists every supplier that SupplierDAL
' returns, and selecting a row copies that row's values into the edit controls. The New, Save,
' Update, Delete, Cancel and Exit buttons, and the matching keyboard shortcuts, drive the IGeneral
' members. The form shares some state across these members: intPkId holds the ID of the supplier
' being edited, IsValidate rebuilds mobjModel through FillModel and the DAL calls then consume it,
' and mobjControlList holds the security list that ApplySecurity reads. The enabled state of
' pnlGLAccount, set from configuration, decides how GL account fields are validated, shown and
' loaded.
Imports Model
Imports DAL
Imports Utility.Utility
Imports System.Collections.Specialized

Public Class frmDefSupplier
    Implements IGeneral


#Region "Controls Events"

    'For Handling Grid Related Operations
    Private Enum EnumGrid
        ''' <summary>
        ''' Each member is used as an integer column index into the grid, so the order here must
        ''' match the column order of the table that SupplierDAL.GetAll returns. For example,
        ''' SupplierID is column 0 and GLAccountCode is column 16.
        ''' </summary>
        SupplierID
        SupplierName
        SupplierCode
        Phone1
        Phone2
        Mobile
        EMail
        Fax
        Address
        ''' <summary>
        ''' This column's text is compared case-insensitively with "READONLY" to decide whether a
        ''' selected supplier opens in ReadOnly or Edit mode.
        ''' </summary>
        ISReadOnly
        SortOrder
        Comments
        ContactPerson
        NTN
        ''' <summary>
        ''' GLAccountID and GLAccountCode are hidden only when the GL panel is enabled. They are
        ''' read back when a row is selected.
        ''' </summary>
        GLAccountID
        City
        GLAccountCode
    End Enum
    'Security Array List
    Dim mobjControlList As NameValueCollection

    'Supplier Model Declaration
    Private mobjModel As Model.Supplier

    ''' <summary>
    ''' Holds the ID of the supplier shown in the controls. A value of 0 means a new entry. The
    ''' selection handler sets it, ReSetControls clears it, and FillModel copies it into the model's
    ''' SupplierID.
    ''' </summary>
    Dim intPkId As Integer
#End Region

#Region "Setting Buttons Caption"
    ''' <summary>
    ''' Left empty. The interface requires the member, and nothing in the form sets button images.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub
#End Region

#Region "SubProcedure For FillCombo, Fill Combo, GetAllRecords, ApplyGridSettings, ApplyGridSetting, AddNew, Edit ,Save , Update ,Delete"
    ''' <summary>
    ''' Sets DisplayMember and ValueMember before DataSource so the binding uses the named city
    ''' columns. Unlike most other members, errors here are shown to the user instead of being
    ''' rethrown.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim objcityDAL As New DAL.CityDAL
            Dim dt As DataTable

            dt = objcityDAL.GetAll("")
            ddlCity.DisplayMember = "City Name"
            ddlCity.ValueMember = "City ID"
            ddlCity.DataSource = dt

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    'Display Data in Grid
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

        Try
            Dim objSupplierDAL As New DAL.SupplierDAL
            Dim dt As DataTable



            ''This procedure will get all records from the database and fill the grid
            dt = objSupplierDAL.GetAll("")
            ' RetrieveStructure rebuilds the columns from the new table, which discards earlier
            ' column settings. That is why ApplyGridSettings must run after every reload.
            grdAllRecords.DataSource = dt
            grdAllRecords.RetrieveStructure()
            'Apply dynamic setting to grid
            ApplyGridSettings()
            ' Runs after each reload, including the reloads that follow save, update and delete.
            AddSupplierListToHashTable()
        Catch ex As Exception
            ' Rethrows to the caller. The Load handler and btnSave_Click show such errors in a
            ' message.
            Throw ex
        End Try
    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Hides the bookkeeping columns. Because the columns are addressed by EnumGrid
            ' position, a reordered result set would hide the wrong columns.
            grdAllRecords.RootTable.Columns(EnumGrid.ISReadOnly).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.SortOrder).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.SupplierID).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGrid.SupplierID).Visible = False

            ' Reads the panel state set by SetConfigurationBaseSetting. The Load handler calls
            ' that method before GetAllRecords, so the first grid build already sees the
            ' configured state.
            If pnlGLAccount.Enabled = True Then
                grdAllRecords.RootTable.Columns(EnumGrid.GLAccountID).Visible = False
                grdAllRecords.RootTable.Columns(EnumGrid.GLAccountCode).Visible = False

            End If

            grdAllRecords.RootTable.Columns(EnumGrid.SupplierName).Width = 200
            grdAllRecords.RootTable.Columns(EnumGrid.Fax).Width = 70
            grdAllRecords.RootTable.Columns(EnumGrid.Mobile).Width = 70
            grdAllRecords.RootTable.Columns(EnumGrid.Mobile).FormatString = ""


            ' Captions are applied last, after the layout is final.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Dynamic Configuration Condition"

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' The decrypted flag gives three outcomes. If it is false, the panel is disabled. If
            ' it is true and IsAutoCreateCusSuppinGL is true, the panel is disabled. If it is true
            ' and IsAutoCreateCusSuppinGL is false, the panel is enabled so the user picks an
            ' account.
            If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) Then

                If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                    pnlGLAccount.Enabled = False
                Else
                    pnlGLAccount.Enabled = True
                End If
            Else
                pnlGLAccount.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Enable/Disable Controls"

    ''' <summary>
    ''' New disables all four navigation buttons and Edit enables them. Any other mode, such as the
    ''' ReadOnly mode passed by ApplySecurity, leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region "Reset Controls"
    ''' <summary>
    ''' Returns the form to a blank New entry. Reset the ID first so the next FillModel produces
    ''' SupplierID 0.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try


            'Set defauld value to all the fields 
            intPkId = 0
            txtName.Text = String.Empty
            txtName.Tag = Nothing
            txtCode.Text = String.Empty
            txtContactPerson.Text = String.Empty
            txtAddress.Text = String.Empty

            ddlCity.Text = String.Empty
            txtPhone1.Text = String.Empty
            txtPhone2.Text = String.Empty
            txtMobile.Text = String.Empty
            txtEMail.Text = String.Empty
            txtFax.Text = String.Empty
            txtNTN.Text = String.Empty

            txtComments.Text = String.Empty


            txtGLAccount.txtACCode.Text = String.Empty
            txtGLAccount.GLAccountID = 0
            Label1.Text = String.Empty

            ' Writes 0 rather than an empty string. This matches the value the Leave handler of
            ' txtOpeningBalance puts back.
            txtOpeningBalance.Text = 0
            ' Defaults the opening date to the day before the server's current date, not the
            ' client clock.
            dtpOpening.Value = CBOCollectionDAL.GetServerDateTime.Date.AddDays(-1)
            Me.ActiveControl = txtName
            'Apply dynamic setting (configuration setting) to controls
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.[New])
            ' Clears the GL account text and label again after security is applied. ReSetControls
            ' then ends with both empty.
            txtGLAccount.Text = ""
            Label1.Text = ""

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Apply Security"
    ''' <summary>
    ''' Compares the modes by their enum names. A button is enabled only when its name is a key in
    ''' mobjControlList, and a missing key (Nothing) keeps the button disabled, so the security list
    ''' must be loaded before the first call.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            ' In Delete mode every action button is disabled, while navigation and the grid stay
            ' usable.
            If Mode.ToString() = EnumDataMode.Delete.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Edit)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString() = EnumDataMode.[New].ToString Then
                txtOpeningBalance.Enabled = True
                ' The integer values convert implicitly: 1 becomes True and 0 becomes False.
                dtpOpening.Enabled = 1
                btnNew.Enabled = 0
                ' Save is offered only when the security list contains "btnSave".
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                ' The grid is disabled during entry so that a selection change cannot overwrite
                ' the unsaved values in the controls.
                grdAllRecords.Enabled = 0

            ElseIf Mode.ToString() = EnumDataMode.Edit.ToString Then
                ' The opening balance and date are locked for existing suppliers. They can be
                ' entered only while creating one.
                txtOpeningBalance.Enabled = False
                dtpOpening.Enabled = False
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
            ElseIf Mode.ToString() = EnumDataMode.ReadOnly.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If

            ' Export and print are only ever disabled here, whatever the mode, when their names
            ' are missing from the security list. This method never enables them.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If


            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Set Model Data"

    ''' <summary>
    ''' For New and Edit, the field checks run first and the first failure shows a message, focuses
    ''' the field and returns False. Every mode then fills the model. In delete validation the DAL's
    ''' answer is returned. Otherwise IsValidateForSave is called and True is returned, so a save
    ''' check can stop the operation only by throwing.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            'Validate that All Validating Fields have data and there content must be according to the constraint defined in the database
            If Mode = EnumDataMode.[New] Or Mode = EnumDataMode.Edit Then


                ' When the decrypted Version setting equals 1, supplier account mapping is checked
                ' before any field. IsValidForIntegration supplies that check.
                If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = 1 Then
                    If IsValidForIntegration() = False Then
                        ShowValidationMessage((GetMessageString("gstrMsgSupplierMappingReq")))
                        btnExit.Focus()
                        Return False
                    End If
                End If

                If txtName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    txtName.Focus()
                    Return False
                End If

                ' txtName_Validating usually fills the code from the name, so this check mainly
                ' catches a name that is also blank.
                If txtCode.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtCode.Focus()
                    Return False
                End If

                ' A GL account is required only when three conditions hold: the panel is enabled,
                ' the Tag is "IsRequired", and auto-creation is off. When the first condition
                ' fails, the opening balance is checked instead.
                If pnlGLAccount.Enabled = True AndAlso txtGLAccount.Tag = "IsRequired" Then
                    If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) = False Then
                        If txtGLAccount.txtACCode.Text.Trim = String.Empty Then
                            ShowValidationMessage(GetMessageString("gMsgGLAccountValidation"))
                            txtGLAccount.txtACCode.Focus()
                            Return False
                        End If
                    End If
                Else
                    If txtOpeningBalance.Text.Trim <> String.Empty Or txtOpeningBalance.Text.Trim <> "0" Then
                        Try
                            ' The parse only tests the text. For example, "12.5" passes, while
                            ' "12a" throws and lands in the Catch below.
                            Dim dblValue As Double = Double.Parse(txtOpeningBalance.Text.Trim)
                        Catch ex As Exception
                            ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                            txtOpeningBalance.Focus()
                            Return False
                        End Try
                    End If
                End If
            End If
            ' Runs for every mode, Delete included, so the DAL checks see the current intPkId and
            ' control values.
            Call FillModel()
            If Condition = "BackEndDeleteValidation" Then

                ' Only the delete path returns the DAL's verdict directly.
                Return New SupplierDAL().IsValidateForDelete(mobjModel)

            Else
                Call New SupplierDAL().IsValidateForSave(mobjModel)
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds a new Supplier on each call from the controls' current values. The caller then passes
    ''' it to the DAL.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New Model.Supplier
            With mobjModel
                .SupplierID = intPkId
                .SupplierName = txtName.Text.Trim
                .SupplierCode = txtCode.Text.Trim
                .ContactPerson = txtContactPerson.Text
                .Address = txtAddress.Text
                ' The city is carried by its displayed name, not by the combo's value, which
                ' mirrors how the selection handler sets ddlCity.Text.
                .SupplierCity = New City
                .SupplierCity.CityName = ddlCity.Text
                .Phone1 = txtPhone1.Text
                .Phone2 = txtPhone2.Text
                .Mobile = txtMobile.Text
                .EMail = txtEMail.Text
                .Fax = txtFax.Text
                .SupplierNTN = txtNTN.Text
                ' The trimmed text is assigned to the model's property and converted implicitly.
                ' The earlier parse check in IsValidate is what gives it a numeric form.
                .OpeningBalance = txtOpeningBalance.Text.Trim
                ' Keeps the picked day and replaces the time with 23:59:00. For example, a value
                ' of 14:30 on some day becomes 23:59 on that same day.
                .OpeningDate = New DateTime(dtpOpening.Value.Year, dtpOpening.Value.Month, dtpOpening.Value.Day, 23, 59, 0)
                .Comments = txtComments.Text.Trim
                .SupplierGLAccount = New GLAccount
                .SupplierGLAccount.ID = txtGLAccount.GLAccountID
                .SupplierGLAccount.Code = txtGLAccount.txtACCode.Text.Trim
                ' Fills the activity log with a fixed ShopID of -1, the supplier tab's caption as
                ' screen title, a fixed group and the logged-in user.
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = TabPgSupplier.Text
                .ActivityLog.LogGroup = "Configuration -> Misc"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Save , Update ,Delete"

    ''' <summary>
    ''' Validates for New, asks for confirmation only when gblnShowSaveConfirmationMessages is set
    ''' (otherwise the answer stays Yes), and adds through the DAL. It then reloads, selects and
    ''' loads the saved row, and finally resets to a blank New entry.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try

            If IsValidate(EnumDataMode.[New]) = True Then

                Dim result As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages = True Then
                    result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If result = Windows.Forms.DialogResult.Yes Then
                    ' The GL list is refreshed only when GL integration and auto-creation are both
                    ' on. These are the same two flags that SetConfigurationBaseSetting reads.
                    If (New SupplierDAL).Add(mobjModel) = True Then
                        If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) Then

                            If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                                AddGLAccountListToHashTable()
                            End If
                        End If
                        GetAllRecords()
                        Dim intIndex As Short
                        ' Finds the row whose SupplierID equals the model's ID. FillModel set that
                        ' ID from intPkId, which is 0 for a new entry.
                        For intIndex = 0 To grdAllRecords.RowCount - 1
                            If Me.grdAllRecords.GetRow(intIndex).Cells(EnumGrid.SupplierID).Value = mobjModel.SupplierID Then
                                grdAllRecords.Row = intIndex
                                Exit For
                            End If
                        Next
                        ' Calls the selection handler directly to copy the selected row into the
                        ' controls and to set the Edit or ReadOnly mode.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ReSetControls()

                    End If
                End If
            End If
        Catch ex As Exception
            ' Duplicate name or code messages are shown here, with focus moved to the offending
            ' field. Any other error is rethrown after focusing the name, and the caller shows it.
            If (ex.Message = GetMessageString("gstrMsgDuplicateName")) Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf (ex.Message = GetMessageString("gstrMsgDuplicateCode")) Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try
    End Function


    ''' <summary>
    ''' Unlike Save, this always asks for confirmation. After the update the form stays on the
    ''' edited supplier instead of resetting.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Edit) = True Then

                ' The initial value is overwritten by the confirmation result on the next
                ' statement.
                Dim result As DialogResult = MsgBoxResult.Yes

                result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                If result = Windows.Forms.DialogResult.Yes Then
                    If (New DAL.SupplierDAL).Update(mobjModel) = True Then
                        If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) Then

                            If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                                AddGLAccountListToHashTable()
                            End If
                        End If
                        GetAllRecords()
                        Dim intIndex As Short
                        For intIndex = 0 To grdAllRecords.RowCount - 1
                            ' intPkId came from the selected row, so this search finds the edited
                            ' supplier again after the reload.
                            If Me.grdAllRecords.GetRow(intIndex).Cells(EnumGrid.SupplierID).Value = mobjModel.SupplierID Then
                                grdAllRecords.Row = intIndex
                                Exit For
                            End If
                        Next
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages = True Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            If (ex.Message = GetMessageString("gstrMsgDuplicateName")) Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf (ex.Message = GetMessageString("gstrMsgDuplicateCode")) Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try
    End Function



    ''' <summary>
    ''' IsValidate in Delete mode skips the field checks, fills the model with the current ID and
    ''' returns the DAL's delete check. The confirmation defaults to the second button.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

            If IsValidate(EnumDataMode.Delete, "BackEndDeleteValidation") = True Then
                Dim result As DialogResult = MsgBoxResult.Yes

                result = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If result = Windows.Forms.DialogResult.Yes Then
                    If (New SupplierDAL).Deleted(mobjModel) = True Then
                        If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) Then

                            If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                                AddGLAccountListToHashTable()
                            End If
                        End If
                        ' Remembers the old row position and clamps it to the shorter list. For
                        ' example, deleting row 4 of 5 leaves 4 rows, so numRow 4 becomes 3. An
                        ' empty grid gives -1, and the row is left unset.
                        Dim numRow As Integer = grdAllRecords.Row
                        GetAllRecords()
                        ' With an empty table, this resets the controls to a blank New entry.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If numRow > grdAllRecords.RowCount - 1 Then
                            numRow = grdAllRecords.RowCount - 1
                        End If
                        If numRow >= 0 Then
                            grdAllRecords.Row = numRow
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            ' Focuses the name field and rethrows. There is no duplicate-message handling here.
            txtName.Focus()
            Throw ex
        End Try
    End Function
#End Region

#Region "Form's Load and Controls' Event"
    ''' <summary>
    ''' The order matters. The security list must be loaded before ReSetControls calls
    ''' ApplySecurity. Configuration must be set before GetAllRecords, because the grid settings
    ''' read the GL panel state. The city list is bound before ReSetControls clears ddlCity.
    ''' </summary>
    Private Sub frmCalendarSeason_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Fill Security Control Arraylist
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)

            'Apply dynamic setting (configuration setting) to controls
            SetConfigurationBaseSetting()
            'Call to get all records
            GetAllRecords()
            FillCombos()
            ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The SelectionChanged handler is attached here rather than with Handles. Removing it before
    ''' adding it keeps one subscription across repeated activations. Until the first activation,
    ''' grid selection does not load the controls.
    ''' </summary>
    Private Sub frmCalendarSeason_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's Name. The Finally block clears
    ''' mobjModel after every click, so the model lives only for one operation and the next
    ''' IsValidate rebuilds it.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnSave.Click, btnCancel.Click, btnDelete.Click, btnNew.Click, btnExit.Click, btnUpdate.Click
        Try
            Dim obj As Button
            obj = CType(sender, Button)

            If obj.Name = btnNew.Name Then
                Call ReSetControls()
            ElseIf obj.Name = btnSave.Name Then
                Call Save()
            ElseIf obj.Name = btnUpdate.Name Then
                Call Update()
            ElseIf obj.Name = btnDelete.Name Then
                Call Delete()
            ElseIf obj.Name = btnCancel.Name Then
                ' Cancel discards the edits. It clears the grid filters, selects the first row
                ' when none is current and records exist, and reloads the current row into the
                ' controls.
                grdAllRecords.RemoveFilters()
                If grdAllRecords.Row < 0 Then
                    If grdAllRecords.RecordCount > 0 Then
                        grdAllRecords.Row = 0
                    End If
                Else
                    grdAllRecords.Row = grdAllRecords.Row
                End If

                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf obj.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Moves the grid's current row. Previous stops at row 0, while Next only checks that a row is
    ''' current. An exception from any branch ends in the empty Catch.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnFirst.Click, btnPrevious.Click, btnNext.Click
        Try
            Dim btn As Button
            btn = CType(sender, Button)

            If btn.Name = btnFirst.Name Then
                Me.grdAllRecords.Row = 0
            ElseIf btn.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btn.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btn.Name = btnLast.Name Then
                Me.grdAllRecords.Row = Me.grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Loads the current grid row into the controls. An empty table resets the form and a missing
    ''' row does nothing. A total row moves the selection up one row, and a new-record row is
    ''' ignored.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If CType(grdAllRecords.DataSource, DataTable).Rows.Count = 0 Then
                ReSetControls()
                Exit Sub
            ElseIf grdAllRecords.GetRow Is Nothing Then
                Exit Sub
            End If
            If Me.grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                Me.grdAllRecords.Row = grdAllRecords.Row - 1
            Else
                If Me.grdAllRecords.GetRow.RowType <> Janus.Windows.GridEX.RowType.NewRecord Then
                    ' A DBNull ID becomes 0, which later drives the closing-balance query.
                    intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.SupplierID)), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGrid.SupplierID).ToString))
                    Me.txtName.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.SupplierName).ToString), " ", grdAllRecords.GetValue(EnumGrid.SupplierName).ToString)
                    Me.txtCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.SupplierCode).ToString), " ", grdAllRecords.GetValue(EnumGrid.SupplierCode).ToString)
                    Me.txtContactPerson.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.ContactPerson).ToString), " ", grdAllRecords.GetValue(EnumGrid.ContactPerson).ToString)
                    Me.txtAddress.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.Address).ToString), " ", grdAllRecords.GetValue(EnumGrid.Address).ToString)
                    ' The city is set by text, matching FillModel, which reads ddlCity.Text.
                    Me.ddlCity.Text = IIf(grdAllRecords.GetValue(EnumGrid.City).ToString = String.Empty, String.Empty, grdAllRecords.GetValue(EnumGrid.City).ToString)
                    Me.txtPhone1.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.Phone1).ToString), " ", grdAllRecords.GetValue(EnumGrid.Phone1).ToString)
                    Me.txtPhone2.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.Phone2).ToString), " ", grdAllRecords.GetValue(EnumGrid.Phone2).ToString)
                    Me.txtMobile.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.Mobile).ToString), " ", grdAllRecords.GetValue(EnumGrid.Mobile).ToString)
                    Me.txtEMail.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.EMail).ToString), " ", grdAllRecords.GetValue(EnumGrid.EMail).ToString)
                    Me.txtFax.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.Fax).ToString), " ", grdAllRecords.GetValue(EnumGrid.Fax).ToString)
                    Me.txtNTN.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.NTN).ToString), " ", grdAllRecords.GetValue(EnumGrid.NTN).ToString)
                    Me.txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.Comments).ToString), " ", grdAllRecords.GetValue(EnumGrid.Comments).ToString)

                    ' With the panel enabled, the account code and ID come from the row, and the
                    ' account control's validating routine is then called directly to refresh its
                    ' display.
                    If pnlGLAccount.Enabled = True Then
                        txtGLAccount.txtACCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.GLAccountCode).ToString), " ", grdAllRecords.GetValue(EnumGrid.GLAccountCode).ToString)
                        txtGLAccount.GLAccountID = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.GLAccountID)), 0, grdAllRecords.GetValue(EnumGrid.GLAccountID).ToString)
                        txtGLAccount.txtACName_Validating(Nothing, Nothing)
                    End If

                    ' With the panel disabled and auto-creation on, the ID is always loaded, but
                    ' the code only when the ID is nonzero. When neither branch applies, the GL
                    ' controls keep their previous values.
                    If pnlGLAccount.Enabled = False And Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                        txtGLAccount.GLAccountID = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.GLAccountID)), 0, grdAllRecords.GetValue(EnumGrid.GLAccountID).ToString)
                        If txtGLAccount.GLAccountID <> 0 Then
                            txtGLAccount.txtACCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGrid.GLAccountCode).ToString), " ", grdAllRecords.GetValue(EnumGrid.GLAccountCode).ToString)
                        End If
                        txtGLAccount.txtACName_Validating(Nothing, Nothing)
                    End If


                    ' Takes the balance and date from this supplier's earliest closing record, the
                    ' one with the lowest closing_id. For example, with closing IDs 7 and 12 it
                    ' reads the row with ID 7. The integer ID is concatenated directly into the
                    ' SQL text.
                    Dim strQuery As String = "select  Closing_balance,Closing_Date from tblsupplierClosingBalance where supplier_id = " & intPkId & _
                    "  and closing_id = (select  min(closing_id) from tblsupplierClosingBalance where supplier_id = " & intPkId & ")"
                    Dim dlrRow As DataRow = New DAL.DALReports().ReturnDataRow(strQuery, Nothing)

                    If Not dlrRow Is Nothing Then
                        ' Val reads the leading number from the text. For example, "1500.00" gives
                        ' 1500, which is written back as "1500".
                        txtOpeningBalance.Text = Val(dlrRow(0).ToString)

                    End If

                    ' When no closing record exists, the date falls back to the previous server
                    ' day, the same default that ReSetControls uses.
                    If Not dlrRow Is Nothing Then
                        dtpOpening.Value = Convert.ToDateTime(dlrRow(1).ToString)
                    Else
                        dtpOpening.Value = CBOCollectionDAL.GetServerDateTime.Date.AddDays(-1)
                    End If


                    ' The "" & prefix and UCase make the test case-insensitive. For example,
                    ' "ReadOnly" becomes "READONLY" and selects ReadOnly mode, and any other value
                    ' selects Edit.
                    If IIf(UCase("" & grdAllRecords.GetValue(EnumGrid.ISReadOnly).ToString) = "READONLY", True, False) = True Then
                        ApplySecurity(EnumDataMode.ReadOnly)
                    Else
                        ApplySecurity(EnumDataMode.Edit)
                    End If

                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut acts only when its button is enabled, so the security gating still applies.
    ''' These shortcuts call Save, Update and Delete directly, which bypasses the Finally block in
    ''' btnSave_Click, so rethrown errors are shown by this handler's Catch. Ctrl+E reloads the row
    ''' but does not remove the filters.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    ' Moving focus first lets the field being left run its Validating handler,
                    ' such as txtName's, before the values are read.
                    btnSave.Focus()
                    Call Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    btnUpdate.Focus()
                    Call Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Call Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then

                    grdAllRecords_SelectionChanged(Nothing, Nothing)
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
#End Region

    ''' <summary>
    ''' When leaving the name with an empty code, the code defaults to the trimmed name. For
    ''' example, " ABC " gives the code "ABC".
    ''' </summary>
    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If txtCode.Text.Trim.Length = 0 Then
            txtCode.Text = txtName.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Empty handler. No layout work is done on resize.
    ''' </summary>
    Private Sub frmDefSupplier_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Clears a lone "0" when the box gains focus, so the user types over an empty box.
    ''' </summary>
    Private Sub txtOpeningBalance_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpeningBalance.GotFocus
        If txtOpeningBalance.Text.Trim = "0" Then
            txtOpeningBalance.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on Leave and puts 0 back when the box is left empty.
    ''' </summary>
    Private Sub txtOpeningBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpeningBalance.Leave
        If txtOpeningBalance.Text.Trim = String.Empty Then
            txtOpeningBalance.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when three conditions hold: GL integration is on, auto-creation is on,
    ''' and the SupplierSubSubAccHead setting is Nothing or empty. Every other combination returns
    ''' True.
    ''' </summary>
    Private Function IsValidForIntegration() As Boolean
        Try
            If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) Then
                If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                    If GetSystemConfigurationValue("SupplierSubSubAccHead") Is Nothing Or GetSystemConfigurationValue("SupplierSubSubAccHead") = "" Then
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
