' Maintains card dispatch categories (a name and remarks) through a GridEX grid and the
' DAL.CardDispatchCategory data class. On load it reads the form's permitted controls, fills the
' grid and enters new-entry mode. Choosing a grid row copies its values into the text boxes and
' intPkId and switches to update mode. Save, Update and Delete each run IsValidate first, which
' rebuilds mobjModel, and then pass that model to the data class and reload the grid.
' ApplySecurity sets which buttons are enabled for each mode, and mobjControlList must be loaded
' before it is first called.
Imports Model
Imports Utility.Utility

Public Class frmCardDispatchCategory
    Implements IGeneral

#Region "Variables Declaration"
    ''' <summary>
    ''' Names of the controls the current user may use. A Save, Update, Delete, Export or Print
    ''' button is enabled only when its name appears here. ApplySecurity reads it in every mode, so
    ''' it must be set before that method runs.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Built fresh by FillModel on each successful IsValidate. Save, Update and Delete all send
    ''' this object to the data layer, so they depend on validation having just run.
    ''' </summary>
    Private mobjModel As CardDispatchCategoryModel

    ''' <summary>
    ''' Key of the row shown in the text boxes. ReSetControls sets it to 0 for a new entry, and
    ''' FillModel copies it into the model's CardDispatchID.
    ''' </summary>
    Private intPkId As Integer

    ''' <summary>
    ''' The values 0, 1 and 2 are used as column ordinals in the grid and its rows. They match only
    ''' if GetAll returns the ID, Name and Remarks columns in that order, since RetrieveStructure
    ''' builds the columns from the DataTable.
    ''' </summary>
    Private Enum EnumGridcardDispatch
        CardDispatchID
        Name
        Remarks
    End Enum
#End Region

    ''' <summary>
    ''' Must run after RetrieveStructure, which rebuilds the columns and drops earlier captions and
    ''' widths. The ID column stays in the grid but hidden, so Update and row selection can still
    ''' read it.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        With grdAllRecords
            .RootTable.Columns(EnumGridcardDispatch.CardDispatchID).FormatString = ""
            .RootTable.Columns(EnumGridcardDispatch.CardDispatchID).Visible = False
            .RootTable.Columns(EnumGridcardDispatch.Name).Caption = "Name"
            .RootTable.Columns(EnumGridcardDispatch.Name).Width = 110


            .RootTable.Columns(EnumGridcardDispatch.Remarks).Caption = "Remarks"
            .RootTable.Columns(EnumGridcardDispatch.Remarks).Width = 110

        End With
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            ' New mode turns off every editing button but still enables navigation, as Update mode
            ' does.
            If Mode.ToString = EnumDataMode.[New].ToString Then
                Me.btnNew.Enabled = False

                Me.btnSave.Enabled = False

                Me.btnUpdate.Enabled = False


                Me.btnDelete.Enabled = False

                Me.btnCancel.Enabled = False

                Me.SetNavigationButtons(EnumDataMode.Update)
                Me.grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.Save.ToString Then
                ' Save mode is new-record entry. Save depends on permission, Cancel is always on,
                ' and the grid is disabled so a row selection cannot overwrite the text being
                ' typed.
                Me.btnNew.Enabled = False

                If mobjControlList.Item("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If

                Me.btnUpdate.Enabled = False

                Me.btnDelete.Enabled = False

                Me.btnCancel.Enabled = True
                Me.SetNavigationButtons(Mode)

                Me.grdAllRecords.Enabled = False

            ElseIf Mode.ToString = EnumDataMode.Update.ToString Then
                ' Update mode means a stored row is loaded, so Update and Delete follow
                ' permissions and the grid takes focus for browsing.
                Me.btnNew.Enabled = True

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
                Me.SetNavigationButtons(Mode)

                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()
            ElseIf Mode.ToString = EnumDataMode.Browse.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                Me.SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()
            End If

            ' Export and Print are only ever disabled here, never re-enabled, so a denied button
            ' stays off whatever the mode.
            If mobjControlList.Item("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList.Item("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Delete first goes through IsValidate, so both text boxes must be non-empty and mobjModel is
    ''' rebuilt from intPkId. The confirmation defaults to the second button.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If IsValidate(EnumDataMode.Update, "BackEndDeleteValidation") Then
                Dim intRowNumber As Integer
                Dim iDR As DialogResult = DialogResult.Yes
                iDR = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If iDR = Windows.Forms.DialogResult.Yes Then
                    If New DAL.CardDispatchCategory().Deleted(mobjModel) Then
                        ' The row index is kept so selection can return to the same position after
                        ' the reload.
                        intRowNumber = grdAllRecords.Row
                        Me.GetAllRecords()
                        Me.grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ' Clamps to the new last row. For example, deleting index 4 of 5 rows
                        ' leaves RowCount 4, so the row becomes 3. An empty grid gives -1, which
                        ' is never assigned.
                        If intRowNumber > (Me.grdAllRecords.RowCount - 1) Then
                            intRowNumber = grdAllRecords.RowCount - 1
                        End If
                        If intRowNumber >= 0 Then
                            grdAllRecords.Row = intRowNumber
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Replaces the model instead of editing it, so no values from a previous record carry over.
    ''' Exceptions here are swallowed.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New CardDispatchCategoryModel()
            With mobjModel

                .CardDispatchID = Me.intPkId
                .Name = Me.txtTitle.Text
                .Remarks = Me.txtRemarks.Text

            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' RetrieveStructure recreates the columns from the new DataTable, which is why
    ''' ApplyGridSettings has to run again afterward.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim dtTemp As DataTable
        dtTemp = New DAL.CardDispatchCategory().GetAll("")
        Me.grdAllRecords.DataSource = dtTemp
        Me.grdAllRecords.RetrieveStructure()
        Me.ApplyGridSettings()
    End Sub

    ''' <summary>
    ''' The same two checks apply to save, update and delete, because Mode is not examined. Text
    ''' made only of whitespace fails because of Trim. If an exception is caught, the function ends
    ''' without a Return and yields False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Me.txtTitle.Text.Trim = String.Empty Then
                ShowValidationMessage("Title is required")
                txtTitle.Focus()
                Return False
            End If

            If Me.txtRemarks.Text.Trim = String.Empty Then
                ShowValidationMessage("Remarks are required")
                txtRemarks.Focus()
                Return False
            End If
            ' Only a passing validation refreshes mobjModel, which the callers then hand to the
            ' data layer.
            Call FillModel()
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Sets intPkId to 0 and blanks the inputs, then enters Save mode, which locks the grid until
    ''' the user saves or cancels.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            Me.intPkId = 0
            Me.txtTitle.Text = ""
            Me.txtRemarks.Text = ""

            Me.ApplySecurity(EnumDataMode.Save)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Always adds a new record. The confirmation is shown only when
    ''' gblnShowSaveConfirmationMessages is set, and otherwise iDR stays Yes.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Save) Then
                Dim iDR As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    iDR = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If iDR = Windows.Forms.DialogResult.Yes Then
                    If New DAL.CardDispatchCategory().Add(mobjModel) Then
                        Me.GetAllRecords()

                    End If

                End If
                ' Runs once validation passes, whether the user answered No or Add returned False,
                ' so the typed values are cleared in every case.
                Me.ReSetControls()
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
    ''' Only Save and Update change the navigation buttons. Other modes, such as Browse, leave them
    ''' as they were.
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
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' After a successful update the grid is reloaded, and the loop looks for the row whose ID
    ''' equals the model's so the edited record stays selected.
    ''' </summary>
    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Update) Then
                Dim intCtr As Int16
                Dim iDR As DialogResult = DialogResult.Yes
                iDR = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If iDR = Windows.Forms.DialogResult.Yes Then
                    If New DAL.CardDispatchCategory().Update(mobjModel) Then
                        Me.GetAllRecords()
                        For intCtr = 0 To Me.grdAllRecords.RowCount - 1
                            If Me.grdAllRecords.GetRow(intCtr).Cells(EnumGridcardDispatch.CardDispatchID).Value = mobjModel.CardDispatchID Then
                                grdAllRecords.Row = intCtr
                                Exit For
                            End If
                        Next
                        ' Called directly to reload the text boxes and security state from
                        ' whichever row is now current.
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

    ''' <summary>
    ''' Each shortcut checks whether its button is enabled, so keyboard use follows the same mode
    ''' and permission rules as clicking. Ctrl+E acts as Cancel by reloading the current row.
    ''' </summary>
    Private Sub frmCardDispatchCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update("")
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
                If btnCancel.Enabled = True Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The control list must exist before ReSetControls calls ApplySecurity.
    ''' GetAllRecords runs first so the form opens with a filled grid in new-entry mode.
    ''' </summary>
    Private Sub frmCardDispatchCategory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            GetAllRecords()
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' One handler serves six buttons and tells them apart by comparing the sender's Name. The cast
    ''' assumes the sender is a Button.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim objButton As Button
            objButton = CType(sender, Button)

            If objButton.Name = Me.btnNew.Name Then
                ReSetControls()
            End If

            If objButton.Name = Me.btnExit.Name Then
                Me.Close()
            End If

            If objButton.Name = Me.btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If

            If objButton.Name = Me.btnSave.Name Then
                Save()
            End If

            If objButton.Name = Me.btnUpdate.Name Then
                Update("")
            End If

            If objButton.Name = Me.btnDelete.Name Then
                Delete()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments to refresh from the current row after Cancel,
    ''' Delete or Update. An empty grid drops the form back into new-entry mode.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(sender As Object, e As EventArgs) Handles grdAllRecords.SelectionChanged
        Try


            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If
            ' A total row holds no record, so the selection steps back one row and no values are
            ' copied.
            If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If

            ' Values are read from the current row by column ordinal. Any failure while converting
            ' them is swallowed, which leaves the previous values in place.
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridcardDispatch.CardDispatchID).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridcardDispatch.CardDispatchID).ToString))
            txtTitle.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridcardDispatch.Name).ToString), " ", grdAllRecords.GetValue(EnumGridcardDispatch.Name).ToString)
            txtRemarks.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridcardDispatch.Remarks).ToString), " ", grdAllRecords.GetValue(EnumGridcardDispatch.Remarks).ToString)

            ' Loading a row always ends in Update mode, which enables Update and Delete according
            ' to permissions.
            ApplySecurity(EnumDataMode.Update)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' First goes to 0 and Last to RowCount - 1, so five rows gives index 4. Previous does not move
    ''' below 0. Exceptions from moving the row are swallowed.
    ''' </summary>
    Private Sub btnFirst_Click(sender As Object, e As EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim objButton As Button
            objButton = CType(sender, Button)

            If objButton.Name = Me.btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf objButton.Name = Me.btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf objButton.Name = Me.btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf objButton.Name = Me.btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
