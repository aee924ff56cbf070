' Maintains inventory level templates: a named set of per-shop Min, Opt, Max and Reorder
' quantities. The combo lists saved templates under a placeholder row, and the grid shows each
' shop's quantities for the template named in the combo. Picking a template locks its name and
' switches the buttons to Update mode, while the placeholder switches to New mode for a fresh
' name. Save and Update run IsValidate, which calls FillModel to turn the edited grid rows into
' models before the DAL writes them under the name. Button availability comes from the permission
' keys loaded at form load, combined with the current data mode.
Imports System.ComponentModel

Public Class frmInventoryLevelTemplate
    Implements IGeneral
    ''' <summary>
    ''' Permission keys for this form, loaded in the Load handler; a missing key reads as Nothing,
    ''' and ApplySecurity then keeps the matching button disabled.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' One model per edited grid row, rebuilt by FillModel during IsValidate, sent to the DAL by
    ''' Save and Update, and set to Nothing after every toolbar button click.
    ''' </summary>
    Dim mobjModels As List(Of Model.InventoryLevelTemplate)
    ''' <summary>
    ''' Carries only the template name and audit fields; Delete sends it to the DAL.
    ''' </summary>
    Dim ObjModel As Model.InventoryLevelTemplate
    Dim intPkId As Integer

    ''' <summary>
    ''' Column ordinals used both for grid columns and for the DataTable rows in FillModel, so the
    ''' order must match the columns returned by GetShops.
    ''' </summary>
    Private Enum EnumGridShop
        ShopID
        ShopName
        Min
        OPt
        Max
        Reorder
    End Enum

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Rebinds the combo to every template, with a placeholder at index 0 that the selection
    ''' handler treats as "no template"; Condition is ignored.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim dtInventoryLevelTemplate As DataTable
        Dim drNew As DataRow

        dtInventoryLevelTemplate = New DAL.InventoryLevelTemplateDAL().GetAll("")
        drNew = dtInventoryLevelTemplate.NewRow
        ' The placeholder text goes in the first column, so the data must not already hold a real
        ' template at index 0.
        drNew(0) = ModUtlVariables.gstrComboZeroIndexString
        dtInventoryLevelTemplate.Rows.InsertAt(drNew, 0)
        ComboBox1.DisplayMember = "Template Name"
        ComboBox1.DataSource = dtInventoryLevelTemplate

    End Sub

    ''' <summary>
    ''' Binds the grid to the shops for the template whose name is in the combo text, then formats
    ''' the grid; the formatting needs the columns to be bound first.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim objInventoryLevelTemplateDAL As New DAL.InventoryLevelTemplateDAL
            Dim grdDataset As DataTable
            ' Any exception is rethrown to the caller, which in the Load and combo handlers is
            ' shown as an error message.
            grdDataset = objInventoryLevelTemplateDAL.GetShops(ModUtlVariables.gObjUserInfo, ComboBox1.Text)
            grdAllRecords.DataSource = grdDataset
            ApplyGridSettings() ' Method call to set various Grid properties

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the quantity columns with widths, number formats, right alignment and sums in the
    ''' total row, then applies the stored captions.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' ShopID stays bound but hidden because FillModel and Update read it by position.
            grdAllRecords.RootTable.Columns(EnumGridShop.ShopID).FormatString = "" '<<Do not Change>>
            grdAllRecords.RootTable.Columns(EnumGridShop.ShopID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridShop.ShopName).Width = 200
            grdAllRecords.RootTable.Columns(EnumGridShop.Min).Width = 70
            grdAllRecords.RootTable.Columns(EnumGridShop.ShopName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            ' With gintQtyRound 0 the format is "###,###,##0", so 1234.5 shows as "1,235"; with 2
            ' it becomes "###,###,##0.00", showing "1,234.50". The same format is used for the
            ' cells and the total row of each quantity column.
            grdAllRecords.RootTable.Columns(EnumGridShop.Min).FormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridShop.Min).TotalFormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridShop.OPt).Width = 70
            grdAllRecords.RootTable.Columns(EnumGridShop.OPt).FormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridShop.OPt).TotalFormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridShop.Max).Width = 70
            grdAllRecords.RootTable.Columns(EnumGridShop.Max).FormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridShop.Max).TotalFormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridShop.Reorder).Width = 70
            grdAllRecords.RootTable.Columns(EnumGridShop.Reorder).FormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridShop.Reorder).TotalFormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))

            ' The total row shows the sums that IsValidate checks before saving.
            grdAllRecords.TotalRowFormatStyle.BackColor = ModUtlVariables.gobjRequiredFieldtBKColor
            grdAllRecords.RootTable.Columns(EnumGridShop.Max).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridShop.Min).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridShop.OPt).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridShop.Reorder).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            ' Limits typed entries in the quantity cells to 10 characters.
            grdAllRecords.RootTable.Columns(EnumGridShop.Max).MaxLength = 10 '<<Do not Change>>
            grdAllRecords.RootTable.Columns(EnumGridShop.Min).MaxLength = 10 '<<Do not Change>>
            grdAllRecords.RootTable.Columns(EnumGridShop.OPt).MaxLength = 10 '<<Do not Change>>
            grdAllRecords.RootTable.Columns(EnumGridShop.Reorder).MaxLength = 10 '<<Do not Change>>

            grdAllRecords.RootTable.Columns(EnumGridShop.Reorder).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGridShop.Min).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGridShop.OPt).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGridShop.Max).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            ' Runs last so that the stored captions override the default column headers.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        ' Code Written here for the Future Use
    End Sub


    ''' <summary>
    ''' New disables record navigation and Update enables it; any other mode leaves the navigation
    ''' buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.Utility.EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = Utility.Utility.EnumDataMode.Update Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Prepares for a new template: reloads the combo, clears and unlocks the name box, and puts
    ''' the buttons in New mode.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            FillCombos()
            txtName.Text = ""
            txtName.Enabled = True
            txtName.Focus()
            ' Buttons are set after the combo reload, so the final state is New mode.
            ApplySecurity(Utility.Utility.EnumDataMode.[New])
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Enables toolbar buttons from the data mode and the permission keys; Save, Update and Delete
    ''' turn on only if the form holds their key.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Delete mode turns off every editing button but sends Update to SetNavigationButtons,
            ' so record navigation stays on.
            If Mode.ToString = Utility.Utility.EnumDataMode.Delete.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.Utility.EnumDataMode.Update)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.[New].ToString Then
                btnNew.Enabled = False
                ' Save turns on only when the "btnSave" permission key is present.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Update.ToString Then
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
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Close.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If
            ' Export and Print are only ever disabled here, never re-enabled, so a missing
            ' permission keeps them off for the life of the form.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
    ''' <summary>
    ''' With the default View mode the name, duplicate and total checks are skipped.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            ' Name and quantity checks run only in New and Update; Delete skips straight to
            ' building the models.
            If Mode = Utility.Utility.EnumDataMode.[New] Or Mode = Utility.Utility.EnumDataMode.Update Then
                If txtName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    txtName.Focus()
                    Return False
                End If
                If Mode = Utility.Utility.EnumDataMode.[New] Then

                    ' FindStringExact ignores case, so "Summer" clashes with an existing "SUMMER".
                    ' The check applies only to new names, because in Update mode the name comes
                    ' from the combo itself.
                    If ComboBox1.FindStringExact(txtName.Text) <> -1 Then 'If combo Contains the Same Name Then
                        ShowValidationMessage(GetMessageString("gstrMsgDuplicateName"))
                        txtName.Focus() : Return False
                    End If
                End If
                With grdAllRecords
                    ' At least one of the Max, Min or Opt column totals must be above zero;
                    ' Reorder is not counted. Rows with only Reorder 5 and zeros elsewhere are
                    ' rejected.
                    If Not (.GetTotal(.RootTable.Columns(EnumGridShop.Max), Janus.Windows.GridEX.AggregateFunction.Sum) > 0 Or _
           .GetTotal(.RootTable.Columns(EnumGridShop.Min), Janus.Windows.GridEX.AggregateFunction.Sum) > 0 Or .GetTotal(.RootTable.Columns(EnumGridShop.OPt), Janus.Windows.GridEX.AggregateFunction.Sum) > 0) Then
                        ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                        Return False
                    End If
                End With

            End If

            ' Runs in every mode, so Delete also gets a fresh ObjModel holding the current name.
            FillModel()

            If Condition = "BackEndDeleteValidation" Then
            End If
            Dim objInventoryLevelTemplateDAL As New DAL.InventoryLevelTemplateDAL
            ' Whatever the DAL rejects reaches the caller as an exception; once this call returns,
            ' the method returns True.
            objInventoryLevelTemplateDAL.IsValidateForSave(mobjModels)
            Return True
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Builds one model per grid row whose state is Modified, so untouched rows are not sent. With
    ''' no edits the list stays empty, because GetChanges returns Nothing.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim dtCity As DataTable
        Dim drCity As DataRow
        Dim obj As Object
        Try
            mobjModels = New List(Of Model.InventoryLevelTemplate)
            ' Only Modified rows are taken; rows in Added or Deleted state are left out.
            dtCity = CType(grdAllRecords.DataSource, DataTable).GetChanges(DataRowState.Modified)
            If dtCity IsNot Nothing Then
                If dtCity.Rows.Count > 0 Then
                    For Each drCity In dtCity.Rows
                        obj = New Model.InventoryLevelTemplate
                        With obj
                            .TemplateName = txtName.Text
                            ' ShopID, Min, Max and Opt are read by column position, while Reorder
                            ' is read by its column name and stored as text.
                            .ShopID = drCity(EnumGridShop.ShopID)
                            .Min = drCity(EnumGridShop.Min)
                            .Max = drCity(EnumGridShop.Max)
                            .Opt = drCity(EnumGridShop.OPt)
                            .Reorder = drCity("Reorder").ToString
                            '' Audit Trail
                            .ActivityLog.ShopID = -1
                            .ActivityLog.ScreenTitle = TabPgCity.Text
                            .ActivityLog.LogGroup = "Inventory Mgmt"
                            .ActivityLog.UserID = gObjUserInfo.UserID
                        End With
                        mobjModels.Add(obj)
                    Next
                End If
            End If
            ' Built on every call, even when no rows changed, so Delete always has the template
            ' name to work with.
            ObjModel = New Model.InventoryLevelTemplate
            With ObjModel
                .TemplateName = txtName.Text
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = TabPgCity.Text
                .ActivityLog.LogGroup = "Inventory Mgmt"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Saves the edited rows under the typed name, using New-mode validation, then reloads the grid
    ''' and resets the form.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(Utility.Utility.EnumDataMode.[New]) Then
                ' Defaults to Yes so the save goes ahead without asking when confirmation messages
                ' are turned off.
                Dim DR As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    DR = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If DR = Windows.Forms.DialogResult.Yes Then

                    If New DAL.InventoryLevelTemplateDAL().Update(mobjModels, txtName.Text) Then
                        GetAllRecords()
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ReSetControls()
                    End If
                End If
            End If
        Catch Ex As Exception
            ' Duplicate name and duplicate code errors are recognised by their message text and
            ' shown here; any other error is thrown on to the click handler.
            If Ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(Ex.Message) : txtName.Focus()
            ElseIf Ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(Ex.Message)
            Else
                txtName.Focus() : Throw Ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the edited rows for the selected template, after a confirmation that is always shown.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Dim DR As DialogResult
        Try
            If IsValidate(Utility.Utility.EnumDataMode.Update) Then
                DR = Windows.Forms.DialogResult.Yes
                ' Overwrites the Yes set just above, so this prompt always decides.
                DR = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If DR = Windows.Forms.DialogResult.Yes Then
                    If New DAL.InventoryLevelTemplateDAL().Update(mobjModels, txtName.Text) Then
                        ReSetControls()
                        ' Moves the grid back to the shop of the first saved row by matching its
                        ' ShopID against the first cell of each grid row, stopping at the first
                        ' match.
                        If mobjModels.Count > 0 Then
                            Dim Temp As Short
                            For Temp = 0 To grdAllRecords.RowCount - 1
                                If grdAllRecords.GetRow(Temp).Cells(0).Value = mobjModels(0).ShopID Then grdAllRecords.Row = Temp : Exit For
                            Next
                        End If
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If

        Catch Ex As Exception
            If Ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(Ex.Message) : txtName.Focus()
            ElseIf Ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(Ex.Message)
            Else
                txtName.Focus() : Throw Ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Deletes the template through ObjModel, which IsValidate refreshes with the current name
    ''' before the DAL call.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Dim DR As DialogResult
        Try
            ' Delete mode skips the name and total checks, but still runs FillModel and the DAL
            ' save validation.
            If IsValidate(Utility.Utility.EnumDataMode.Delete, "BackEndDeleteValidation") Then
                DR = Windows.Forms.DialogResult.Yes
                ' The second button is the default here, so pressing Enter on the prompt does not
                ' delete.
                DR = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If DR = Windows.Forms.DialogResult.Yes Then
                    If New DAL.InventoryLevelTemplateDAL().Deleted(ObjModel) Then
                        ' Keeps the current row index so the grid can return near the same spot
                        ' after the reset.
                        Dim intRowIndex As Integer = grdAllRecords.Row
                        ReSetControls()
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ' Keeps the index within range: row 7 of a grid that now has 5 rows goes
                        ' to 4, and an empty grid gives -1, so no row is set.
                        If intRowIndex > grdAllRecords.RowCount - 1 Then intRowIndex = grdAllRecords.RowCount - 1
                        If intRowIndex >= 0 Then grdAllRecords.Row = intRowIndex
                    End If

                End If
            End If

        Catch Ex As Exception
            txtName.Focus()
            Throw Ex
        End Try
    End Function


    Private Sub frmDefInventoryLevelTemplate_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    ''' <summary>
    ''' Loads permissions first, because ReSetControls calls ApplySecurity, which reads them; then
    ''' loads the grid and combo and sets New mode.
    ''' </summary>
    Private Sub frmDefInventoryLevelTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Errors during load are shown as a message and do not stop the form from opening.
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()                          ' Method call to fill the Grid with existing records
            FillCombos()                             ' Method call to fill combos 
            ReSetControls()                          ' Method call to reset the Controls


        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removing before adding means the selection handler is attached only once, however often the
    ''' form is activated.
    ''' </summary>
    Private Sub frmDefInventoryLevelTemplate_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        RemoveHandler Me.grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler Me.grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub
    ''' <summary>
    ''' One handler serves all toolbar buttons and picks the action by comparing the sender's name
    ''' with each button's name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btnCurrentButton As Button = CType(sender, Button)
            If btnCurrentButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnCurrentButton.Name = btnSave.Name Then
                Call Save()
            ElseIf btnCurrentButton.Name = btnUpdate.Name Then
                Call Update()
            ElseIf btnCurrentButton.Name = btnDelete.Name Then
                Call Delete()
            ElseIf btnCurrentButton.Name = btnCancel.Name Then
                ReSetControls()
            ElseIf btnCurrentButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        Finally
            ' Clears the model list after every button action, even when it fails, so the next
            ' Save or Update must rebuild it.
            mobjModels = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row; Previous stops at row 0 and Next runs only while a row is
    ''' current; errors are ignored.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click
        Try
            Dim Button As Button = CType(sender, Button)
            If Button.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf Button.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf Button.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf Button.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Ctrl shortcuts run the same actions as the toolbar, but only while the matching button is
    ''' enabled, so mode and permission rules still apply.
    ''' </summary>
    Private Sub frmDefInventoryLevelTemplate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then

                ' Saving by shortcut does not pass through the click handler, so the model list is
                ' not cleared afterwards.
                If Me.btnSave.Enabled = True Then Call Save()

            ElseIf e.Control And e.KeyCode = Keys.U Then

                If Me.btnUpdate.Enabled = True Then Call Update()

            ElseIf e.Control And e.KeyCode = Keys.D Then

                If Me.btnDelete.Enabled = True Then Call Delete()

            ElseIf e.Control And e.KeyCode = Keys.N Then

                If Me.btnNew.Enabled = True Then ReSetControls()

            ElseIf e.Control And e.KeyCode = Keys.E Then

                If Me.btnCancel.Enabled = True Then ReSetControls()

            ElseIf e.Control And e.KeyCode = Keys.X Then

                If Me.btnExit.Enabled = True Then Me.Close()

            End If

        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
    End Sub

    ''' <summary>
    ''' Index 0 is the placeholder from FillCombos and -1 means no selection; both reset the name
    ''' box and switch to New mode.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            ' A real template locks its name, so Update and Delete act on exactly the template
            ' that was selected.
            If ComboBox1.SelectedIndex > 0 Then
                txtName.Text = ComboBox1.Text
                txtName.Enabled = False
                ApplySecurity(Utility.Utility.EnumDataMode.Update)
            Else
                txtName.Text = ""
                txtName.Enabled = True
                ApplySecurity(Utility.Utility.EnumDataMode.[New])
            End If
            ' Reloads the grid for the new combo text in either case, dropping any unsaved edits
            ' in the grid.
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
