' Lets the user edit named shop priority templates, where each template gives a numeric priority
' to each shop, shown in a Janus GridEX grid grouped by template name. Choosing an entry in
' cboExistingTemplates loads that template's rows through
' ShopPriorityTemplateDAL.GetExistingTemplates, rebuilds the grid columns and sets the buttons
' through ApplySecurity. The placeholder at index 0 loads rows for a new template in WorkMode.
' Save and Update both validate, which copies every grid row into lstPriorities, then pass that
' list and the previously selected name to the DAL's Add. mobjControlList, loaded at form load,
' decides which guarded buttons may be enabled.
Imports System.Collections.Specialized
Imports DAL
Imports Model
Public Class frmShopPriorityTemplate
    Implements IGeneral
    ''' <summary>
    ''' Column positions in the DataTable bound to the grid; they are used as integer indexes into
    ''' Columns, Cells and DataRow items, so their order must match the bound table's column order.
    ''' </summary>
    Private Enum EnumGridPriorutyTemplate
        ShopPriorityTemplateID
        TemplateName
        ShopID
        ShopName
        ShopPriority
        SortOrder
        ShopCode
    End Enum
    ''' <summary>
    ''' Control names read from GetFormSecurityControls at load; when a button's key is absent
    ''' (Nothing), ApplySecurity leaves or turns that button off.
    ''' </summary>
    Private mobjControlList As NameValueCollection
    ''' <summary>
    ''' After FillModel this holds the model built for the last grid row; Delete sends only this
    ''' object, and the button handler's Finally sets it to Nothing.
    ''' </summary>
    Private mobjModel As ShopPriorityTemplate
    ''' <summary>
    ''' One model per grid row, rebuilt from scratch on every IsValidate call and handed to the DAL
    ''' by Save and Update.
    ''' </summary>
    Private lstPriorities As List(Of ShopPriorityTemplate)
    Dim intPkId As Integer

