' Windows Forms screen for defining report alerts. Each alert has a name, an alert type taken from
' ComboBox1, daily, weekly and monthly flags, a set of users and a set of report templates. The
' grid lists the stored alerts for the current ComboBox1 text, and selecting a row copies that row
' into the editing controls and switches the buttons to update mode. Save, Update and Delete
' validate the controls, build a Model.ReportAlerts through FillModel and pass it to
' DAL.ReportAlertsDal. Each then reloads the grid and reselects a row. The permitted-control list,
' the current model and intPkId are the state the methods share.
Imports System.Collections.Specialized
Imports Utility.Utility

Public Class frmDefReportAlerts
    Implements ICommon

    ''' <summary>
    ''' Names of the controls the current user may use, loaded once at Load. ApplySecurity enables a
    ''' button only when its name is present here.
    ''' </summary>
    Private mobjControlList As NameValueCollection
    ''' <summary>
    ''' Model built by FillModel from the controls; the click handler clears it after every button
    ''' action.
    ''' </summary>
    Private mobjModel As Model.ReportAlerts
    ''' <summary>
    ''' Key of the alert being edited; zero means a new alert. SelectionChanged sets it from the
    ''' grid row and ReSetControls clears it.
    ''' </summary>
    Dim intPkId As Integer

    ''' <summary>
    ''' Column positions of the table returned by GetAll. They are used both to read cell values
    ''' and, as plain numbers, in ApplyGridSettings.
    ''' </summary>
    Private Enum EnumGridLineItems
        AlertId
        AlertName
        Daily
        Weekly
        Monthly
        UserList
        ReportTemplateList
    End Enum
