' Edits the toolbar button list of one security group in a Janus grid that is always padded to 15
' rows, and writes it back through ToolBarCustomizationDAL. Choosing a group runs ShowResult,
' which binds the grid and sets the button state through ApplySecurity. While that bind runs,
' LoadingRow draws each stored icon into the PictureBox named Pic plus the row index, so row N and
' box PicN must stay paired. Save, Update and Copy each call IsValidate first; on success
' IsValidate runs FillModel to rebuild mobjModels, which is then passed to DAL Add. After a
' successful write the form rebinds the grid and refreshes the cached toolbar list.
#Region "Imports"
Option Explicit On
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports Utility
Imports Utility.Utility
Imports Model
Imports DAL
Imports System.Text.RegularExpressions

#End Region

Public Class frmToolbarCustomization
    Implements IGeneral
#Region "Declarations"

    ''' <summary>
    ''' Ordinals are used directly as grid column indexes and as DataTable/DataRowView column
    ''' indexes (LoadEmptyRows, LoadingRow), so this order must match the column order of the table
    ''' returned by ToolBarCustomizationDAL.GetAllRecords.
    ''' </summary>
    Private Enum EnumGrid
        colBID
        colStatus
        colModuleName
        colScreenName
        colCaption
        colToolTip
        colSortOrder
        colPkId
        colFromName
        colImage
        colDelete
        Location
    End Enum

#End Region
#Region "Variables"

    ''' <summary>
    ''' Loaded once in Load from GetFormSecurityControls; ApplySecurity treats a key that returns
    ''' Nothing as a button the user may not use.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt by FillModel each time IsValidate passes, and handed to DAL Add straight afterwards,
    ''' so it only ever holds the rows of the latest validation.
    ''' </summary>
    Dim mobjModels As List(Of ToolBarCustomization)
    ''' <summary>
    ''' Set by ShowResult to the number of rows the DAL returned before padding, or 0 when the group
    ''' has none or no group is chosen.
    ''' </summary>
    Dim intSavedRecords As Integer = 0

    ''' <summary>
    ''' True only while ShowResult rebinds the grid, so LoadingRow loads icons from stored bytes on
    ''' a rebind but not on the Refetch after a row delete, where the Pic boxes are shifted by hand
    ''' instead.
    ''' </summary>
    Dim IsBind As Boolean = False

#End Region
#Region "Implemented Interface Methods"
    ''' <summary>
    ''' Run after every bind. Sorting and column drag are turned off because RowIndex drives both
    ''' the saved ButtonIndex in FillModel and the PicN icon box, so a re-sorted grid would pair
    ''' rows with the wrong icons.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGrid.colDelete).Width = 50
            grdAllRecords.RootTable.Columns(EnumGrid.colStatus).CheckBoxTriState = False
            grdAllRecords.RootTable.Columns(EnumGrid.colCaption).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.colSortOrder).Visible = False
            grdAllRecords.AutomaticSort = False
            grdAllRecords.AllowColumnDrag = False
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Modes are compared by enum name. Default (no group) disables every action button. New allows
    ''' Save, Edit allows Update and Delete, in each case only when mobjControlList holds the key.
    ''' Fetch allows only New, and Cancel is enabled only in New. Default passes Edit to
    ''' SetNavigationButtons so the navigation buttons are disabled as well.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.Default.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                Me.SetNavigationButtons(EnumDataMode.Edit)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.New.ToString Then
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
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
                Me.btnNew.Enabled = False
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
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()

            ElseIf Mode.ToString = EnumDataMode.Fetch.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                Me.SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If

            ' Export and Print on the grid bar are only ever disabled here and never re-enabled by
            ' this method.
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

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: a group is chosen (index 0 counts
    ''' as none), the grid has rows, at least one Status is ticked, every row with a module and a
    ''' screen also has a tooltip, and for Copy a destination group is chosen. A True result also
    ''' means FillModel has just rebuilt mobjModels.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If ddlGroups.SelectedIndex <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgUserGroupValidation"))
                ddlGroups.Focus()
                Return False
            ElseIf grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoDataToSave"))
                Return False
            End If

            'check status should be check
            Dim isCheck As Boolean = False
            For Each row As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows
                ' The scan stops at the first ticked row; one ticked row anywhere is enough to
                ' pass.
                If row.Cells(EnumGrid.colStatus).Text = "True" Then
                    isCheck = True
                    Exit For
                End If
            Next

            If Not isCheck Then
                ShowValidationMessage(GetMessageString("gMsgNoDataToSave"))
                Return False
            End If

            For Each row As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows
                ' Example: a row with module and screen set but an empty tooltip shows the tooltip
                ' message, moves the cursor to that row's tooltip cell and fails. Rows missing the
                ' module or the screen are not flagged here; FillModel drops them later.
                If row.Cells(EnumGrid.colModuleName).Text <> String.Empty AndAlso row.Cells(EnumGrid.colScreenName).Text <> String.Empty AndAlso row.Cells(EnumGrid.colToolTip).Text = String.Empty Then
                    ShowValidationMessage(GetMessageString("gMsgToolTipValidation"))
                    grdAllRecords.Focus()
                    grdAllRecords.Row = row.RowIndex
                    grdAllRecords.Col = EnumGrid.colToolTip
                    Return False
                End If
            Next

            ' Index 0 of the destination list counts as no destination, matching the source group
            ' check above.
            If Condition = "Copy" AndAlso ddlDestinationGroup.SelectedIndex = 0 Then
                ShowValidationMessage("Select destination group")
                ddlDestinationGroup.Focus()
                Return False
            End If

            FillModel(Condition)

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Asks for confirmation with the second button as the default, then deletes by the selected
    ''' group, the shop, this form's Text and the user. On success it rebinds the grid, refreshes
    ''' the cached toolbar list and returns focus to the group list.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            Dim result As DialogResult = DialogResult.Yes

            result = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)

            If result = Windows.Forms.DialogResult.Yes Then
                If New ToolBarCustomizationDAL().Delete(CType(ddlGroups.SelectedValue, Integer), gObjUserInfo.ShopInfo.ShopID, Text, gObjUserInfo.UserID) Then
                    ShowResult()
                    AddCustomToolBarListToHashTable()
                    ReSetControls()
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Each group list gets its own Copy of the cached SecurityUserGroups table, so the two combos
    ''' do not share one binding position and choosing a source group does not move the destination.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ddlGroups.ValueMember = "Group ID"
            ddlGroups.DisplayMember = "Group Name"
            ddlGroups.DataSource = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.SecurityUserGroups.ToString), DataTable).Copy

            ddlDestinationGroup.ValueMember = "Group ID"
            ddlDestinationGroup.DisplayMember = "Group Name"
            ddlDestinationGroup.DataSource = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.SecurityUserGroups.ToString), DataTable).Copy

            Dim strSQL As String
            Dim objData As DataTable
            Dim objDAL As DALReports

            ' The module list holds the distinct non-empty form categories. The screen list starts
            ' with every in-use form; grdAllRecords_DropDown narrows it to the current row's
            ' module.
            strSQL = "select distinct FORM_CATEGORY  as Name FROM   tblSecurityForm WHERE FORM_CATEGORY <> '' and IsInUse is not null "
            objDAL = New DALReports
            objData = objDAL.GetDataTable(strSQL)
            grdAllRecords.RootTable.Columns(EnumGrid.colModuleName).ValueList.PopulateValueList(objData.DefaultView, "Name", "Name")

            strSQL = "SELECT  tblSecurityForm.FORM_NAME_New as ID, tblSecurityForm.FORM_LABEL as Name FROM tblSecurityForm WHERE  1=1 and IsInUse = 'True' and Form_Name_New is not null ORDER BY tblSecurityForm.FORM_LABEL"
            objDAL = New DALReports
            objData = objDAL.GetDataTable(strSQL)
            grdAllRecords.RootTable.Columns(EnumGrid.colScreenName).ValueList.PopulateValueList(objData.DefaultView, "ID", "Name")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only rows with module, screen and tooltip all filled become models. GroupID comes from
    ''' ddlGroups, or from ddlDestinationGroup when Condition is Copy. ButtonIndex is RowIndex + 1,
    ''' and skipped rows do not renumber later ones: if row 0 is blank and row 1 is filled, only
    ''' ButtonIndex 2 is produced.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModels = New List(Of ToolBarCustomization)
            Dim objModel As ToolBarCustomization
            For Each row As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows
                If row.Cells(EnumGrid.colModuleName).Text <> String.Empty AndAlso row.Cells(EnumGrid.colScreenName).Text <> String.Empty AndAlso row.Cells(EnumGrid.colToolTip).Text <> String.Empty Then
                    objModel = New ToolBarCustomization
                    With objModel
                        .Group = New SecurityGroup
                        .Group.GroupID = CInt(IIf(Condition <> "Copy", ddlGroups.SelectedValue, ddlDestinationGroup.SelectedValue))
                        .ButtonIndex = row.RowIndex + 1
                        .Caption = row.Cells(EnumGrid.colCaption).Text
                        .ToolTip = row.Cells(EnumGrid.colToolTip).Text
                        .LinkScreenName = row.Cells(EnumGrid.colFromName).Text

                        Try
                            ' The saved bytes come from that row's PicN box rather than from the
                            ' cell, and are re-encoded as JPEG. Any failure, such as no matching
                            ' Pic box, stores Nothing for the image instead of stopping the save.
                            If row.Cells(EnumGrid.colImage).Value IsNot Nothing Then
                                Dim ms As New MemoryStream()
                                Dim temp As Image = CType(Me.Controls.Find("Pic" & row.RowIndex, True)(0), PictureBox).Image
                                temp.Save(ms, ImageFormat.Jpeg)
                                .Image = ms.ToArray()
                            Else
                                .Image = Nothing
                            End If
                        Catch ex As Exception
                            .Image = Nothing
                        End Try

                        ' Width and Height are always written as 0.
                        .Width = 0
                        .Height = 0
                        .Status = CBool(row.Cells(EnumGrid.colStatus).Value)
                        ' Val turns blank or non-numeric sort-order text into 0.
                        .SortOrder = CInt(Val(row.Cells(EnumGrid.colSortOrder).Text))
                        .ActivityLog = New ActivityLog()
                        .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                        ' Every model gets its own ActivityLog, with the tab page caption as the
                        ' screen title.
                        .ActivityLog.ScreenTitle = Me.TabPgBar.Text
                        .ActivityLog.LogGroup = "Utilities"
                        .ActivityLog.UserID = gObjUserInfo.UserID
                    End With
                    mobjModels.Add(objModel)
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Left empty; the grid is loaded by ShowResult when a group is chosen.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Only moves focus to the group list, so New and Ctrl+N do not clear the grid.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ddlGroups.Focus()
    End Sub

    ''' <summary>
    ''' Validates in New mode, asks for confirmation only when the global flag is set, and writes
    ''' mobjModels through DAL Add. On success it rebinds the grid, refreshes the cached toolbar
    ''' list and switches to Edit mode.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.New) Then

                Dim result As DialogResult = DialogResult.Yes

                If gblnShowSaveConfirmationMessages Then
                    result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If result = Windows.Forms.DialogResult.Yes Then
                    If New ToolBarCustomizationDAL().Add(mobjModels) Then
                        ShowResult()
                        AddCustomToolBarListToHashTable()
                        ReSetControls()
                        ApplySecurity(EnumDataMode.Edit)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub
    ''' <summary>
    ''' New and Edit both disable all four navigation buttons; any other mode leaves them as they
    ''' were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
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
    ''' Follows the same path as Save, including DAL Add. It differs in the confirmation text,
    ''' refocuses before refreshing the cached toolbar list, and can show an after-update message.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.New) Then

                Dim result As DialogResult = DialogResult.Yes

                If gblnShowSaveConfirmationMessages Then
                    result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                End If

                If result = Windows.Forms.DialogResult.Yes Then
                    If New ToolBarCustomizationDAL().Add(mobjModels) Then
                        ShowResult()
                        ReSetControls()
                        AddCustomToolBarListToHashTable()
                        ApplySecurity(EnumDataMode.Edit)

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
#End Region
#Region "Controls Events"
    ''' <summary>
    ''' Calls SetShopComboOnMDI(False) every time this form becomes active.
    ''' </summary>
    Private Sub frmToolbarCustomization_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. mobjControlList must be loaded before anything reaches ApplySecurity, and
    ''' setting the group DataSource in FillCombos can raise SelectedIndexChanged, which runs
    ''' ShowResult and then ApplySecurity.
    ''' </summary>
    Private Sub frmToolbarCustomization_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()
            FillCombos()
            ReSetControls()
            ' ExecutablePath is the exe file, so "\..\" resolves to its folder. The Toolbar Icons
            ' folder is created there when missing so the picture dialog always opens in it.
            If Directory.Exists(Application.ExecutablePath & "\..\Toolbar Icons") Then
                OpenFileDialog1.InitialDirectory = Application.ExecutablePath & "\..\Toolbar Icons"
            Else
                Directory.CreateDirectory(Application.ExecutablePath & "\..\Toolbar Icons")
                OpenFileDialog1.InitialDirectory = Application.ExecutablePath & "\..\Toolbar Icons"
            End If
            OpenFileDialog1.FileName = String.Empty
            OpenFileDialog1.Multiselect = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every change of group rebinds the grid and resets the button state.
    ''' </summary>
    Private Sub ddlGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlGroups.SelectedIndexChanged
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefCity_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    ''' <summary>
    ''' With a group chosen, loads its rows and enters Edit mode. If it has none, loads the DAL rows
    ''' for group id 0 and enters New mode, so Save rather than Update is offered. With no group,
    ''' unbinds the grid and enters Default mode. Example: a group with 4 saved rows gives
    ''' intSavedRecords 4, 11 padding rows and Edit mode.
    ''' </summary>
    Private Sub ShowResult()
        Try

            IsBind = True

            Dim condition As String = String.Empty
            If ddlGroups.SelectedIndex > 0 Then
                Dim dt As DataTable = New ToolBarCustomizationDAL().GetAllRecords(CType(ddlGroups.SelectedValue, Integer))
                If dt.Rows.Count <> 0 Then
                    intSavedRecords = dt.Rows.Count
                    grdAllRecords.DataSource = LoadEmptyRows(dt)
                    ApplyGridSettings()
                    ApplySecurity(EnumDataMode.Edit)
                Else
                    dt = New ToolBarCustomizationDAL().GetAllRecords(0)
                    intSavedRecords = 0
                    grdAllRecords.DataSource = LoadEmptyRows(dt)
                    ApplyGridSettings()
                    ApplySecurity(EnumDataMode.New)
                End If
            Else
                intSavedRecords = 0
                grdAllRecords.DataSource = Nothing
                ApplySecurity(EnumDataMode.Default)
            End If

            IsBind = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Pads the given table in place and returns that same table; tables that already have 15 or
    ''' more rows are unchanged. Fifteen matches the icon boxes Pic0 to Pic14. Padding rows get
    ''' Status False so their checkbox holds a value rather than being empty.
    ''' </summary>
    Private Function LoadEmptyRows(ByVal dt As DataTable) As DataTable
        Try
            'check number of empty rows
            Do While dt.Rows.Count < 15
                Dim row As DataRow = dt.NewRow
                row.Item(EnumGrid.colStatus) = False
                dt.Rows.Add(row)
            Loop
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Opening the screen dropdown reloads its list filtered to the current row's module. Quotes
    ''' are doubled to keep the SQL literal intact; because LIKE is used, % or _ in a module name
    ''' act as wildcards. Opening the module dropdown clears the row's screen text and value, so a
    ''' screen from another module cannot stay selected.
    ''' </summary>
    Private Sub grdAllRecords_DropDown(ByVal sender As Object, _
                                      ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                                      Handles grdAllRecords.DropDown
        Try
            Dim strSQL As String
            Dim objData As DataTable
            Dim objDAL As DALReports
            If e.Column.Index() = EnumGrid.colScreenName Then
                strSQL = "SELECT  tblSecurityForm.FORM_NAME_NEW as ID, tblSecurityForm.FORM_LABEL as Name FROM tblSecurityForm WHERE  form_Category like '" & e.Column.GridEX.GetValue(EnumGrid.colModuleName).ToString.Replace("'", "''") & "' and IsInUse = 'True' and Form_Name_New is not null ORDER BY tblSecurityForm.FORM_LABEL"
                objDAL = New DALReports
                objData = objDAL.GetDataTable(strSQL)
                grdAllRecords.RootTable.Columns(EnumGrid.colScreenName).ValueList.PopulateValueList(objData.DefaultView, "ID", "Name")
                Return
            ElseIf e.Column.Index() = EnumGrid.colModuleName Then
                'on change of module name change the screen name
                e.Column.GridEX.GetRow.Cells(EnumGrid.colScreenName).Text = String.Empty
                e.Column.GridEX.GetRow.Cells(EnumGrid.colScreenName).Value = Nothing
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try

            Dim btn As Button
            btn = CType(sender, Button)
            If btn.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = btnSave.Name Then
                Save()
            ElseIf btn.Name = btnUpdate.Name Then
                Update()
            ElseIf btn.Name = btnDelete.Name Then
                Delete()
            ElseIf btn.Name = btnCancel.Name Then
                ShowResult()
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut first checks the matching button's Enabled state, so keyboard actions follow
    ''' the same rules ApplySecurity sets. Ctrl+E does nothing.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then 'for save
                If btnSave.Enabled = True Then
                    Save()
                End If

            ElseIf e.Control And e.KeyCode = Keys.U Then 'for update
                If btnUpdate.Enabled = True Then
                    Update()
                End If

            ElseIf e.Control And e.KeyCode = Keys.D Then 'for delete
                If btnDelete.Enabled = True Then
                    Delete()
                End If

            ElseIf e.Control And e.KeyCode = Keys.N Then 'for new
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then  'for CSV
            ElseIf e.Control And e.KeyCode = Keys.X Then  'for Close
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The delete button briefly allows deleting, removes the current row and calls AcceptChanges.
    ''' Until AcceptChanges runs, the deleted DataRow still counts in Rows.Count; after it, the
    ''' count drops to 14 and LoadEmptyRows adds one blank row. The icons are then shifted to match:
    ''' deleting row 5 moves Pic6 into Pic5 and so on through Pic14 into Pic13, then clears Pic14.
    ''' </summary>
    Private Sub grdAllRecords_ColumnButtonClick(ByVal sender As Object, _
                                               ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                                               Handles grdAllRecords.ColumnButtonClick
        Try
            If e.Column.Index() = EnumGrid.colDelete Then
                Dim intDeletedRow As Integer = grdAllRecords.Row
                grdAllRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                grdAllRecords.Delete()
                grdAllRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False

                Dim dt As DataTable = CType(grdAllRecords.DataSource, DataTable)
                dt.AcceptChanges()

                LoadEmptyRows(dt)
                grdAllRecords.Refetch()

                ' Later rows moved up one slot, so their icons move up one PicN box too.
                If intDeletedRow >= 0 Then
                    For i As Integer = intDeletedRow To 13
                        CType(Me.Controls.Find("Pic" & i, True)(0), PictureBox).Image = CType(Me.Controls.Find("Pic" & (i + 1), True)(0), PictureBox).Image
                    Next
                    CType(Me.Controls.Find("Pic14", True)(0), PictureBox).Image = Nothing
                End If

            ElseIf e.Column.Index() = EnumGrid.colImage Then
                'browse picture.
                If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Try
                        ' Both the cell and the Pic box get their own new Bitmap copied inside the
                        ' Using block, because img is disposed at End Using and Image.FromFile
                        ' keeps the file locked while img is alive. An unreadable file shows
                        ' gMsgInvalidFile.
                        Using img As Image = Image.FromFile(OpenFileDialog1.FileName)
                            e.Column.GridEX.SetValue(e.Column.Index, New Bitmap(img))
                            Dim p As PictureBox = CType(Me.Controls.Find("Pic" & grdAllRecords.Row, True)(0), PictureBox)
                            p.Image = New Bitmap(img)
                        End Using
                    Catch ex As Exception
                        ShowErrorMessage(GetMessageString("gMsgInvalidFile"))
                    End Try
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When a screen is actually picked, its value (the form ID) is copied into colFromName, which
    ''' FillModel saves as LinkScreenName.
    ''' </summary>
    Private Sub grdAllRecords_DropDownHide(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.DropDownHideEventArgs) Handles grdAllRecords.DropDownHide
        Try
            If e.Column.Index = EnumGrid.colScreenName Then
                If e.ValueSelected = True Then
                    grdAllRecords.GetRow.Cells(EnumGrid.colFromName).Value = Me.grdAllRecords.GetValue(e.Column)
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Runs only during a ShowResult bind. It decodes the stored bytes into that row's Pic box, or
    ''' clears the box on DBNull so no icon from the previous group remains. The stream is left open
    ''' because Image.FromStream needs it for the image's lifetime.
    ''' </summary>
    Private Sub grdAllRecords_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.LoadingRow
        Try
            If IsBind AndAlso e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim dv As DataRowView = CType(e.Row.DataRow, System.Data.DataRowView)
                If dv(EnumGrid.colImage) IsNot DBNull.Value Then
                    Dim p As PictureBox = CType(Me.Controls.Find("Pic" & e.Row.RowIndex, True)(0), PictureBox)
                    Dim stream As MemoryStream = New MemoryStream(CType(dv(EnumGrid.colImage), Byte()))
                    p.Image = Image.FromStream(stream)
                Else
                    Dim p As PictureBox = CType(Me.Controls.Find("Pic" & e.Row.RowIndex, True)(0), PictureBox)
                    p.Image = Nothing
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Validates with Condition Copy so FillModel writes the destination group's ID into every
    ''' model. It then writes through DAL Add and rebinds the grid, which still shows the source
    ''' group chosen in ddlGroups.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Try
            If IsValidate(EnumDataMode.New, "Copy") Then

                Dim result As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    result = ShowConfirmationMessage("Do you want to copy?", MessageBoxDefaultButton.Button1)
                End If

                If result = Windows.Forms.DialogResult.Yes Then
                    If New ToolBarCustomizationDAL().Add(mobjModels) Then
                        ShowResult()
                        ReSetControls()
                        AddCustomToolBarListToHashTable()
                        ApplySecurity(EnumDataMode.Edit)
                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage("Copied successfully")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