#Region "Apply  Grid Setting"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try


            ' The grid is grouped by TemplateName at the end of this method, so hiding grouped
            ' columns stops the name showing both as a header and as a column.
            grdAllRecords.RootTable.HideColumnsWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            With grdAllRecords.RootTable
                ' Index 0 is ShopPriorityTemplateID, which stays hidden but is still read back by
                ' FillModel.
                .Columns(0).FormatString = ""
                .Columns(0).Visible = False
                .Columns(EnumGridPriorutyTemplate.ShopID).FormatString = ""
                .Columns(EnumGridPriorutyTemplate.ShopID).Visible = False
                .Columns(EnumGridPriorutyTemplate.ShopPriority).FormatString = ""
                .Columns(EnumGridPriorutyTemplate.ShopPriority).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                ' SortOrder (5) and ShopCode (6) are hidden only when all seven columns are
                ' present; a table with fewer columns skips this, so index 6 is never read when it
                ' is missing.
                If .Columns.Count = 7 Then
                    .Columns(EnumGridPriorutyTemplate.SortOrder).Visible = False
                    .Columns(EnumGridPriorutyTemplate.ShopCode).Visible = False
                End If
                ' Only the priority cell can be edited; FillModel later reads it back with CInt,
                ' so the template and shop columns stay fixed.
                .Columns(EnumGridPriorutyTemplate.TemplateName).EditType = Janus.Windows.GridEX.EditType.NoEdit
                .Columns(EnumGridPriorutyTemplate.ShopName).EditType = Janus.Windows.GridEX.EditType.NoEdit
                .Columns(EnumGridPriorutyTemplate.ShopPriority).EditType = Janus.Windows.GridEX.EditType.TextBox

            End With
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            ' Grouping by TemplateName puts each template's shop rows under one header row.
            Dim objGridEXGroup As New Janus.Windows.GridEX.GridEXGroup
            objGridEXGroup.Column = grdAllRecords.RootTable.Columns(EnumGridPriorutyTemplate.TemplateName)
            grdAllRecords.RootTable.Groups.Add(objGridEXGroup)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Apply Security"
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Both inputs are enabled first; only NavigationMode turns them off again.
            cboExistingTemplates.Enabled = True
            txtTemplateName.Enabled = True

            If Mode.ToString = Utility.Utility.EnumDataMode.NavigationMode.ToString Then
                'Enable disable controls
                cboExistingTemplates.SelectedIndex = 0
                txtTemplateName.Text = ""
                cboExistingTemplates.Enabled = False
                txtTemplateName.Enabled = False

                'Enable disable controls


                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                'set navigation buttons

                SetNavigationButtons(Utility.Utility.EnumDataMode.NavigationMode)

                'make grid readonly
                grdAllRecords.Enabled = True
                'end make grid readonly

            ElseIf Mode.ToString() = Utility.Utility.EnumDataMode.WorkMode.ToString() Then
                ' WorkMode is for a new template: Save depends on permission, Update and Delete
                ' are off, and Cancel goes back to an existing template.
                btnNew.Enabled = False
                'check permission on save

                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                'set navigation buttons

                SetNavigationButtons(Mode)

                'make grid readonly
                grdAllRecords.Enabled = True
                'end make grid readonly

            ElseIf Mode.ToString() = Utility.Utility.EnumDataMode.EditMode.ToString() Then
                ' EditMode is for a selected existing template: New is on, Save is off, and Update
                ' and Delete depend on permission.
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
                'set navigation buttons

                SetNavigationButtons(Mode)

                'make grid readonly
                grdAllRecords.Enabled = True
                'end make grid readonly

            ElseIf Mode.ToString() = Utility.Utility.EnumDataMode.ViewMode.ToString() Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            End If
            'if any control linked with non conditional routines then if u find control in 'formsecuritycontrols' collection then ommit this control and take decision from here

            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

            'end if
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "delete"
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            ' IsValidate only needs a non-blank template name and then rebuilds lstPriorities and
            ' mobjModel from the grid; it does not read the condition string.
            If IsValidate(Utility.Utility.EnumDataMode.EditMode, "BackEndDeleteValidation") Then
                Dim resp As DialogResult = DialogResult.Yes

                resp = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button1)

                'check response from user and do operation 
                If resp = Windows.Forms.DialogResult.Yes Then
                    ' mobjModel is the last row's model, which carries the same TemplateName and
                    ' TemplateOldName as every row. With an empty grid FillModel builds no model,
                    ' so mobjModel keeps its previous value.
                    If New ShopPriorityTemplateDAL().Deleted(mobjModel) Then
                        Dim mintCurrentRow As Integer
                        ' The old row index is clamped after the reload: deleting at row 4 and
                        ' leaving four rows (0 to 3) selects row 3, and an empty grid gives -1, so
                        ' no row is set.
                        mintCurrentRow = grdAllRecords.Row
                        GetAllRecords()
                        FillCombos()
                        If mintCurrentRow > grdAllRecords.RowCount - 1 Then
                            mintCurrentRow = grdAllRecords.RowCount - 1
                        End If
                        If mintCurrentRow >= 0 Then
                            grdAllRecords.Row = mintCurrentRow
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region


#Region "Fill Combos"
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dt As New DataTable

            ' A placeholder row is inserted at position 0, so index 0 always means "no template";
            ' the Ctrl+E and Cancel paths treat index 1 as the first real template.
            dt = (New ShopPriorityTemplateDAL).GetAll("")
            Dim dr As DataRow
            dr = dt.NewRow
            dr("Template Name") = gstrComboZeroIndexString
            dt.Rows.InsertAt(dr, 0)
            cboExistingTemplates.DisplayMember = "Template Name"
            ' Display and value are both the template name, so SelectedValue is the name string
            ' that the change handler and FillModel pass on.
            cboExistingTemplates.ValueMember = "Template Name"
            cboExistingTemplates.DataSource = dt
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Fill Models"
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            lstPriorities = New List(Of ShopPriorityTemplate)
            Dim intCounter As Integer

            ' Each cell is parsed with CInt(.ToString()). A blank or non-numeric priority throws
            ' here, IsValidate catches it, shows the message and returns the Boolean default
            ' False.
            For intCounter = 0 To grdAllRecords.RecordCount - 1

                mobjModel = New ShopPriorityTemplate
                With mobjModel
                    .ShopPriorityTemplateID = CInt(grdAllRecords.GetRow(intCounter).Cells(EnumGridPriorutyTemplate.ShopPriorityTemplateID).Value.ToString())
                    ' The same old name (the selected template, or empty when the placeholder is
                    ' chosen) goes on every row, next to the possibly changed name typed in
                    ' txtTemplateName.
                    .TemplateOldName = IIf(cboExistingTemplates.SelectedIndex > 0, cboExistingTemplates.SelectedValue, String.Empty)
                    .TemplateName = Me.txtTemplateName.Text
                    .ShopID = CInt(grdAllRecords.GetRow(intCounter).Cells(EnumGridPriorutyTemplate.ShopID).Value.ToString())
                    .ShopPriority = CInt(grdAllRecords.GetRow(intCounter).Cells(EnumGridPriorutyTemplate.ShopPriority).Value.ToString())

                    lstPriorities.Add(mobjModel)

                    ' The activity log fields use the logged-in user's shop and user ID, not the
                    ' ShopID of the row.
                    .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                    .ActivityLog.ScreenTitle = "Shop Priority Template"
                    .ActivityLog.LogGroup = "Inventory Mgmt"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region "Get All Records"
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
#End Region

