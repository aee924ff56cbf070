' Form that lists the GRN postings returned by GRNPostingDAL.GetAllPostedGRNs, records a new
' posting and deletes the posting with the highest Posting ID. Load fills the grid, then
' ReSetControls uses the row count to decide two things: whether the user picks the last posting
' date (empty grid), or whether that date is locked to the first row's Posting Date with the new
' posting date set ten minutes later. Save and Delete check their input and ask for confirmation
' only when gblnShowSaveConfirmationMessages is set. Both then build mobjModel through FillModel,
' where the Condition string "Save" or "Delete" chooses the branch, pass it to the DAL, reload the
' grid and call ReSetControls. Buttons and the Ctrl+S, Ctrl+D and Ctrl+X shortcuts lead to the
' same Save, Delete and Close calls.
Imports Model
Imports DAL
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlVariables

Public Class frmGRNPosting
    Implements IGeneral

    Dim mobjDTGRN As DataTable
    ''' <summary>
    ''' Rebuilt on every FillModel call and handed straight to GRNPostingDAL Save or Delete, so it
    ''' holds only the last operation's values.
    ''' </summary>
    Dim mobjModel As Model.GRNPosting
    ''' <summary>
    ''' Map of control names to captions for this form, filled once at Load by
    ''' GetFormSecurityControls.
    ''' </summary>
    Dim mobjControlList As Specialized.NameValueCollection

