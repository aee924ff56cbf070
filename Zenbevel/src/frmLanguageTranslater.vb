Imports Model
Imports Utility
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlGlobalEnums
Imports System.IO
Imports DAL

''' <summary>
''' Lets a user view and edit the translated captions (English, Urdu, Arabic) of language-based
''' controls in a grouped grid, and move those translations between databases as SQL scripts. The
''' group combo and the category list both feed GetAllRecords, which rebuilds the grid's DataTable;
''' ApplyGridSettings must then run, because RetrieveStructure recreates the columns that the
''' EnumGrid indexes point at. On save, IsValidate calls FillModel, which turns only the changed
''' rows into mobjModel (and can append an upsert script to a file); Save then hands that list to
''' LanguageTranslaterDAL.Update and reloads the grid. A "generate all" button writes a script for
''' every loaded row, and a load button runs a chosen script file inside one transaction.
''' </summary>
Public Class frmLanguageTranslater
    Implements IGeneral
    ''' <summary>
    ''' Filled once in Load from GetFormSecurityControls for this form's name; ApplySecurity only
    ''' tests whether a key such as "btnSave" is present, and a missing key returns Nothing, which
    ''' disables that button.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built by FillModel from the grid's pending changes and consumed by Save; the shared button
    ''' handler sets it to Nothing afterwards, so each save starts from a fresh GetChanges.
    ''' </summary>
    Private mobjModel As List(Of Model.LanguageTranslater)

    ''' <summary>
    ''' Positions match the column order of the SELECT in GetAllRecords (ID, FormID alias, Form
    ''' Caption, Control Type, Control Name, Engl_US, Urdu_PK, Arabic_UAE), so reordering that query
    ''' would shift every index used here.
    ''' </summary>
    Private Enum EnumGrid
        ControlID = 0
        FormName = 1
        Form_Caption = 2
        ControlType = 3
        ControlName = 4
        Engl_US = 5
        Urdu_PK = 6
        Arabic_UAE = 7
    End Enum


    ''' <summary>
    ''' Only ever reset to zero in ReSetControls.
    ''' </summary>
    Private intPkId As Integer
    ''' <summary>
    ''' Toggle flags for the expand buttons: 0 means the next click expands that group level, 1
    ''' means it collapses.
    ''' </summary>
    Private int1stLvl As Integer = 0
    Private int2ndLvl As Integer = 0


#Region "UDFs"

    ''' <summary>
    ''' Must run after GetAllRecords, because RetrieveStructure rebuilds the columns and drops any
    ''' settings applied to them before.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try

            grdAllRecords.RootTable.Columns(EnumGrid.FormName).FormatString = String.Empty
            grdAllRecords.RootTable.Columns(EnumGrid.FormName).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.Engl_US).Width = 250
            grdAllRecords.RootTable.Columns(EnumGrid.Urdu_PK).Width = 250
            grdAllRecords.RootTable.Columns(EnumGrid.Engl_US).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            grdAllRecords.RootTable.Columns(EnumGrid.Urdu_PK).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            grdAllRecords.RootTable.Columns(EnumGrid.Arabic_UAE).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            grdAllRecords.RootTable.Columns(EnumGrid.ControlName).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            grdAllRecords.RootTable.Columns(EnumGrid.ControlType).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo

            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor

            grdAllRecords.GroupByBoxVisible = False
            grdAllRecords.HideColumnsWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True

            ' Rows are grouped by Form Caption; GetAllRecords orders by form_label, so each form's
            ' rows arrive together.
            Dim grpCompany As Janus.Windows.GridEX.GridEXGroup = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGrid.Form_Caption))
            grpCompany.GroupPrefix = String.Empty

            grdAllRecords.RootTable.Groups.Add(grpCompany)
            ' Groups start collapsed; btnExpnd1stLevel opens them.
            grpCompany.Collapse()
            grdAllRecords.GroupIndent = 50

            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            grdAllRecords.EmptyRows = False
            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            ' The control name, type, form name and ID are locked because the generated script
            ' uses form name, type and name as the match key; editing them would target a
            ' different row.
            grdAllRecords.RootTable.Columns(EnumGrid.ControlName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGrid.ControlType).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGrid.FormName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGrid.ControlID).EditType = Janus.Windows.GridEX.EditType.NoEdit

            If grdAllRecords.RowCount > 0 Then
                grdAllRecords.Row = 0
            End If

            ' Applied last, after all columns exist, using this form's name and the grid's name.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Mode is not read; the same button state is set whatever mode is passed.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            cboFormGroups.Enabled = True
            lstFormCategories.Enabled = True

            If mobjControlList("btnSave") Is Nothing = True Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
            ' New, Update and Delete stay disabled because this screen only edits rows that
            ' already exist.
            btnNew.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            ' View matches none of the branches in SetNavigationButtons, so the navigation buttons
            ' keep their current state.
            SetNavigationButtons(EnumDataMode.View)

            If mobjControlList("btnExport") Is Nothing = True Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing = True Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        Try

            ' Both members use FORM_CATEGORY, so the category name itself is the value that
            ' GetAllRecords puts into its IN list.
            Me.lstFormCategories.ListItem.DisplayMember = "FORM_CATEGORY"
            Me.lstFormCategories.ListItem.ValueMember = "FORM_CATEGORY"
            Me.lstFormCategories.ListItem.DataSource = New DAL.GroupRightsDAL().GetAllMenuCategories()
            ' Starting with no selection leaves SelectedItems empty, so the first load is not
            ' filtered by category.
            Me.lstFormCategories.ListItem.SelectedIndex = -1
            AddHandler lstFormCategories.SelectedIndexChaned, New uiListControl.SelectionChange(AddressOf lstFormCategories_SelectedIndexChaned)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads only rows changed since the DataTable was loaded; GetChanges returns Nothing when
    ''' nothing was edited, which leaves mobjModel as an empty list.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
        Try

            Dim dtbChanges As DataTable
            Dim objNew As Model.LanguageTranslater
            mobjModel = New List(Of Model.LanguageTranslater)()

            ' Example: after editing the Urdu text of two rows, dtbChanges holds those two rows
            ' and mobjModel gets two entries.
            dtbChanges = CType(Me.grdAllRecords.DataSource, DataTable).GetChanges
            If dtbChanges Is Nothing Then Exit Sub
            Dim sb As New Text.StringBuilder
            If dtbChanges.Rows.Count > 0 Then

                For Each objRow As DataRow In dtbChanges.Rows
                    objNew = New Model.LanguageTranslater
                    objNew.Arabic_UAE = objRow(EnumGrid.Arabic_UAE).ToString
                    objNew.Urdu_PK = objRow(EnumGrid.Urdu_PK).ToString
                    objNew.ControlID = CInt(objRow(EnumGrid.ControlID))
                    objNew.FormName = objRow(EnumGrid.FormName).ToString
                    objNew.Engl_US = objRow(EnumGrid.Engl_US).ToString
                    objNew.ControlName = CStr(objRow(EnumGrid.ControlName))

                    mobjModel.Add(objNew)
                    If chkGenerate.Checked = True Then
                        ' Each changed row becomes an IF NOT EXISTS insert, otherwise update,
                        ' block, keyed on form, control type and control name.
                        ' dbo.GetFormID_LangScript receives the FormName column value, and when it
                        ' returns NULL the id falls back to 9999.
                        sb.AppendLine("If not Exists(SELECT * FROM tblLanguageBasedControls WHERE FormID = isnull(dbo.GetFormID_LangScript('" & QuoteSqlText(objRow(EnumGrid.FormName)) & "'), 9999) AND ControlType='" & QuoteSqlText(objRow(EnumGrid.ControlType)) & "' and ControlName='" & QuoteSqlText(objRow(EnumGrid.ControlName)) & "' ) ")
                        sb.AppendLine(" Begin ")
                        sb.AppendLine(" INSERT INTO [dbo].[tblLanguageBasedControls] ([FormID],[ControlType],[ControlName],[ENGL_US],[Urdu_PK],[Arabic_UAE]) ")
                        ' Translation text is written as N'' literals so Urdu and Arabic
                        ' characters survive, with single quotes doubled; for example O'Neil
                        ' becomes N'O''Neil'.
                        sb.AppendLine(" VALUES (isnull(dbo.GetFormID_LangScript('" & QuoteSqlText(objRow(EnumGrid.FormName)) & "'), 9999),'" & QuoteSqlText(objRow(EnumGrid.ControlType)) & "','" & QuoteSqlText(objRow(EnumGrid.ControlName)) & "',N'" & objRow(EnumGrid.Engl_US).ToString.Replace("'", "''") & "',N'" & objRow(EnumGrid.Urdu_PK).ToString.Replace("'", "''") & "', N'" & objRow(EnumGrid.Arabic_UAE).ToString.Replace("'", "''") & "')")
                        sb.AppendLine("End")
                        sb.AppendLine("Else")
                        sb.AppendLine(" Begin ")
                        sb.AppendLine("Update [dbo].[tblLanguageBasedControls] ")
                        sb.AppendLine("Set ENGL_US = N'" & objRow(EnumGrid.Engl_US).ToString.Replace("'", "''") & "', ")
                        sb.AppendLine("Urdu_PK = N'" & objRow(EnumGrid.Urdu_PK).ToString.Replace("'", "''") & "',")
                        sb.AppendLine("Arabic_UAE = N'" & objRow(EnumGrid.Arabic_UAE).ToString.Replace("'", "''") & "' ")
                        sb.AppendLine("where FormID =  isnull(dbo.GetFormID_LangScript('" & QuoteSqlText(objRow(EnumGrid.FormName)) & "'), 9999) AND ControlType = '" & QuoteSqlText(objRow(EnumGrid.ControlType)) & "'  and ControlName = '" & QuoteSqlText(objRow(EnumGrid.ControlName)) & "'")
                        sb.AppendLine("End")
                    End If

                Next

                ' The script is written only after every row has been appended, so a failure
                ' building a row writes nothing.
                If chkGenerate.Checked = True Then

                    Try
                        If Not System.IO.Directory.Exists(Application.StartupPath & "\LangScript") Then
                            System.IO.Directory.CreateDirectory(Application.StartupPath & "\LangScript")
                        End If

                        Dim objFileWriter As StreamWriter
                        ' The True argument opens the file in append mode, so repeated saves add
                        ' to Translator_Script.sql instead of replacing it (unlike the
                        ' generate-all button).
                        objFileWriter = New StreamWriter(Application.StartupPath & "\LangScript\Translator_Script.sql", True)
                        objFileWriter.Write(sb.ToString)
                        objFileWriter.Flush()
                        objFileWriter.Close()
                    Catch ex As Exception
                        Throw ex
                    Finally
                    End Try


                End If

                ' The activity log is attached to the first entry only, with the tab's text as the
                ' screen title.
                mobjModel(0).ActivityLog = New Model.ActivityLog()
                mobjModel(0).ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                mobjModel(0).ActivityLog.ScreenTitle = Me.TabPgGroupRights.Text
                mobjModel(0).ActivityLog.LogGroup = "Utilities"
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
        Dim _Datatable As DataTable
        Try
            ' Clearing the source first means that when no group is selected, the grid stays
            ' empty.
            grdAllRecords.DataSource = Nothing
            If cboFormGroups.SelectedIndex < 0 Then
                Exit Sub
            End If


            Dim str As String = "SELECT     tblLanguageBasedControls.ID, tblSecurityForm.Form_Name_New as FormID, " & _
                " tblSecurityForm.form_label AS [Form Caption], tblLanguageBasedControls.ControlType AS [Control Type], " & _
                " tblLanguageBasedControls.ControlName AS [Control Name], tblLanguageBasedControls.Engl_US, tblLanguageBasedControls.Urdu_PK, tblLanguageBasedControls.Arabic_UAE  " & _
                " FROM tblLanguageBasedControls Left Outer Join tblSecurityForm ON tblLanguageBasedControls.FormID = tblSecurityForm.form_id " & _
                " Where 1= 1 "
            ' Index 0 shows form controls (the Form_ID test also drops rows with no matching form,
            ' since NULL <> 9999 is not true), index 1 shows UIMessage and DataDictionary rows,
            ' and any other index shows Menu rows.
            If cboFormGroups.SelectedIndex = 0 Then
                str = str & " AND tblSecurityForm.Form_ID <> 9999"
            ElseIf cboFormGroups.SelectedIndex = 1 Then
                str = str & " AND  tblLanguageBasedControls.ControlType in('UIMessage', 'DataDictionary')"
            Else
                str = str & " AND tblLanguageBasedControls.ControlType ='Menu'"
            End If

            ' Example: a selection of Sales,Stock becomes IN ('Sales','Stock'). This filter uses
            ' the outer-joined form table, so rows without a form are dropped here too.
            If Me.lstFormCategories.SelectedItems <> "" Then
                ' The list gives the category names comma separated; each is quoted for the IN list.
                str = str & " And tblSecurityForm.Form_Category in ('" & Me.lstFormCategories.SelectedItems.Replace("'", "''").Replace(",", "','") & "')"
            End If
            str = str & " ORDER BY tblSecurityForm.form_label,tblLanguageBasedControls.ControlType"
            ' The result is a new DataTable with no pending changes, so any unsaved edits are
            ' discarded and later GetChanges calls only see edits made after this point.
            _Datatable = New DAL.DALReports().GetDataTable(str, Nothing, CommandType.Text)
            grdAllRecords.DataSource = _Datatable
            grdAllRecords.RetrieveStructure()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Performs no checks of its own: it builds mobjModel through FillModel and returns True unless
    ''' that throws.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            FillModel()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try
            intPkId = 0
            int1stLvl = 0
            int2ndLvl = 0
            ' Changing the index raises SelectedIndexChanged, which reloads the grid; if it is
            ' already 0, no event fires and nothing reloads.
            Me.cboFormGroups.SelectedIndex = 0
            Me.cboFormGroups.Focus()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the DAL update succeeds. If the user declines the confirmation or the
    ''' update fails, the function ends without Return and yields False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save
        Try
            If IsValidate(Mode:=Utility.EnumDataMode.Save) = True Then

                Dim dRslt As DialogResult = Windows.Forms.DialogResult.Yes
                ' When confirmation messages are turned off, dRslt keeps its Yes default and the
                ' save goes ahead without asking.
                If gblnShowSaveConfirmationMessages = True Then
                    dRslt = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If dRslt = Windows.Forms.DialogResult.Yes Then
                    If New DAL.LanguageTranslaterDAL().Update(mobjModel) = True Then
                        ' Reloading replaces the DataTable, which clears the saved edits from
                        ' GetChanges, and the grid layout is then applied again to the new
                        ' columns.
                        GetAllRecords()
                        ApplyGridSettings()
                        ' Refreshes the application's list of language-based controls so the saved
                        ' captions take effect.
                        Utility.AddLanguageBasedControlList()
                        ReSetControls()
                        Return True

                    End If


                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Blank and Goto disable all four navigation buttons and MoveNext enables them; any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Blank Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.MoveNext Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Goto Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Cancels edits by reloading from the database, reapplying the layout, and resetting the
    ''' toggles and the combo.
    ''' </summary>
    Private Sub RestGrid()
        Try
            GetAllRecords()
            ApplyGridSettings()
            ReSetControls()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Convert.ToString turns DBNull and Nothing into an empty string; the result has single quotes
    ''' doubled, for example it's becomes it''s, ready to go inside a '...' literal.
    ''' </summary>
    Private Function QuoteSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

#End Region

#Region "Form Events"

    Private Sub frmDefArea_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Call ModUtlGlobalFunctions.SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefArea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub frmGroupRights_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Must come before ApplySecurity, which reads this collection.
            mobjControlList = Utility.GetFormSecurityControls(Me.Name)
            ' Setting the index here triggers the first load through
            ' cboFormGroups_SelectedIndexChanged.
            Me.cboFormGroups.SelectedIndex = 0

            ApplySecurity(EnumDataMode.Save)
            FillCombos()
            ReSetControls()
            ' ApplyGridSettings adds only one group level, so there is no second level for this
            ' button to act on.
            Me.btnExpnd2ndLevel.Visible = False


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Comparison binds tighter than And, so each test reads as Ctrl held and that key
            ' pressed. Each shortcut only acts when its button is enabled, keeping the security
            ' rules for buttons.
            If (e.Control And e.KeyCode = Keys.S) Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.U) Then
            ElseIf (e.Control And e.KeyCode = Keys.D) Then
            ElseIf (e.Control And e.KeyCode = Keys.N) Then
            ElseIf (e.Control And e.KeyCode = Keys.E) Then
                If btnCancel.Enabled = True Then
                    RestGrid()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.X) Then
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
    ''' One handler serves every toolbar button and dispatches by the sender's Name; New, Update and
    ''' Delete match no branch and do nothing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnExpnd1stLevel.Click, btnExpnd2ndLevel.Click
        Try
            Dim tsb As Button
            tsb = CType(sender, Button)
            If tsb.Name = btnSave.Name Then
                Save()

            ElseIf tsb.Name = btnCancel.Name Then
                RestGrid()

            ElseIf tsb.Name = btnExit.Name Then
                Me.Close()

            ElseIf tsb.Name = btnExpnd1stLevel.Name Then
                ' The expand buttons toggle a group between expanded and collapsed; expanding the
                ' second level also marks the first as expanded, so the next first-level click
                ' collapses it.
                If int1stLvl = 0 Then
                    Me.grdAllRecords.RootTable.Groups(0).Expand()
                    int1stLvl = 1
                Else
                    Me.grdAllRecords.RootTable.Groups(0).Collapse()
                    int1stLvl = 0
                End If
            ElseIf tsb.Name = btnExpnd2ndLevel.Name Then
                If int2ndLvl = 0 Then
                    Me.grdAllRecords.RootTable.Groups(1).Expand()
                    int2ndLvl = 1
                    int1stLvl = 1
                Else
                    Me.grdAllRecords.RootTable.Groups(1).Collapse()
                    int2ndLvl = 0
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every button, including failures, so a stale model is never reused by a
            ' later save.
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub cboFormGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFormGroups.SelectedIndexChanged
        Try
            GetAllRecords()
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each change in the category selection reloads the grid with the new IN filter and then
    ''' reapplies the layout.
    ''' </summary>
    Private Sub lstFormCategories_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstFormCategories.SelectedIndexChaned
        Try

            GetAllRecords()
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Writes the upsert script for every row currently loaded, not only the changed ones, using
    ''' the same block format as FillModel.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateAll.Click

        ' Nothing is written when the grid has no records, so an existing script file is left
        ' untouched.
        If (grdAllRecords.RecordCount = 0) Then Exit Sub

        Dim _dataTable As DataTable
        Dim sb As New Text.StringBuilder
        _dataTable = CType(grdAllRecords.DataSource, DataTable)

        If _dataTable.Rows.Count > 0 Then
            Dim objRow As DataRow
            For Each objRow In _dataTable.Rows

                sb.AppendLine("If not Exists(SELECT * FROM tblLanguageBasedControls WHERE FormID = isnull(dbo.GetFormID_LangScript('" & QuoteSqlText(objRow(EnumGrid.FormName)) & "'), 9999) AND ControlType='" & QuoteSqlText(objRow(EnumGrid.ControlType)) & "' and ControlName='" & QuoteSqlText(objRow(EnumGrid.ControlName)) & "' ) ")
                sb.AppendLine(" Begin ")
                sb.AppendLine(" INSERT INTO [dbo].[tblLanguageBasedControls] ([FormID],[ControlType],[ControlName],[ENGL_US],[Urdu_PK],[Arabic_UAE]) ")
                sb.AppendLine(" VALUES (isnull(dbo.GetFormID_LangScript('" & QuoteSqlText(objRow(EnumGrid.FormName)) & "'), 9999),'" & QuoteSqlText(objRow(EnumGrid.ControlType)) & "','" & QuoteSqlText(objRow(EnumGrid.ControlName)) & "',N'" & objRow(EnumGrid.Engl_US).ToString.Replace("'", "''") & "',N'" & objRow(EnumGrid.Urdu_PK).ToString.Replace("'", "''") & "', N'" & objRow(EnumGrid.Arabic_UAE).ToString.Replace("'", "''") & "')")
                sb.AppendLine("End")
                sb.AppendLine("Else")
                sb.AppendLine(" Begin ")
                sb.AppendLine("Update [dbo].[tblLanguageBasedControls] ")
                sb.AppendLine("Set ENGL_US = N'" & objRow(EnumGrid.Engl_US).ToString.Replace("'", "''") & "', ")
                sb.AppendLine("Urdu_PK = N'" & objRow(EnumGrid.Urdu_PK).ToString.Replace("'", "''") & "',")
                sb.AppendLine("Arabic_UAE = N'" & objRow(EnumGrid.Arabic_UAE).ToString.Replace("'", "''") & "' ")
                sb.AppendLine("where FormID =  isnull(dbo.GetFormID_LangScript('" & QuoteSqlText(objRow(EnumGrid.FormName)) & "'), 9999) AND ControlType = '" & QuoteSqlText(objRow(EnumGrid.ControlType)) & "'  and ControlName = '" & QuoteSqlText(objRow(EnumGrid.ControlName)) & "'")
                sb.AppendLine("End")
            Next

            Try

                If Not System.IO.Directory.Exists(Application.StartupPath & "\LangScript") Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\LangScript")
                End If

                Dim objFileWriter As StreamWriter
                ' Without the append flag this overwrites Translator_Script.sql, replacing any
                ' script that earlier saves appended.
                objFileWriter = New StreamWriter(Application.StartupPath & "\LangScript\Translator_Script.sql")
                objFileWriter.Write(sb.ToString)
                objFileWriter.Flush()
                objFileWriter.Close()
            Catch ex As Exception
                ' File errors are shown to the user instead of being thrown, so the form stays
                ' open.
                Utility.ShowErrorMessage(ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        ' Show the OpenFileDialog
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Open a connection with the application's connection string.
            Dim cnt As SqlClient.SqlConnection
            ' The whole file runs on this one transaction, so a failure anywhere rolls back every
            ' statement in it.
            Dim tr As SqlClient.SqlTransaction
            Dim fileReader As System.IO.StreamReader = Nothing
            cnt = New SqlClient.SqlConnection(DAL.SQLHelper.CON_STR)
            cnt.Open()

            tr = cnt.BeginTransaction()

            Try
                ' The file is sent as a single command text; the scripts this form generates
                ' contain no GO separators, so they run as one batch.
                fileReader = New System.IO.StreamReader(OpenFileDialog1.FileName)
                ' Read the whole file.
                Dim line As String = fileReader.ReadToEnd
                DAL.SQLHelper.ExecuteNonQuery(tr, CommandType.Text, line, Nothing, 0)
                tr.Commit()
                ' The reload happens only after a successful commit, so the grid shows the rows
                ' that were just inserted or updated.
                GetAllRecords()
            Catch ex As Exception
                ' After a rollback, the grid keeps what it showed before the load.
                tr.Rollback()
                Utility.ShowErrorMessage(ex.Message)
            Finally
                ' The reader is only closed when it was opened, because the dialog file may fail
                ' to open before it is assigned; the connection is closed in both outcomes.
                If fileReader IsNot Nothing Then fileReader.Close()
                ' Close connection.
                cnt.Close()
            End Try
        End If

    End Sub
End Class