#Region "isvalidate"
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Trim makes a name of only spaces fail as well; after the check, FillModel builds the
            ' lists that Save, Update and Delete send.
            If txtTemplateName.Text.Trim = String.Empty Then
                ShowValidationMessage(GetMessageString("gMsgTemplateNameValidation"))
                Return False
            End If

            FillModel()

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Reset Controls"
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ' Choosing index 0 fires the change handler when the index actually changes, which loads
        ' rows for a new template and switches to WorkMode; New relies on this.
        cboExistingTemplates.SelectedIndex = 0
        txtTemplateName.Text = String.Empty
    End Sub
#End Region

#Region "Save"
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(Utility.Utility.EnumDataMode.WorkMode, "") Then
                Dim resp As DialogResult
                ' The typed name is kept so that the rebuilt combo can select the saved template
                ' again; setting the Text selects a matching item, which reloads the grid through
                ' the change handler.
                Dim strTempID As String = txtTemplateName.Text

                'Ask the question from the user weather he wants to save the record or not
                resp = DialogResult.Yes
                resp = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                'check response from user and do operation 
                If resp = Windows.Forms.DialogResult.Yes Then
                    ' The second argument is the previously selected template name, or an empty
                    ' string when the placeholder was selected, which is always the case for a new
                    ' template in WorkMode.
                    If (New ShopPriorityTemplateDAL).Add(lstPriorities, IIf(cboExistingTemplates.SelectedIndex > 0, cboExistingTemplates.Text, String.Empty)) Then
                        GetAllRecords()
                        FillCombos()
                        cboExistingTemplates.Text = strTempID.ToString()
                    End If

                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region


#Region "Set Button Images"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub
#End Region

#Region "Set Configuration Base Setting"
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
#End Region