#Region "*** Interface methods implementation ***"
    ''' <summary>
    ''' Hides the id column (0) and the two ID-list columns (5, 6), which only feed the list
    ''' controls. It then sizes the name and three frequency columns and loads captions keyed by
    ''' form and grid name.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements ICommon.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(0).Visible = False
            grdAllRecords.RootTable.Columns(5).Visible = False
            grdAllRecords.RootTable.Columns(6).Visible = False

            grdAllRecords.RootTable.Columns(1).Width = 200
            grdAllRecords.RootTable.Columns(2).Width = 100
            grdAllRecords.RootTable.Columns(3).Width = 100
            grdAllRecords.RootTable.Columns(4).Width = 100

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets button states for a mode and, apart from New and Cancel, requires the button's name in
    ''' mobjControlList. READ turns every edit button off but still passes UPDATE to
    ''' SetNavigationButtons, so row navigation keeps working.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements ICommon.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.READ.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.UPDATE)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.NEW.ToString Then
                btnNew.Enabled = False
                If mobjControlList.Item(btnSave.Name) Is Nothing Then btnSave.Enabled = False Else btnSave.Enabled = True
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = False

            ElseIf Mode.ToString = EnumDataMode.UPDATE.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False

                If mobjControlList.Item(btnUpdate.Name) Is Nothing Then btnUpdate.Enabled = False Else btnUpdate.Enabled = True
                If mobjControlList.Item(btnDelete.Name) Is Nothing Then btnDelete.Enabled = False Else btnDelete.Enabled = True

                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()

            ElseIf Mode.ToString = EnumDataMode.SAVED.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If

            ' Export and print are only ever switched off here, for users lacking those controls;
            ' nothing in this method turns them back on.
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements ICommon.Delete
        Try
            ' Builds the model from the controls so that the current intPkId identifies the row to
            ' delete.
            FillModel("")
            Dim iAnswer As DialogResult = DialogResult.Yes
            iAnswer = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
            If iAnswer = DialogResult.Yes Then
                If New DAL.ReportAlertsDal().Deleted(mobjModel) Then

                    ' The row position is remembered before reloading so the cursor can stay near
                    ' the deleted row. The handler is detached so the reload does not fill the
                    ' controls part-way.
                    Dim intPosition As Integer = grdAllRecords.Row
                    RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
                    GetAllRecords("")
                    AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged

                    ' Clamps the old position to the shortened grid: deleting row 4 of 5 leaves
                    ' RowCount 4, so the position becomes 3. An empty grid gives -1, and the row
                    ' is left unset.
                    If intPosition > grdAllRecords.RowCount - 1 Then
                        intPosition = grdAllRecords.RowCount - 1
                    End If
                    If intPosition >= 0 Then
                        grdAllRecords.Row = intPosition
                    End If
                    ' Loads the now-current row into the controls, or resets to new-entry mode
                    ' when the grid is empty.
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            End If

        Catch Ex As Exception
            ' Duplicate name and code messages are shown here; any other exception goes up to the
            ' click or key handler, which displays it.
            If Ex.Message = Utility.Utility.gstrMsgDuplicateName Then
                ShowErrorMessage(Ex.Message)
                txtName.Focus()
            ElseIf Ex.Message = Utility.Utility.gstrMsgDuplicateCode Then
                ShowErrorMessage(Ex.Message)
            Else
                txtName.Focus()
                Throw Ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills the two multi-select lists. Users come from groups of type 1 or 2 with no end date,
    ''' sorted by name, with user_id as the stored value. Errors are shown here instead of being
    ''' thrown, so Load goes on.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements ICommon.FillCombos
        Try
            Dim dal As New DALReports
            Dim dt As DataTable
            Dim time As DataTable
            Dim strSQL As String
            strSQL = "SELECT TblSecurityUser.User_name, TblSecurityUser.User_id FROM tblSecurityGroup INNER JOIN " &
                    " TblSecurityUser ON tblSecurityGroup.GROUP_ID = TblSecurityUser.GROUP_ID  WHERE end_date is null and (tblSecurityGroup.GROUP_TYPE = 1 OR tblSecurityGroup.GROUP_TYPE = 2) " &
                    " Order By TblSecurityUser.User_name "
            dt = dal.GetDataTable(strSQL)
            UiListControl2.ListItem.DisplayMember = dt.Columns("user_name").ColumnName.ToString
            UiListControl2.ListItem.ValueMember = dt.Columns("user_id").ColumnName.ToString
            UiListControl2.ListItem.DataSource = dt

            strSQL = String.Empty
            ' Templates are listed only for forms with EmailAlertsON = 1, displayed as form label,
            ' ' > ', template name, with the template id as value.
            strSQL = " SELECT     dbo.tblReportTemplateMain.TEMPLATE_MAIN_ID, "
            strSQL += "           dbo.tblSecurityForm.FORM_LABEL + ' > ' + dbo.tblReportTemplateMain.TEMPLATE_NAME AS ReportName "
            strSQL += " FROM         dbo.tblReportTemplateMain INNER JOIN "
            ' COLLATE puts both sides of the join comparison into one collation so SQL Server can
            ' compare the report reference with the form name.
            strSQL += "             dbo.tblSecurityForm ON dbo.tblReportTemplateMain.REPORT_REFERENCE COLLATE Arabic_CI_AS = dbo.tblSecurityForm.FORM_NAME_NEW "
            strSQL += " WHERE     (tblSecurityForm.EmailAlertsON = 1) "

            time = dal.GetDataTable(strSQL)
            ' Indices 1 and 0 follow the SELECT order: the display text is ReportName and the
            ' value is TEMPLATE_MAIN_ID.
            UiListControl1.ListItem.DisplayMember = time.Columns(1).ColumnName.ToString
            UiListControl1.ListItem.ValueMember = time.Columns(0).ColumnName.ToString
            UiListControl1.ListItem.DataSource = time


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements ICommon.FillModel
        Dim strSQLServerDATEFormat As String

        Try
            ' A fresh model is created on every call, so nothing from an earlier action carries
            ' over.
            mobjModel = New Model.ReportAlerts
            With mobjModel
                ' Zero here tells the data layer this is a new alert; SelectionChanged sets a real
                ' key when a row is chosen.
                .LineItemID = intPkId
                .AlertName = txtName.Text.Trim
                .AlertType = ComboBox1.Text
                .Daily = CheckBox1.Checked
                .Weekly = CheckBox2.Checked
                .Monthly = CheckBox3.Checked
                ' SelectedIDs of each list are stored as the alert's user and template lists.
                ' These are the same values SelectItemsByIDs later reads back from the hidden grid
                ' columns.
                .UserList = UiListControl2.SelectedIDs
                .Report_Template_List = UiListControl1.SelectedIDs
                ' Activity-log details: the current shop and user, the tab caption as screen
                ' title, and the fixed group "Definition".
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = TabPgCity.Text
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = gObjUserInfo.UserID

                strSQLServerDATEFormat = DecryptWithALP(GetSystemConfigurationValue("integrated_with_gl"))

                If strSQLServerDATEFormat = "1" Then

                End If

            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the alerts for the current ComboBox1 text. RetrieveStructure rebuilds the columns from
    ''' the new table, so the grid settings are applied again after every reload.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements ICommon.GetAllRecords
        Try
            Dim dtTemp As DataTable
            dtTemp = New DAL.ReportAlertsDal().GetAll(ComboBox1.Text)
            grdAllRecords.DataSource = dtTemp
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Field checks run only in NEW and UPDATE mode: a name, at least one frequency, at least one
    ''' user and at least one template. FillModel always runs afterwards, so callers can use
    ''' mobjModel when this returns True.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.READ, Optional ByVal Condition As String = "") As Boolean Implements ICommon.IsValidate
        Try
            If Mode = Utility.Utility.EnumDataMode.NEW Or Mode = Utility.Utility.EnumDataMode.UPDATE Then
                If txtName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    txtName.Focus()
                    Return False
                End If

                If CheckBox1.Checked = False And CheckBox2.Checked = False And CheckBox3.Checked = False Then
                    ShowValidationMessage("Please select a frequency")
                    Return False
                End If

                If UiListControl2.SelectedIDs.Length <= 0 Then
                    ShowValidationMessage("Please select a user")
                    Return False
                End If

                If UiListControl1.SelectedIDs.Length <= 0 Then
                    ShowValidationMessage("Please select a template")
                    Return False
                End If
            End If
            FillModel("")
            ' The delete condition returns the data layer's own verdict. Any other call ignores
            ' the save check's return value, so only an exception from that check stops the save;
            ' Save and Update match such exceptions against the duplicate messages.
            If Condition = "BackEndDeleteValidation" Then
                Return New DAL.ReportAlertsDal().IsValidateForDelete(mobjModel)
            Else
                Call New DAL.ReportAlertsDal().IsValidateForSave(mobjModel)
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Clears the editor for a new alert. intPkId goes back to zero and both lists lose their
    ''' selection. NEW mode then disables navigation and the grid until Cancel or Save.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements ICommon.ReSetControls
        Try
            intPkId = 0
            txtName.Text = String.Empty
            txtName.Tag = Nothing
            txtName.Focus()
            CheckBox1.Checked = False
            CheckBox2.Checked = False
            CheckBox3.Checked = False
            UiListControl1.DeSelect()
            UiListControl2.DeSelect()
            ApplySecurity(EnumDataMode.NEW)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the global flag is set, then adds the alert and reloads the
    ''' grid. It selects the row whose AlertId equals the model's LineItemID and finally clears the
    ''' editor for another entry.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements ICommon.Save
        Try
            If IsValidate(EnumDataMode.NEW) = True Then
                Dim iAnswer As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    iAnswer = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If iAnswer = DialogResult.Yes Then
                    FillModel("")
                    If New DAL.ReportAlertsDal().Add(mobjModel) Then
                        GetAllRecords()
                        For i As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(EnumGridLineItems.AlertId).Value = mobjModel.LineItemID Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next
                        ' Runs the selection handler directly so the selected row is loaded and
                        ' the buttons leave NEW mode, before ReSetControls clears the editor
                        ' again.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = Utility.Utility.gstrMsgDuplicateName Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = Utility.Utility.gstrMsgDuplicateCode Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try
    End Function

    Public Sub SetButtonImages() Implements ICommon.SetButtonImages
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Shows the alert daily time, week day and month day from system configuration on the three
    ''' link labels. The month day is padded to two digits, so "5" becomes "05".
    ''' </summary>
    Public Sub SetConfigurationBaseSetting()

        LinkLabel1.Text = GetSystemConfigurationValue("Alert_daily_time")
        LinkLabel2.Text = GetSystemConfigurationValue("AlertWeekDay")
        LinkLabel3.Text = GetSystemConfigurationValue("AlertMonthDay").PadLeft(2, "0"c)

    End Sub

    ''' <summary>
    ''' NEW disables and UPDATE enables all four navigation buttons; any other mode leaves them as
    ''' they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements ICommon.SetNavigationButtons
        Try
            If Mode = EnumDataMode.NEW Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.UPDATE Then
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
    ''' Relies on IsValidate having filled mobjModel, which is why FillModel is not called here. The
    ''' confirmation is always asked, unlike in Save.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements ICommon.Update
        Try
            If IsValidate(EnumDataMode.UPDATE) = True Then
                Dim iAnswer As DialogResult = DialogResult.Yes
                iAnswer = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If iAnswer = DialogResult.Yes Then
                    If New DAL.ReportAlertsDal().Update(mobjModel) Then
                        GetAllRecords()
                        ' Finds the updated alert in the reloaded grid by its id, so the same
                        ' record stays selected after the refresh.
                        For i As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(EnumGridLineItems.AlertId).Value = mobjModel.LineItemID Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next

                        grdAllRecords_SelectionChanged(Nothing, Nothing)

                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = Utility.Utility.gstrMsgDuplicateName Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = Utility.Utility.gstrMsgDuplicateCode Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try
    End Function

#End Region

    Private Sub frmDefLineItem_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmDefLineItem_InputLanguageChanging(ByVal sender As Object, ByVal e As InputLanguageChangingEventArgs) Handles Me.InputLanguageChanging

    End Sub

    ''' <summary>
    ''' Ctrl shortcuts mirror the buttons and act only while the matching button is enabled, so the
    ''' mode and security rules apply to the keyboard too. Ctrl+E acts as Cancel by reloading the
    ''' selected row.
    ''' </summary>
    Private Sub frmDefLineItem_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The security list is loaded first because ReSetControls and the selection handler call
    ''' ApplySecurity, which reads it. Setting SelectedIndex last raises SelectedIndexChanged when
    ''' the index changes, which reloads the grid for the first alert type.
    ''' </summary>
    Private Sub frmDefLineItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            GetAllRecords()
            FillCombos()
            ReSetControls()

            SetConfigurationBaseSetting()

            ComboBox1.SelectedIndex = 0
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler for every action button, chosen by the sender's name. The Finally block drops
    ''' the model so the next action builds its own.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnExit.Click, btnUpdate.Click, btnNew.Click, btnCancel.Click
        Try
            Dim btnTemp As Button = sender
            If btnTemp.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnTemp.Name = btnSave.Name Then
                Save()
            ElseIf btnTemp.Name = btnUpdate.Name Then
                Update()
            ElseIf btnTemp.Name = btnDelete.Name Then
                Delete()
            ElseIf btnTemp.Name = btnCancel.Name Then
                ' Cancel discards edits by reloading the selected row into the controls.
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btnTemp.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid cursor, and the grid's SelectionChanged event then loads the new row.
    ''' Previous does nothing on row 0.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnNext.Click, btnLast.Click, btnPrevious.Click
        Try
            Dim btnTemp As Button = sender
            If btnTemp.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnTemp.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf btnTemp.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf btnTemp.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Called by the grid and also directly with Nothing arguments to refresh the editor from the
    ''' current row. It reads the row's cells into the controls and then applies UPDATE mode.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        Try
            ' With no rows there is nothing to edit, so the form falls back to new-entry mode.
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If

            ' A total row holds no alert, so the cursor moves up one row; that move raises this
            ' event again for the data row above.
            If Me.grdAllRecords.GetRow().RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                Exit Sub
            End If
            ' Val turns the id text into a number, for example "12" gives 12. The flag columns'
            ' text is converted to Boolean when assigned to Checked.
            intPkId = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridLineItems.AlertId).ToString), 0, Val(Me.grdAllRecords.GetValue(EnumGridLineItems.AlertId).ToString))
            txtName.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridLineItems.AlertName).ToString), " ", Me.grdAllRecords.GetValue(EnumGridLineItems.AlertName).ToString)
            CheckBox1.Checked = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridLineItems.Daily)), False, Me.grdAllRecords.GetValue(EnumGridLineItems.Daily).ToString)
            CheckBox2.Checked = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridLineItems.Weekly)), False, Me.grdAllRecords.GetValue(EnumGridLineItems.Weekly).ToString)
            CheckBox3.Checked = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridLineItems.Monthly)), False, Me.grdAllRecords.GetValue(EnumGridLineItems.Monthly).ToString)

            ' Both lists are cleared before applying the row's stored ID string, so selections
            ' from the previous row never remain.
            UiListControl2.DeSelect()
            If IsDBNull(Me.grdAllRecords.GetValue(EnumGridLineItems.UserList).ToString) Then
                UiListControl2.DeSelect()
            Else
                UiListControl2.SelectItemsByIDs(Me.grdAllRecords.GetValue(EnumGridLineItems.UserList).ToString)
            End If

            UiListControl1.DeSelect()
            If IsDBNull(Me.grdAllRecords.GetValue(EnumGridLineItems.ReportTemplateList).ToString) Then
                UiListControl1.DeSelect()
            Else
                UiListControl1.SelectItemsByIDs(Me.grdAllRecords.GetValue(EnumGridLineItems.ReportTemplateList).ToString)
            End If

            ApplySecurity(EnumDataMode.UPDATE)
            SetConfigurationBaseSetting()
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the alert configuration dialog modally on its first tab. After it closes, the
    ''' configuration values are re-read into the link labels.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try
            ApplyStyleSheet(frmAlertRcmsConfigurations, "Test", "Form")
            frmAlertRcmsConfigurations.TabControl1.SelectTab(0)
            frmAlertRcmsConfigurations.ShowDialog()
            SetConfigurationBaseSetting()
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Same flow as LinkLabel1, but the dialog opens on its second tab.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            ApplyStyleSheet(frmAlertRcmsConfigurations, "Test", "Form")
            frmAlertRcmsConfigurations.TabControl1.SelectTab(1)
            frmAlertRcmsConfigurations.ShowDialog()
            SetConfigurationBaseSetting()
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as LinkLabel1, but the dialog opens on its third tab.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            ApplyStyleSheet(frmAlertRcmsConfigurations, "Test", "Form")
            frmAlertRcmsConfigurations.TabControl1.SelectTab(2)
            frmAlertRcmsConfigurations.ShowDialog()
            SetConfigurationBaseSetting()
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the newly chosen alert type. The same ComboBox1 text is what FillModel
    ''' stores as AlertType.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            GetAllRecords()
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged

    End Sub
End Class
