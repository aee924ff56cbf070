' Lets a user review and change the average cost price of each item in a grid, then write every
' row back in one update. On load it fetches the security control list, fills the grid from the
' data layer and formats it, and then sets the buttons according to whether any rows came back.
' Update reads every grid row into the shared mobjModel list through IsValidate and FillModel,
' asks for confirmation and passes the list to the data layer. It then reloads the grid and resets
' the buttons. The button handler clears mobjModel afterwards, so each action builds a fresh model
' from the grid.
Imports Utility
Public Class frmSetItemAverageCostPrice
    Implements IGeneral
    ''' <summary>
    ''' The values 0 to 6 match the column indexes the grid code uses as literals; for example
    ''' N_Avg_Cost_Price is 6, the column FillModel reads as the new cost price.
    ''' </summary>
    Private Enum EnumGridSetItemAverageCostPrice
        Product_Item_ID
        Product_Code
        Product_Name
        Size
        field_name
        C_Avg_Cost_Price
        N_Avg_Cost_Price
    End Enum

    ''' <summary>
    ''' Filled once in Load from GetFormSecurityControls. ApplySecurity enables a guarded button
    ''' only when its name is a key here, so this must be set before any ReSetControls call.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Written by FillModel and read by Update and IsValidate. It is set to Nothing after every
    ''' button action.
    ''' </summary>
    Private mobjModel As Model.AverageCostPriceList
    Dim intPkId As Integer


    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dtbData As DataTable
            ' Always fetches with an empty condition, whatever Condition holds. RetrieveStructure
            ' rebuilds the columns from the table, which is why the grid settings are applied
            ' again after every load.
            dtbData = New DAL.SetItemAverageCostPriceDal().GetAll("")
            grdAllRecords.DataSource = dtbData
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(0).FormatString = ""
            grdAllRecords.RootTable.Columns(0).Visible = False
            grdAllRecords.RootTable.Columns(2).Width = 200
            grdAllRecords.RootTable.Columns(1).Width = 120
            grdAllRecords.RootTable.Columns(5).Width = 100
            grdAllRecords.RootTable.Columns(4).Width = 150
            grdAllRecords.RootTable.Columns(4).FormatString = ""
            grdAllRecords.RootTable.Columns(3).Width = 70
            grdAllRecords.RootTable.Columns(6).Width = 100

            ' The decimal count follows gintAmountRound; with 2 the format is "###,###,##0.00",
            ' and with 0 it is "###,###,##0" with no decimal point.
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))

            grdAllRecords.RootTable.Columns(5).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound))

            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor

            ' Runs after the widths and formats above are set, using this form's name and the grid
            ' name.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' Any other mode, such as AfterDelete, leaves the four navigation buttons as they are.
            If mode = EnumDataMode.BeforeAdd Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.EditModeClear Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' With rows in the grid the form goes to edit mode; with an empty grid it goes to the
            ' add-clear state, where only grid browsing stays enabled.
            If grdAllRecords.RecordCount > 0 Then
                ApplySecurity(EnumDataMode.EditModeClear)
            Else
                ApplySecurity(EnumDataMode.AddModeClear)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are compared by their enum names rather than their values.
            If Mode.ToString = EnumDataMode.AddModeClear.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' Navigation is switched on by passing EditModeClear, even though this branch
                ' handles AddModeClear.
                SetNavigationButtons(EnumDataMode.EditModeClear)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.BeforeAdd.ToString Then
                btnNew.Enabled = False
                ' A guarded button is enabled only when the user's security list holds its name.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.EditModeClear.ToString Then
                btnNew.Enabled = True  ' For allowing New Add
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
                btnDelete.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            ElseIf Mode.ToString = EnumDataMode.AfterDelete.ToString Then
                btnNew.Enabled = True  ' For allowing New Add
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If
            ' Export and print are only ever disabled here, never turned back on, whatever the
            ' mode.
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

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' The model is built only for these two modes; for any other mode the function returns
            ' True without touching mobjModel.
            If Mode = EnumDataMode.BeforeAdd Or Mode = EnumDataMode.EditModeClear Then
                FillModel()
                ' For this condition the result comes straight from the data layer's delete check.
                ' Otherwise a failing save check can stop the caller only by throwing, because the
                ' function still returns True.
                If Condition = "BackEndDeleteValidation" Then
                    Return New DAL.SetItemAverageCostPriceDal().IsValidateForDelete(mobjModel)
                Else
                    Call New DAL.SetItemAverageCostPriceDal().IsValidateForSave(mobjModel)
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim objModel As Model.AverageCostPriceItem
        Dim objRow As Janus.Windows.GridEX.GridEXRow
        Try
            ' A new list is built on each call, so rows from an earlier call never carry over.
            ' Every grid row is included, changed or not.
            mobjModel = New Model.AverageCostPriceList
            For Each objRow In grdAllRecords.GetRows
                objModel = New Model.AverageCostPriceItem
                With objModel
                    ' Cell 0 holds the item ID and cell 6 holds the new average cost price. CStr
                    ' turns a DBNull cell into an InvalidCastException, which is rethrown to the
                    ' caller.
                    .ItemID = CStr(objRow.Cells(0).Value)
                    .ItemCostPrice = CStr(objRow.Cells(6).Value)
                End With
                mobjModel.ListOfItems.Add(objModel)
            Next
            ' These activity log fields are set the same way on every call; the screen title is
            ' taken from the tab page caption.
            mobjModel.ActivityLog.ShopID = -1
            mobjModel.ActivityLog.ScreenTitle = TabPgSetItemAvgCost.Text
            mobjModel.ActivityLog.LogGroup = "Utilities"
            mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            ' This call also fills mobjModel through FillModel, which is why the data layer call
            ' below receives a populated list.
            If IsValidate(EnumDataMode.EditModeClear) Then
                Dim res As DialogResult = DialogResult.Yes
                res = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If res = Windows.Forms.DialogResult.Yes Then

                    ' The grid is reloaded and the buttons reset only when the data layer reports
                    ' success. When the user answers no, nothing is saved and the grid is left as
                    ' it is.
                    If New DAL.SetItemAverageCostPriceDal().Update(mobjModel) Then
                        GetAllRecords()
                        ReSetControls()
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If

                End If
            End If
        Catch ex As Exception
            ' Duplicate name or code errors are shown here and the function returns False. Any
            ' other error goes back to the button handler, which shows its message.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                Exit Function
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                Exit Function
            Else
                Throw ex
            End If
        End Try
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Private Sub frmSetItemAverageCostPrice_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub frmSetItemAverageCostPrice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' This must come before ReSetControls, because ApplySecurity reads mobjControlList
            ' when it sets the buttons.
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSetItemAverageCostPrice_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's Name. Cancel does nothing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnExit.Click, btnDelete.Click, btnCancel.Click, btnNew.Click
        Try
            Dim ButtonPressed As Button = CType(sender, Button)
            If ButtonPressed.Name = btnNew.Name Then

                ' New reloads the grid from the data layer, which discards unsaved edits, and then
                ' resets the buttons.
                GetAllRecords()
                ReSetControls()
            ElseIf ButtonPressed.Name = btnSave.Name Then

                Save()

            ElseIf ButtonPressed.Name = btnUpdate.Name Then

                Update()
            ElseIf ButtonPressed.Name = btnDelete.Name Then

                Delete()
            ElseIf ButtonPressed.Name = btnCancel.Name Then

            ElseIf ButtonPressed.Name = btnExit.Name Then

                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every button action, including one that failed, so the next action cannot
            ' reuse a stale model.
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click
        Try
            Dim ButtonPressed As Button = CType(sender, Button)
            If ButtonPressed.Name = btnFirst.Name Then


                ' Row is a zero-based index into the grid. Last uses RowCount - 1, and Previous
                ' stops at row 0.
                grdAllRecords.Row = 0
            ElseIf ButtonPressed.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf ButtonPressed.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf ButtonPressed.Name = btnLast.Name Then

                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmSetItemAverageCostPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' In VB the = binds tighter than And, so each test is Control combined with the key
            ' comparison.
            If e.Control And e.KeyCode = Keys.S Then
                ' Each shortcut checks the matching button's Enabled state first, so the security
                ' rules set by ApplySecurity also govern the keys.
                If btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                ' Unlike the New button, Ctrl+N only resets the buttons and does not reload the
                ' grid.
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then

            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