#Region "Set Navigation Buttons"
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' WorkMode and NavigationMode disable navigation and EditMode enables it; any other
            ' mode, such as ViewMode, leaves the buttons as they are.
            If Mode = Utility.Utility.EnumDataMode.WorkMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.Utility.EnumDataMode.EditMode Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.Utility.EnumDataMode.NavigationMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "update"
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(Utility.Utility.EnumDataMode.EditMode, "") Then
                Dim resp As DialogResult = DialogResult.Yes
                ' As in Save, the typed name is kept for selecting the template again in the
                ' rebuilt list, which holds the new name if the template was renamed.
                Dim strTempID As String = txtTemplateName.Text

                resp = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                'check response from user and do operation 
                If resp = Windows.Forms.DialogResult.Yes Then
                    ' This is the same DAL Add call as in Save; only the confirmation text and the
                    ' optional follow-up message differ.
                    If (New ShopPriorityTemplateDAL).Add(lstPriorities, IIf(cboExistingTemplates.SelectedIndex > 0, cboExistingTemplates.Text, String.Empty)) Then
                        GetAllRecords()
                        FillCombos()
                        cboExistingTemplates.Text = strTempID.ToString()
                        ' The success message appears only when the global
                        ' gblnShowAfterUpdateMessages flag is set.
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

    Private Sub frmShopPriorityTemplate_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub frmShopPriorityTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' mobjControlList must be loaded before FillCombos, because binding the combo can fire
            ' the change handler, whose ApplySecurity call indexes into this collection.
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            ' WorkMode is set explicitly because binding may not raise a selection change when
            ' index 0 is already selected.
            ApplySecurity(Utility.Utility.EnumDataMode.WorkMode)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopPriorityTemplate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut checks the matching button's Enabled state, so a key press cannot do
            ' anything that ApplySecurity has disabled.
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                ' Ctrl+E jumps to the first real template (index 1), but only when at least one
                ' exists beyond the placeholder.
                If cboExistingTemplates.Items.Count > 1 Then
                    cboExistingTemplates.SelectedIndex = 1
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and tells them apart by Name. Clearing mobjModel in Finally
    ''' is harmless for later actions, because IsValidate rebuilds it before Delete uses it.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnCancel.Click
        Try
            Dim btnSender As Button
            btnSender = CType(sender, Button)
            If btnSender.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnSender.Name = btnSave.Name Then
                Save()
            ElseIf btnSender.Name = btnUpdate.Name Then
                Update()
            ElseIf btnSender.Name = btnDelete.Name Then
                Delete()
            ElseIf btnSender.Name = btnCancel.Name Then
                ' Cancel selects the first real template when one exists, then sets EditMode even
                ' when only the placeholder is present.
                If cboExistingTemplates.Items.Count > 1 Then
                    cboExistingTemplates.SelectedIndex = 1
                End If
                ApplySecurity(Utility.Utility.EnumDataMode.EditMode)
            ElseIf btnSender.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btnSender As Button
            btnSender = CType(sender, Button)
            If btnSender.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnSender.Name = btnPrevious.Name Then
                ' Previous stops at row 0, while First and Last jump straight to the ends of the
                ' grid.
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnSender.Name = btnNext.Name Then
                If (grdAllRecords.Row >= 0) Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnSender.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub
#Region " Combo Templates Selen Changed "
    Private Sub cboExistingTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExistingTemplates.SelectedIndexChanged
        Try
            Dim dtAllRecord As New DataTable
            ' The DAL receives the user's group type, the template name (empty for a new one), the
            ' user ID and a flag that is True only when an existing template is selected.
            If cboExistingTemplates.SelectedIndex = 0 Then
                txtTemplateName.Text = String.Empty
                dtAllRecord = (New ShopPriorityTemplateDAL).GetExistingTemplates(gObjUserInfo.GroupInfo.GroupType, "", gObjUserInfo.UserID, False)
                ApplySecurity(Utility.Utility.EnumDataMode.WorkMode)
            ElseIf cboExistingTemplates.SelectedIndex > 0 Then
                dtAllRecord = (New ShopPriorityTemplateDAL).GetExistingTemplates(gObjUserInfo.GroupInfo.GroupType, cboExistingTemplates.SelectedValue, gObjUserInfo.UserID, True)
                txtTemplateName.Text = cboExistingTemplates.SelectedValue
                ApplySecurity(Utility.Utility.EnumDataMode.EditMode)
            End If
            ' RetrieveStructure regenerates the columns from the new table, so ApplyGridSettings
            ' must run afterwards to hide, caption and group them again.
            grdAllRecords.DataSource = dtAllRecord
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Auto numbers priorities in the bound DataTable's row order, not in the grid's display order;
    ''' for example, three rows get 1, 2 and 3. Reset sets every priority to 0, and Refetch shows
    ''' the changed values.
    ''' </summary>
    Private Sub btnAuto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAuto.Click, btnReset.Click, btnUndo.Click
        Try
            Dim intcounter As Integer = 1
            Dim objButton As Button
            objButton = CType(sender, Button)
            If objButton.Name = "btnAuto" Then
                For Each dr As DataRow In CType(grdAllRecords.DataSource, DataTable).Rows
                    ' The enum member converts to column position 4, the ShopPriority column of
                    ' the bound table.
                    dr(EnumGridPriorutyTemplate.ShopPriority) = intcounter
                    intcounter = intcounter + 1
                Next
                grdAllRecords.Refetch()
            ElseIf objButton.Name = "btnReset" Then
                For Each dr As DataRow In CType(grdAllRecords.DataSource, DataTable).Rows
                    dr(EnumGridPriorutyTemplate.ShopPriority) = 0
                Next
                grdAllRecords.Refetch()
            ElseIf objButton.Name = "btnUndo" Then
                ' Undo runs the selection handler again, which reloads the selected template from
                ' the DAL and throws away unsaved priority edits.
                cboExistingTemplates_SelectedIndexChanged(Me, New System.EventArgs)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
