' A form for choosing a head-office security group from a combo and ticking the shops that group
' has rights to, then saving that ticked set. On load it reads the permitted controls and applies
' security, then fills the combo and binds the grid, and finally ticks the rows whose GroupID
' matches the selected group. Saving goes through IsValidate, which calls FillModel to build
' mobjModel from the checked rows, then passes that model to GroupShopRightsDAL.Update and reloads
' the grid. mobjModel is shared between FillModel and Save, and is cleared after each button
' click.
Imports Utility.Utility
Imports Model
Imports DAL

Public Class fromGroupShopsRights
    Implements IGeneral

#Region "Enum"
    ''' <summary>
    ''' These values are used as column indexes into the grid's root table, so their order must
    ''' match the column order of the data bound by GetAllRecords.
    ''' </summary>
    Private Enum EnumGrid
        GroupID
        ShopID
        Shop
        Selector
    End Enum
#End Region

#Region "Varibles"
    ''' <summary>
    ''' Filled on load by GetFormSecurityControls, and it must be set before ApplySecurity runs,
    ''' because ApplySecurity reads it and treats a missing key as no right to that control.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built by FillModel, read by Save, and set back to Nothing in the Finally of the button
    ''' handler.
    ''' </summary>
    Dim mobjModel As SecurityGroupShopRight
#End Region

#Region "IGeneral Impelementation"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            With grdAllRecords
                ' The id columns are hidden, but their cell text is still read by FillModel and
                ' the combo handler.
                .RootTable.Columns(EnumGrid.GroupID).FormatString = ""
                .RootTable.Columns(EnumGrid.GroupID).Visible = False
                .RootTable.Columns(EnumGrid.ShopID).FormatString = ""
                .RootTable.Columns(EnumGrid.ShopID).Visible = False

                .RootTable.Columns(EnumGrid.Shop).Width = 370
                .TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
                .TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
                .GroupByBoxVisible = False
                .EmptyRows = False
            End With

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch ex As Exception

            Throw ex

        End Try

    End Sub


    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            cboFormGroups.Enabled = True

            ' Save is enabled only when the control list holds a "btnSave" entry, while New,
            ' Update, Delete and Cancel are always disabled on this screen.
            If mobjControlList.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
            btnNew.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            ' Cancel mode disables all four navigation buttons.
            SetNavigationButtons(EnumDataMode.Cancel)

            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception

            Throw ex

        End Try


    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            cboFormGroups.DisplayMember = "Group Name"
            cboFormGroups.ValueMember = "Group ID"

            Dim dt As DataTable
            ' Copy is taken so that removing the placeholder row below does not change the cached
            ' table held in gObjMyAppHashTable.
            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.FromGroups.ToString()), DataTable).Copy()

            ' Drops the combo placeholder row when it comes first; only row 0 is checked.
            If dt.Rows(0).Item("Group Name").ToString = gstrComboZeroIndexString Then
                dt.Rows.RemoveAt(0)
            End If

            ' Only groups matching the filter [Type] = 'HO' are offered.
            cboFormGroups.DataSource = GetFilterDataFromDataTable(dt, "[Type] = 'HO'", "")
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim objModelShop As Shop
        Dim drGridRow As Janus.Windows.GridEX.GridEXRow
        Try

            ' A fresh model is made on every call, and if the grid has no rows it is left without
            ' GroupInfo, Shops or ActivityLog.
            mobjModel = New SecurityGroupShopRight

            If grdAllRecords.RowCount > 0 Then
                mobjModel.GroupInfo = New SecurityGroup()

                mobjModel.GroupInfo.GroupID = CInt(cboFormGroups.SelectedValue)
                ' True only when every row is checked; with 5 rows, 5 checked gives True and 4
                ' gives False.
                mobjModel.GroupInfo.IsSelectedShop = IIf(grdAllRecords.RowCount = grdAllRecords.GetCheckedRows.Length, True, False)

                mobjModel.Shops = New List(Of Shop)()

                ' Only checked rows become shops, each carrying just the ShopID parsed from the
                ' hidden ShopID column's text.
                For Each drGridRow In grdAllRecords.GetCheckedRows

                    objModelShop = New Shop()

                    objModelShop.ShopID = CInt(drGridRow.Cells(EnumGrid.ShopID).Text)

                    mobjModel.Shops.Add(objModelShop)
                Next

                mobjModel.ActivityLog = New ActivityLog
                ' The log entry is always stamped with the head-office shop id and the security
                ' log group.
                mobjModel.ActivityLog.ShopID = EnumCommonShopID.HeadOffice
                mobjModel.ActivityLog.ScreenTitle = TabPgGroupShopRights.Text
                mobjModel.ActivityLog.LogGroup = "Security"
                mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            ' Rebinds the grid to the rows for the currently selected group id, then reapplies the
            ' column settings because the columns are rebuilt on rebinding.
            grdAllRecords.DataSource = New DAL.GroupShopRightsDAL().GetAll(CInt(cboFormGroups.SelectedValue))
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Mode and Condition are not used, and the result is always True once FillModel
            ' finishes; any failure reaches the caller as an exception.
            Me.FillModel()
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            cboFormGroups.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try

            If IsValidate(EnumDataMode.Load) Then

                ' Starts as Yes so that, when confirmations are turned off, the save goes ahead
                ' without asking.
                Dim strMsg As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes

                If gblnShowSaveConfirmationMessages Then
                    strMsg = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If strMsg = Windows.Forms.DialogResult.Yes Then

                    Dim MobjDAL As GroupShopRightsDAL = New GroupShopRightsDAL()

                    ' Only on a successful update is the grid reloaded and re-ticked; otherwise
                    ' Save keeps its default value of False.
                    If MobjDAL.Update(mobjModel) = True Then

                        GetAllRecords()
                        ' This handler reloads the grid itself before ticking the rows for the
                        ' selected group.
                        cboFormGroups_SelectedIndexChanged(Nothing, Nothing)

                        ReSetControls()
                        Save = True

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

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            ' Load and Cancel disable the four navigation buttons and Save enables them, while any
            ' other mode leaves them as they are.
            If Mode = Utility.Utility.EnumDataMode.Load Then 'add Mode

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = Utility.Utility.EnumDataMode.Save Then

                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = Utility.Utility.EnumDataMode.Cancel Then 'Edit Mode OR Undo Mode

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            End If
        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    ''' <summary>
    ''' Reloads the grid, reapplies its settings and returns focus to the group combo.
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

#End Region

#Region "Form Events"

    Private Sub frmDefArea_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception

            ShowErrorMessage(ex.Message)


        End Try
    End Sub

    Private Sub frmDefArea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub frmGroupRights_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Must come before ApplySecurity, which reads mobjControlList.Item and would fail on a
            ' Nothing list.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ApplySecurity(EnumDataMode.Load)

            Me.FillCombos()
            Me.GetAllRecords()

            ' Called directly so the rows for the first group are ticked on load, since assigning
            ' the combo's data source does not run the tick loop.
            Me.cboFormGroups_SelectedIndexChanged(Nothing, Nothing)
            Me.ReSetControls()

        Catch ex As Exception

            ShowErrorMessage(ex.Message)


        End Try

    End Sub

    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Ctrl+S saves only while btnSave is enabled, so the shortcut follows the same
            ' security rule; Ctrl+U, D, N and E do nothing.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
            ElseIf e.Control And e.KeyCode = Keys.D Then
            ElseIf e.Control And e.KeyCode = Keys.N Then
            ElseIf e.Control And e.KeyCode = Keys.E Then
            ElseIf e.Control And e.KeyCode = Keys.X Then
                ' Ctrl+X closes the form only while btnExit is enabled.
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' One handler serves six buttons and dispatches by the sender's Name; only Save and Exit act,
    ''' and Cancel, New, Update and Delete do nothing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnUpdate.Click, btnDelete.Click, btnSave.Click, btnCancel.Click, btnExit.Click

        Try

            Dim btnTemp As Button = CType(sender, Button)

            If btnTemp.Name = btnSave.Name Then
                Save()
            ElseIf btnTemp.Name = btnCancel.Name Then
            ElseIf btnTemp.Name = btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Clearing the model after every click means the next Save rebuilds it from the grid's
            ' current ticks.
            mobjModel = Nothing
        End Try
    End Sub

#End Region

    Private Sub cboFormGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFormGroups.SelectedIndexChanged
        Dim drGridRow As Janus.Windows.GridEX.GridEXRow

        Try
            ' Returns without reloading or ticking when GetRows gives Nothing.
            If grdAllRecords.GetRows Is Nothing Then
                Exit Sub
            End If

            GetAllRecords()


            For Each drGridRow In grdAllRecords.GetRows
                ' Val turns the GroupID text into a number to compare with the selected value;
                ' with group 3 selected, a row whose GroupID text is "3" is ticked, while "" (Val
                ' gives 0) or "5" is unticked.
                If Val(drGridRow.Cells(EnumGrid.GroupID).Text) = cboFormGroups.SelectedValue Then
                    drGridRow.IsChecked = True
                Else
                    drGridRow.IsChecked = False
                End If

            Next

        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try

    End Sub

End Class
