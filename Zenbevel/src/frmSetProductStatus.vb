' Lets the user list products from the chosen line items, tick rows and flip their active status
' in one batch. Load reads the form's security control list, sets up the product selector, fills
' the line-item list and loads the grid. The report button or a line-item change runs
' GetAllRecords, which queries the products whose status matches the Active/other option. Update
' runs IsValidate, asks for confirmation, builds the model from the ticked rows through FillModel,
' and passes it to the data layer before reloading. mobjModel is shared between FillModel,
' IsValidate and Update and is cleared after every button action.
Imports Utility

Public Class frmSetProductStatus
    Implements IGeneral
    ''' <summary>
    ''' Ordinals double as grid column indexes, so the order here must match the column order of the
    ''' table returned by the data layer's GetAll.
    ''' </summary>
    Private Enum EnumGridSetProductStatus
        ProductId
        SrNo
        ProductNo
        ItemName
        Status
        ActiveDeActive
    End Enum
    ''' <summary>
    ''' Names of controls this user may use on this form. A button is enabled only when its name is
    ''' a key here, so this must be loaded in Load before ApplySecurity first runs.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Dim mobjModel As Model.SetProductStatus
    ''' <summary>
    ''' Product ID of the current grid row, refreshed by grdAllRecords_SelectionChanged.
    ''' </summary>
    Dim intPkId As Integer
    Dim strIDs As String = String.Empty

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Called after RetrieveStructure in GetAllRecords, because rebuilding the structure
            ' resets the column settings made here.
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.ProductId).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.ProductId).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.SrNo).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.ProductNo).Width = 200
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.ItemName).Width = 450
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.Status).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.SrNo).Selectable = False
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.ProductNo).Selectable = False
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.ItemName).Selectable = False
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.Status).Selectable = False
            ' Only the tick column stays editable. The other visible columns are made
            ' non-selectable above, and ProductId is hidden.
            grdAllRecords.RootTable.Columns(EnumGridSetProductStatus.ActiveDeActive).EditType = Janus.Windows.GridEX.EditType.CheckBox
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are compared by their enum names rather than their values.
            If Mode.ToString = EnumDataMode.AfterSave.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.BeforeEdit)
                Me.grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.AfterUpdate.ToString Then
                Me.btnNew.Enabled = False
                ' Save is enabled only if the security list grants it. Update, Delete, Export and
                ' Print follow the same pattern below.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.BeforeEdit.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    Me.btnUpdate.Enabled = False
                Else
                    Me.btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    Me.btnDelete.Enabled = False
                Else
                    Me.btnDelete.Enabled = True
                End If
                Me.btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()
            ElseIf Mode.ToString = EnumDataMode.BeforeNew.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()
            End If

            If mobjControlList.Item("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList.Item("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
            ' Runs after every branch, so Delete always ends up disabled on this form whatever the
            ' mode or the security list.
            Me.btnDelete.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtblItems As DataTable
            ' Works on a copy of the shared cached table, so removing the placeholder row does not
            ' change the table other screens read. This line expects the cached table to have at
            ' least one row.
            dtblItems = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.LineItem.ToString), DataTable).Copy
            ' Drops the leading "select" placeholder entry when present, so it cannot be chosen as
            ' a line item.
            If dtblItems.Rows(0).Item("Line Item Name") = gstrComboZeroIndexString Then
                dtblItems.Rows.RemoveAt(0)
            End If
            UiListLineItems.ListItem.DisplayMember = dtblItems.Columns("Line Item Name").ColumnName
            UiListLineItems.ListItem.ValueMember = dtblItems.Columns("Line Item ID").ColumnName
            UiListLineItems.ListItem.DataSource = dtblItems
            UiListLineItems.ListItem.SelectedIndex = -1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            ' Starts from a fresh model each time, so IDs from an earlier call are not carried
            ' over.
            mobjModel = New Model.SetProductStatus
            Dim objGridRow As Janus.Windows.GridEX.GridEXRow

            ' Each ticked row appends its ProductId followed by a comma. For ticked IDs 5 and 9,
            ' "5,9," is appended, and the last ID also gets a trailing comma.
            For Each objGridRow In Me.grdAllRecords.GetRows
                If objGridRow.Cells.Item(EnumGridSetProductStatus.ActiveDeActive).Value = True Then
                    mobjModel.ProductList = mobjModel.ProductList & objGridRow.Cells.Item(EnumGridSetProductStatus.ProductId).Value
                    mobjModel.ProductList = mobjModel.ProductList & ","
                End If
            Next
            ' The target status is the opposite of the listed one. In the Active view (rows loaded
            ' with status 1) it writes 0, and in the other view (rows with status 0) it writes 1.
            If optShowActive.Checked = True Then
                mobjModel.Status = 0
            Else
                mobjModel.Status = 1
            End If
            'for activity Log
            mobjModel.ActivityLog.ShopID = -1
            mobjModel.ActivityLog.ScreenTitle = Me.TabPgSetProductStatus.Text
            mobjModel.ActivityLog.LogGroup = "Utilities"
            mobjModel.ActivityLog.UserID = gObjUserInfo.UserID

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            ' With no line item picked in the product selector, the grid is cleared instead of
            ' queried.
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count > 0 Then
                Dim dtblProduct As DataTable
                ' Builds a WHERE clause from the current status view plus the selector's own
                ' filter text. For example, in the Active view it starts "where
                ' tblDefProducts.status=1 and ".
                dtblProduct = New DAL.SetProductStatusDal().GetAll("where tblDefProducts.status=" & IIf(Me.optShowActive.Checked = True, 1, 0) & " and " & Me.ctrlProductSelection.WhereString)
                ' Fills the serial column with 1..n in query order, writing by column ordinal, so
                ' the second column of the result must be the serial column.
                For i As Integer = 0 To dtblProduct.Rows.Count - 1
                    dtblProduct.Rows(i).Item(EnumGridSetProductStatus.SrNo) = i + 1
                Next
                Me.grdAllRecords.DataSource = dtblProduct
                Me.grdAllRecords.RetrieveStructure()
                Me.ApplyGridSettings()
            Else
                grdAllRecords.DataSource = Nothing
                grdAllRecords.RetrieveStructure()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Three checks in order: the grid must have rows, at least one row must be ticked,
            ' and, only in the Active view, the data layer must accept the model.
            If grdAllRecords.RowCount <= 0 Then
                MsgBox(GetMessageString("gMsgSaveDetailValidation"))
                Return False
            End If
            Dim intCount As Integer = 0
            Dim objGridRow As Janus.Windows.GridEX.GridEXRow

            For Each objGridRow In Me.grdAllRecords.GetRows
                If objGridRow.Cells.Item(EnumGridSetProductStatus.ActiveDeActive).Value = True Then
                    intCount = intCount + 1
                End If
            Next

            If intCount <= 0 Then
                ShowErrorMessage(GetMessageString("gMsgNoRecordToSave"))
                Return False
            End If
            If optShowActive.Checked = True Then
                ' Builds mobjModel here so the data layer can check the ticked products before
                ' they are deactivated. Update calls FillModel again after confirmation.
                FillModel()
                If Not New DAL.SetProductStatusDal().IsValidateForSave(mobjModel) Then
                    MsgBox(GetMessageString("gMsgStockExistValidation"))
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' Puts the buttons in edit mode, reloads the grid and clears the select-all box.
            ' Clearing that box raises its CheckedChanged handler, which writes to every row.
            ApplySecurity(Utility.EnumDataMode.BeforeEdit)
            GetAllRecords()
            CheckBox1.Checked = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.BeforeAdd Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.BeforeEdit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    Private Sub optShowActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optShowActive.CheckedChanged

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            ' Nothing happens unless validation passes and the user answers Yes. A false result
            ' from the data layer leaves the grid unchanged and shows no message.
            If IsValidate(EnumDataMode.BeforeEdit) Then
                Dim result As DialogResult = DialogResult.Yes
                result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then


                    FillModel()
                    If New DAL.SetProductStatusDal().Update(mobjModel) Then
                        Me.GetAllRecords()
                        ' Re-reads the current row's ID after the reload, because the grid's rows
                        ' were replaced.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages = True Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Duplicate name or code errors are shown to the user. Any other error goes up to the
            ' button handler, which displays it.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function

    Private Sub frmSetProductStatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub frmSetProductStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The order matters: the security list is needed by ApplySecurity inside
            ' ReSetControls, and the selector must be configured before GetAllRecords reads its
            ' selection and WHERE text.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            GetAllRecords()
            ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSetProductStatus_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Removing before adding keeps exactly one subscription, however often the form is
        ' activated. Removing a handler that is not attached has no effect.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        Try
            SetShopComboOnMDI(False)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all action buttons and dispatches on the sender's name. Cancel only
    ''' re-reads the current row.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnExit.Click, btnDelete.Click, btnCancel.Click, btnUpdate.Click
        Try
            Dim btnButton As Button = CType(sender, Button)
            If btnButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnButton.Name = btnSave.Name Then
                Save()
            ElseIf btnButton.Name = btnUpdate.Name Then
                Update()
            ElseIf btnButton.Name = btnDelete.Name Then
                Delete()
            ElseIf btnButton.Name = btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btnButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every button action, whether it succeeded or not, so each operation
            ' rebuilds the model through FillModel.
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row. Any exception raised by the move is caught and discarded, so
    ''' the user sees nothing.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click, btnPrevious.Click, btnLast.Click, btnFirst.Click
        Try
            Dim btnButton As Button = CType(sender, Button)
            If btnButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnButton.Name = btnPrevious.Name Then
                ' Previous stops at the first row. Next only checks that a row is current before
                ' moving forward.
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnButton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnButton.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grdAllRecords_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAllRecords.UpdatingCell
        Try
            ' Only edits in the tick column change the Status text. Edits in any other column
            ' leave the method at once.
            Select Case e.Column.Index
                Case EnumGridSetProductStatus.ActiveDeActive
                    ' In the Active view, a row found unticked is labelled Deactive and a ticked
                    ' one Active. The other view uses the reverse mapping, matching the select-all
                    ' handler, where ticking means the row will be switched.
                    If optShowActive.Checked = True Then
                        If grdAllRecords.GetRow.Cells(EnumGridSetProductStatus.ActiveDeActive).Value = False Then
                            grdAllRecords.GetRow.Cells(EnumGridSetProductStatus.Status).Value = "Deactive"
                        Else
                            grdAllRecords.GetRow.Cells(EnumGridSetProductStatus.Status).Value = "Active"
                        End If
                    Else
                        If grdAllRecords.GetRow.Cells(EnumGridSetProductStatus.ActiveDeActive).Value = True Then


                            grdAllRecords.GetRow.Cells(EnumGridSetProductStatus.Status).Value = "Deactive"
                        Else
                            grdAllRecords.GetRow.Cells(EnumGridSetProductStatus.Status).Value = "Active"
                        End If
                    End If
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' An empty grid puts the form back into its reset state instead of reading a row.
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If
            ' If the grid's new-row placeholder becomes current, the selection moves back one row
            ' and no ID is read.
            If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
            ' Reads the hidden ProductId column of the current row into intPkId. A non-numeric
            ' value would make Convert throw, and the error would be shown by the catch below.
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridSetProductStatus.ProductId).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridSetProductStatus.ProductId).ToString))

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSetProductStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Keyboard shortcuts mirror the buttons and act only while the matching button is
            ' enabled. Ctrl+E stands for Cancel.
            If (e.Control And e.KeyCode = Keys.S) Then
                If btnSave.Enabled Then
                    Save()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.U) Then
                If btnUpdate.Enabled Then
                    Update()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.D) Then
                If btnDelete.Enabled Then
                    Delete()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.N) Then
                If btnNew.Enabled Then
                    ReSetControls()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.E) Then
                If btnCancel.Enabled Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf (e.Control And e.KeyCode = Keys.X) Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub UiListLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles UiListLineItems.SelectedIndexChaned
        ' Keeps the line-item IDs raised by the list, then reloads the grid for the new selection.
        strIDs = e.IDs
        GetAllRecords()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Try
            Dim check As Boolean
            If CheckBox1.Checked = True Then
                check = True
            Else
                check = False
            End If

            Dim objGridRow As Janus.Windows.GridEX.GridEXRow
            Dim intCount As Integer = 0

            ' Ticks or unticks every row and sets its Status text with the same mapping as
            ' grdAllRecords_UpdatingCell: in the Active view ticked rows read Deactive, and in the
            ' other view ticked rows read Active.
            For Each objGridRow In Me.grdAllRecords.GetRows
                objGridRow.BeginEdit()
                objGridRow.Cells.Item(EnumGridSetProductStatus.ActiveDeActive).Value = check
                If optShowActive.Checked = True Then
                    If CheckBox1.Checked = True Then
                        objGridRow.Cells.Item(EnumGridSetProductStatus.Status).Value = "Deactive"

                    Else
                        objGridRow.Cells.Item(EnumGridSetProductStatus.Status).Value = "Active"
                    End If
                Else
                    If CheckBox1.Checked = False Then
                        objGridRow.Cells.Item(EnumGridSetProductStatus.Status).Value = "Deactive"

                    Else
                        objGridRow.Cells.Item(EnumGridSetProductStatus.Status).Value = "Active"
                    End If
                End If

                objGridRow.EndEdit()
            Next
            ' Commits the per-row edits so the grid's values reflect the new ticks before
            ' FillModel or IsValidate read them.
            grdAllRecords.UpdateData()
        Catch ex As Exception
            ' Any failure during the bulk edit is reported as data not yet loaded, whatever the
            ' actual cause.
            MessageBox.Show("Please, Click the button above to load data.", "Load Data First", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' At least one line item must be chosen in the selector before the grid is loaded.
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count <= 0 Then
                ShowErrorMessage(GetMessageString("gMsgValueRequired"))
                Exit Sub
            End If
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