#Region " IGeneral Implementation "

    ''' <summary>
    ''' Columns are addressed by position, so this depends on the column order of the table from
    ''' GetAllPostedGRNs. Columns 1 and 3 get a day-first date-time format with a 12-hour clock, and
    ''' columns 0, 1 and 3 are right-aligned. It is called after RetrieveStructure, which rebuilds
    ''' the columns.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try
            With grdAllRecords
                .RootTable.Columns(0).FormatString = ""
                .RootTable.Columns(2).FormatString = ""
                .RootTable.Columns(1).FormatString = "dd/MM/yyyy hh:mm:ss tt"
                .RootTable.Columns(3).FormatString = "dd/MM/yyyy hh:mm:ss tt"
                .RootTable.Columns(0).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .RootTable.Columns(1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                .RootTable.Columns(3).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            End With

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Ignores Mode and Condition: Update, New and Cancel are disabled in every case.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        btnUpdate.Enabled = False
        btnNew.Enabled = False
        btnCancel.Enabled = False

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

        Try
            ' Nothing happens on an empty grid and no message is shown.
            If grdAllRecords.RowCount > 0 Then
                ' Compares the grid's maximum Posting ID with the selected row's ID, so only the
                ' most recent posting can be removed. For example, with IDs 5, 6 and 7, selecting
                ' 6 gives 7 <> 6 and the delete is refused.
                If grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns("Posting ID"), Janus.Windows.GridEX.AggregateFunction.Max) <> grdAllRecords.GetRow.Cells("Posting ID").Value Then
                    ShowErrorMessage("Only last record can be deleted")
                    Return False
                End If
                Const strMsg As String = "gstrMsgDelete"
                ' Defaults to Yes so that, with confirmation messages turned off, the delete goes
                ' ahead without asking.
                Dim lintUserChoice As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    lintUserChoice = ShowConfirmationMessage(GetMessageString(strMsg), MessageBoxDefaultButton.Button1)
                End If
                Select Case lintUserChoice
                    Case Windows.Forms.DialogResult.Yes
                        ' With Condition "Delete", FillModel takes its grid branch, which reads
                        ' the ID from the selected row and then moves the selection to row 0.
                        FillModel(Condition)
                        If New DAL.GRNPostingDAL().Delete(mobjModel) Then
                            ShowInformationMessage("Record deleted")
                            GetAllRecords()
                        Else
                            ShowErrorMessage("Record not deleted")
                        End If
                        ' Runs whether or not the delete succeeded, restoring the date picker lock
                        ' and the Save and Exit buttons for the reloaded row count.
                        ReSetControls()
                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos


    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

        mobjModel = New Model.GRNPosting
        Try
            ' Only the exact string "Save" fills the model from the entry controls; any other
            ' Condition, including "Delete" or empty, reads from the grid.
            If Condition = "Save" Then
                mobjModel.Posting_Date = dtpPostingDate.Value
                mobjModel.Posting_TimeStamp = dtpTimeStamp.Value
                mobjModel.UserName = txtUser.Text
                ' A disabled picker means earlier postings exist and it holds the last Posting
                ' Date, so one minute is added. For example, a last posting of 10:00 is stored as
                ' 10:01, the same lower bound IsValidate enforces.
                If Me.dtpLastPosting.Enabled = False Then
                    mobjModel.Last_Posting_Date = DateAdd(DateInterval.Minute, 1, Me.dtpLastPosting.Value)
                Else
                    mobjModel.Last_Posting_Date = Me.dtpLastPosting.Value
                End If
                ' Shop comes from the logged-in user's shop, not from a control on this form.
                mobjModel.Shop_ID = gObjUserInfo.ShopInfo.ShopID
            Else
                ' The ID is read before the row is moved to 0 below, so it belongs to the row the
                ' user selected.
                Dim strID As String = grdAllRecords.GetRow().Cells(0).Value
                ' The converted value is not stored, but a non-numeric ID throws here before the
                ' model is sent anywhere.
                Dim intID As Integer = Convert.ToInt32(strID)
                mobjModel.GRN_CostPosting_ID = strID
                Me.grdAllRecords.Row = 0
                ' Both dates come from column 3 of the first and second grid rows, whichever row
                ' was selected.
                mobjModel.Posting_Date = Me.grdAllRecords.GetRow(0).Cells(3).Value
                If Me.grdAllRecords.RecordCount > 1 Then
                    mobjModel.Last_Posting_Date = Me.grdAllRecords.GetRow(1).Cells(3).Value
                Else
                    ' With a single record there is no earlier posting, so a fixed early date
                    ' stands as the previous posting date.
                    mobjModel.Last_Posting_Date = "1900-01-01"
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

        Try
            Dim dtMain As DataTable = Nothing
            Dim intCount As Integer
            ' Called on the class itself, whereas Save and Delete create a DAL instance.
            dtMain = GRNPostingDAL.GetAllPostedGRNs()
            ' Set before the empty check, so the user box is filled even when there are no
            ' postings.
            txtUser.Text = gObjUserInfo.UserName
            If dtMain.Rows.Count < 1 Then
                grdAllRecords.DataSource = Nothing
                ' With no postings, the last posting date starts at the current time and Delete is
                ' disabled; ReSetControls then unlocks the picker because the grid is empty.
                Me.dtpLastPosting.Value = Now
                Me.btnDelete.Enabled = False
                Exit Sub
            End If
            intCount = dtMain.Rows.Count - 1
            ' The first row's Posting Date becomes the last posting date, which ReSetControls then
            ' locks and uses to seed the ten-minute default.
            Me.dtpLastPosting.Value = dtMain.Rows.Item(0)("Posting Date")
            grdAllRecords.DataSource = dtMain
            ' Rebuilds the grid columns from the new table; ApplyGridSettings then formats them by
            ' index.
            grdAllRecords.RetrieveStructure()
            btnDelete.Enabled = True
            ApplyGridSettings()
            dtMain = Nothing
        Catch Ex As Exception
            Throw Ex
        End Try

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        ' Formatting to a day-month-year string and parsing back drops the time part, so the
        ' unlocked branch compares calendar days only.
        Dim datToCheck As Date = CDate(Format(dtpLastPosting.Value, "dd-MMM-yyyy"))
        Dim datToCheckPostingdate As Date = CDate(Format(dtpPostingDate.Value, "dd-MMM-yyyy"))
        ' A locked picker means postings exist, and the new date must be at least one minute after
        ' the last one, counting seconds. For example, with a last posting of 10:00, a posting at
        ' 10:00:30 fails because 10:01 is later, while a posting at 10:01 passes.
        If Me.dtpLastPosting.Enabled = False Then
            If DateAdd(DateInterval.Minute, 1, Me.dtpLastPosting.Value) > dtpPostingDate.Value Then
                ShowErrorMessage("Posting date should be greater than last posting date ")
                dtpPostingDate.Focus()
                Return False
            End If
        Else
            ' An unlocked picker means there are no postings. A posting on the same day as the
            ' chosen last date passes even at an earlier time; only an earlier day fails.
            If datToCheckPostingdate < datToCheck Then
                ShowErrorMessage("Posting date should be greater than last posting date")
                dtpPostingDate.Focus()
                Return False
            Else
            End If
        End If
        Return True

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

        ' An empty grid lets the user choose the last posting date. Otherwise the picker is locked
        ' and the posting date is set ten minutes later, which satisfies the one-minute rule in
        ' IsValidate.
        If Me.grdAllRecords.RowCount = 0 Then
            Me.dtpLastPosting.Enabled = True
        Else
            Me.dtpLastPosting.Enabled = False
            Me.dtpPostingDate.Value = Me.dtpLastPosting.Value.AddMinutes(10)
        End If
        ' Save and Exit are enabled unconditionally, so the shop check in Load has to come after
        ' this call.
        btnSave.Enabled = True
        btnExit.Enabled = True
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try
            ' Always passes New mode, and IsValidate does not read the Mode argument.
            If IsValidate(Utility.Utility.EnumDataMode.[New]) Then
                Const strMsg As String = "gstrMsgSave"
                Dim lintUserChoice As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    lintUserChoice = ShowConfirmationMessage(GetMessageString(strMsg), MessageBoxDefaultButton.Button1)
                End If
                Select Case lintUserChoice
                    Case Windows.Forms.DialogResult.Yes
                        FillModel(Condition)
                        ' Save, Delete and Exit stay off while the DAL call runs; the Finally
                        ' block turns Save and Exit back on through ReSetControls.
                        btnSave.Enabled = False
                        btnDelete.Enabled = False
                        btnExit.Enabled = False
                        Try
                            If New DAL.GRNPostingDAL().Save(mobjModel) Then
                                ShowInformationMessage("Record Saved")
                                ' Reloading makes the new posting's date the last posting date and
                                ' re-enables Delete.
                                GetAllRecords()
                            Else
                                ShowErrorMessage("Record not saved")
                            End If
                        Catch exSave As Exception
                            ' Delete is restored from the current row count before rethrowing,
                            ' because the Finally block does not touch Delete.
                            btnDelete.Enabled = (grdAllRecords.RowCount > 0)
                            Throw
                        Finally
                            ReSetControls()
                        End Try
                End Select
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
    ''' Ignores Mode: the four navigation buttons are always disabled here.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        btnFirst.Enabled = False
        btnLast.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

    Private Sub frmGRNPosting_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try
            ' Removing before adding keeps exactly one subscription, even though Activated fires
            ' each time the form regains focus.
            RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
            AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged

            SetShopComboOnMDI(False) 'Set the current shop selected in the combo on MDI form 
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmGRNPosting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' VB evaluates the comparison before And, so each test means Ctrl held plus the given
            ' key. Each shortcut works only while its button is enabled, so the same restrictions
            ' apply as for clicks.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    btnSave.Focus()
                    Me.Save("Save")
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Me.Delete("Delete")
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

    Private Sub frmGRNPosting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Order matters: GetAllRecords must run before ReSetControls, which reads the row count
        ' and the last posting date it sets. The shop check must run last because ReSetControls
        ' re-enables Save.
        mobjControlList = GetFormSecurityControls(Me.Name)
        SetButtonImages()
        ApplySecurity(Utility.Utility.EnumDataMode.[New])
        GetAllRecords()
        SetNavigationButtons(Utility.Utility.EnumDataMode.[New])
        ReSetControls()
        ' When IsNonReplicatedShop returns False for the user's shop, Save, Delete and Update are
        ' disabled.
        If Utility.Utility.IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) = False Then
            btnSave.Enabled = False
            btnDelete.Enabled = False
            btnUpdate.Enabled = False
        Else
        End If

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnPrevious.Click, btnFirst.Click, btnNext.Click

        If Me.grdAllRecords.RowCount = 0 Then Exit Sub
        Dim btnCurrent As Button
        btnCurrent = sender
        Try
            If IsNothing(btnCurrent) = False Then
                ' If the total row is selected, any navigation button just steps back one row onto
                ' the data.
                If Me.grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                Else
                    If btnCurrent.Name = Me.btnFirst.Name Then
                        If Me.grdAllRecords.Row >= 0 Then
                            grdAllRecords.Row = 0
                        End If
                    ElseIf btnCurrent.Name = Me.btnPrevious.Name Then
                        If grdAllRecords.Row > 0 Then
                            grdAllRecords.Row = grdAllRecords.Row - 1
                        End If
                    ElseIf btnCurrent.Name = Me.btnNext.Name Then
                        If Me.grdAllRecords.Row >= 0 Then
                            Me.grdAllRecords.Row = Me.grdAllRecords.Row + 1
                        End If
                    ElseIf btnCurrent.Name = Me.btnLast.Name Then
                        If Me.grdAllRecords.Row >= 0 Then
                            Me.grdAllRecords.Row = grdAllRecords.RowCount - 1
                        End If
                    Else
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler for both buttons that dispatches on the sender's name; the Condition strings
    ''' select FillModel's branch.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click
        Try
            Dim btnCurrent As Button
            btnCurrent = sender
            If btnCurrent.Name = btnSave.Name Then
                Me.Save("Save")

            ElseIf btnCurrent.Name = Me.btnDelete.Name Then
                Me.Delete("Delete")
            Else
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            Else
                ' Steps off the total row so that a data row stays selected.
                If Me.grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                Else
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Looks up the global control-list DataTable stored under the FrameControlList key and keeps
    ''' the rows whose Form Name equals the argument. Each Control Name is then mapped to its
    ''' Control Caption. With no match, an empty collection is returned. A repeated Control Name
    ''' adds its caption under the same key, as NameValueCollection.Add does.
    ''' </summary>
    Public Function GetFormSecurityControls(ByVal strFromName As String) As System.Collections.Specialized.NameValueCollection

        Try
            Dim dicControlList As Specialized.NameValueCollection = New Specialized.NameValueCollection
            Dim dvwControlList As DataView
            dvwControlList = Utility.Utility.GetFilterDataFromDataTable(DirectCast(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.FrameControlList.ToString), DataTable), "[Form Name] ='" & strFromName & "'", "")
            If dvwControlList.Count > 0 Then
                Dim intC As Integer
                For intC = 0 To dvwControlList.Count - 1
                    dicControlList.Add(dvwControlList.Item(intC)("Control Name").ToString, dvwControlList.Item(intC)("Control Caption").ToString)
                Next
                Return dicControlList
            End If
            Return dicControlList
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
