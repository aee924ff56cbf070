''' <summary>
''' Edits cut-piece discount bands in one editable grid. Each band has a serial number, a start and
''' end of range, and a discount. On load, the form reads the user's permitted controls, binds the
''' grid to the rows returned by CutPieceDiscountDAL.GetAll, and sets the buttons for Update mode;
''' Cancel repeats that reload. Update and Delete both call IsValidate, whose FillModel call
''' flattens the remaining grid rows into strCutPieceDiscountValues. That whole string goes to the
''' DAL in one call with the shop and user IDs, and the grid is then reloaded. Grid events reject
''' new rows with blanks or overlapping ranges, and reject edited values outside 0 to 99.99.
''' </summary>
Public Class frmCutPieceDiscount
    Implements IGeneral
    ''' <summary>
    ''' Holds the names of the controls this user may use, read in Load. ApplySecurity enables a
    ''' guarded button only when its name is present as a key, so Load must fill this before
    ''' ApplySecurity first runs.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Holds every non-deleted grid row as "serial,start,end,discount", with rows joined by "|".
    ''' FillModel rebuilds it and Update and Delete send it to the DAL, so it must be refreshed
    ''' after the last grid change.
    ''' </summary>
    Private strCutPieceDiscountValues As String

#Region " General Functions "

    ''' <summary>
    ''' Integer column positions used to index RootTable.Columns and row cells. The order must match
    ''' the column order of the table that GetAll returns, because RetrieveStructure builds the grid
    ''' columns from that table.
    ''' </summary>
    Public Enum EnumGridCutPieceDiscount
        SerialNo
        StartRange
        EndRange
        Discount
    End Enum

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' The decimal places follow gintAmountRound: 0 gives "###,###,##0", and 2 gives
            ' "###,###,##0.00", so 1234.5 shows as 1,234.50.
            Me.grdAllRecords.RootTable.Columns(EnumGridCutPieceDiscount.StartRange).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridCutPieceDiscount.StartRange).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            Me.grdAllRecords.RootTable.Columns(EnumGridCutPieceDiscount.EndRange).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridCutPieceDiscount.EndRange).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            Me.grdAllRecords.RootTable.Columns(EnumGridCutPieceDiscount.Discount).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridCutPieceDiscount.Discount).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, Me.grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Compares modes by their names and enables buttons by mode. Save, Update and Delete stay off
    ''' unless mobjControlList has their key. Exceptions are rethrown, so Load and Cancel report
    ''' them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode.ToString = Utility.Utility.EnumDataMode.AddNew.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                ' AddNew here turns all four navigation buttons off.
                SetNavigationButtons(Utility.Utility.EnumDataMode.AddNew)
                Me.grdAllRecords.Enabled = True
            ElseIf (Mode.ToString = Utility.Utility.EnumDataMode.FillModel.ToString) Then
                Me.btnNew.Enabled = False
                If (Me.mobjControlList.Item("btnSave") Is Nothing) Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = False
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Update.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                If (Me.mobjControlList.Item("btnUpdate") Is Nothing) Then
                    Me.btnUpdate.Enabled = False
                Else
                    Me.btnUpdate.Enabled = True
                End If
                If (Me.mobjControlList.Item("btnDelete") Is Nothing) Then
                    Me.btnDelete.Enabled = False
                Else
                    Me.btnDelete.Enabled = True
                End If
                Me.btnCancel.Enabled = True
                ' Update mode still passes AddNew, so First, Previous, Next and Last stay disabled
                ' while the grid is being edited.
                SetNavigationButtons(Utility.Utility.EnumDataMode.AddNew)
                Me.grdAllRecords.Enabled = True
            ElseIf Mode.ToString = Utility.Utility.EnumDataMode.Navigate.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
            End If
            ' Export and Print are only ever disabled here, never re-enabled, so a missing
            ' permission sticks for the life of the form.
            If (Me.mobjControlList.Item("btnExport") Is Nothing) Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If (Me.mobjControlList.Item("btnPrint") Is Nothing) Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Removes the current grid row and then writes the whole remaining set, not just the one row.
    ''' Returns False in every path, because no value is ever assigned.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            ' IsValidate also stops here on an empty grid with a message, so no deletion is
            ' attempted.
            If (Me.IsValidate(Utility.Utility.EnumDataMode.Update)) Then
                Dim result As DialogResult = DialogResult.Yes
                ' Button2 makes No the default answer, so pressing Enter does not delete.
                result = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If (result = DialogResult.Yes) Then
                    grdAllRecords.Delete()
                    grdAllRecords.Refresh()
                    ' Rebuilds the string after the row is gone. FillModel skips rows in the
                    ' Deleted state, so the removed band is left out of the set sent to the DAL.
                    FillModel()
                    Dim objDAL As New DAL.CutPieceDiscountDAL
                    Dim Result1 As Boolean = objDAL.Update(strCutPieceDiscountValues, gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.UserID)
                    ' If the DAL returns False, the row stays removed from the grid but the grid
                    ' is not reloaded.
                    If Result1 Then
                        GetAllRecords("After Update")
                    End If
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    End Sub

    ''' <summary>
    ''' Walks the bound DataTable in row order and writes its first four columns for each row. For
    ''' example, rows (1,0,10,5) and (2,10.01,20,7.5) give "1,0,10,5|2,10.01,20,7.5". An empty table
    ''' leaves the string empty.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            strCutPieceDiscountValues = ""
            Dim dtTemp As New DataTable
            ' Assumes the grid's data source is the DataTable bound by GetAllRecords.
            dtTemp = grdAllRecords.DataSource
            Dim drRow As DataRow
            For Each drRow In dtTemp.Rows
                If drRow.RowState = DataRowState.Deleted Then Continue For
                If strCutPieceDiscountValues.Trim.Length = 0 Then
                    strCutPieceDiscountValues = drRow(0).ToString & "," & drRow(1).ToString & "," & drRow(2).ToString & "," & drRow(3).ToString
                Else
                    strCutPieceDiscountValues = strCutPieceDiscountValues & "|" & drRow(0).ToString & "," & drRow(1).ToString & "," & drRow(2).ToString & "," & drRow(3).ToString
                End If
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Condition is passed straight to CutPieceDiscountDAL.GetAll. Update and Delete pass "After
    ''' Update"; Load and Cancel pass the default.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dtAllRecords As New DataTable
            Dim objDAL As New DAL.CutPieceDiscountDAL
            dtAllRecords = objDAL.GetAll(Condition)
            ' Binding a new table discards any unsaved grid edits, which is how Cancel restores
            ' the stored bands.
            grdAllRecords.DataSource = dtAllRecords
            grdAllRecords.RetrieveStructure()
            ' Runs after RetrieveStructure, which rebuilds the columns from the table, so formats
            ' and captions are reapplied on every reload.
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Mode argument is not used. The method checks that the grid has rows and then refreshes
    ''' strCutPieceDiscountValues. An exception shows its message and returns False by default.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If (Me.grdAllRecords.RecordCount = 0) Then
                ShowErrorMessage(GetMessageString("gMsgNoDataFoundInGrid"))
                Return False
            End If
            FillModel()
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' FillModel and AddNew disable the four navigation buttons and Update enables them. Any other
    ''' mode, including Navigate, leaves them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.Utility.EnumDataMode.FillModel Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf Mode = Utility.Utility.EnumDataMode.Update Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf Mode = Utility.Utility.EnumDataMode.AddNew Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            ' The confirmation prompt only appears for a non-empty grid, after FillModel has
            ' captured its rows.
            If (Me.IsValidate(Utility.Utility.EnumDataMode.Update)) Then
                Dim result As DialogResult = DialogResult.Yes
                ' Button1 makes Yes the default answer here, unlike Delete.
                result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If result = DialogResult.Yes Then
                    Dim objDAL As New DAL.CutPieceDiscountDAL
                    Dim Result1 As Boolean = objDAL.Update(strCutPieceDiscountValues, gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.UserID)
                    If Result1 Then
                        ' Reloads from the database so the grid shows what was stored. The success
                        ' message depends on the global gblnShowAfterUpdateMessages.
                        GetAllRecords("After Update")
                        If gblnShowAfterUpdateMessages = True Then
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


    ''' <summary>
    ''' Receives keys only because Load sets KeyPreview. Each shortcut runs only when its button is
    ''' enabled, so shortcuts follow the same permissions as the buttons. Ctrl+E is matched and does
    ''' nothing.
    ''' </summary>
    Private Sub frmCutPieceDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Comparison binds tighter than And, so this reads as Control held and key equals S.
            If e.Control And e.KeyCode = Windows.Forms.Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Windows.Forms.Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Windows.Forms.Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Windows.Forms.Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Windows.Forms.Keys.E Then
            ElseIf e.Control And e.KeyCode = Windows.Forms.Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmCutPieceDiscount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' Must come before ApplySecurity, which reads this collection.
            Me.mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            GetAllRecords()
            ' Opens straight into Update mode, so the grid is editable as soon as the form loads.
            ApplySecurity(Utility.Utility.EnumDataMode.Update)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmCutPieceDiscount_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' One handler for the six action buttons. It dispatches on the sender's Name, so a renamed
    ''' button still needs a matching branch here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnSave.Click, btnNew.Click, btnUpdate.Click
        Try
            Dim btnTemp As Windows.Forms.Button = DirectCast(sender, System.Windows.Forms.Button)
            If btnTemp.Name = Me.btnNew.Name Then
                ReSetControls()
            ElseIf btnTemp.Name = Me.btnSave.Name Then
                Save()
            ElseIf btnTemp.Name = Me.btnUpdate.Name Then
                Update()
            ElseIf btnTemp.Name = Me.btnDelete.Name Then
                Delete()
            ElseIf btnTemp.Name = Me.btnCancel.Name Then
                ' Rebinds from the database and resets the buttons, discarding grid changes that
                ' were not sent.
                GetAllRecords()
                ApplySecurity(Utility.Utility.EnumDataMode.Update)
            ElseIf btnTemp.Name = Me.btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row by index. Any exception, such as an out-of-range position, is
    ''' swallowed silently.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnFirst.Click, btnNext.Click, btnPrevious.Click
        Try
            Dim btnTemp As Windows.Forms.Button = DirectCast(sender, System.Windows.Forms.Button)
            If btnTemp.Name = Me.btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnTemp.Name = Me.btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnTemp.Name = Me.btnNext.Name Then
                ' Next does not check the upper bound before incrementing.
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnTemp.Name = Me.btnLast.Name Then
                ' On an empty grid this sets Row to -1.
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs before a new grid row is committed, and setting e.Cancel keeps the row out of the
    ''' table.
    ''' </summary>
    Private Sub grdAllRecords_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grdAllRecords.AddingRecord
        ' Cancelling for a blank cell does not stop the method, so the overlap loop still runs and
        ' can show its message for the same row.
        If grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.SerialNo).Text.Trim = "" Or grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.StartRange).Text.Trim = "" Or grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.EndRange).Text.Trim = "" Or grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.Discount).Text.Trim = "" Then
            e.Cancel = True
        End If
        For Each grdRow As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows
            ' A new band overlaps an existing row when its start or its end lies inside that row's
            ' range, bounds included, or when it covers that row's whole range. With an existing
            ' 10–20 band, 15–30 is rejected because 15 falls in 10–20, 20–25 because 20 equals
            ' the end, and 5–25 because it covers 10–20. Val turns blank or non-numeric text
            ' into 0.
            If (Val(grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.StartRange).Text) >= Val(grdRow.Cells(EnumGridCutPieceDiscount.StartRange).Value) And Val(grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.StartRange).Text) <= Val(grdRow.Cells(EnumGridCutPieceDiscount.EndRange).Value)) _
                Or (Val(grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.EndRange).Text) >= Val(grdRow.Cells(EnumGridCutPieceDiscount.StartRange).Value) And Val(grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.EndRange).Text) <= Val(grdRow.Cells(EnumGridCutPieceDiscount.EndRange).Value)) _
                Or (Val(grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.StartRange).Text) <= Val(grdRow.Cells(EnumGridCutPieceDiscount.StartRange).Value) And Val(grdAllRecords.GetRow.Cells(EnumGridCutPieceDiscount.EndRange).Text) >= Val(grdRow.Cells(EnumGridCutPieceDiscount.EndRange).Value)) Then
                ShowErrorMessage(GetMessageString("gMsgOverlapingRange"))
                e.Cancel = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Start, end and discount each accept only numbers from 0 to 99.99. An entry of 100 or -1 is
    ''' reverted to the cell's previous value, while 99.99 is kept. Non-numeric text skips these
    ''' checks because IsNumeric fails.
    ''' </summary>
    Private Sub grdAllRecords_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAllRecords.UpdatingCell
        If e.Column.Index = EnumGridCutPieceDiscount.StartRange AndAlso IsNumeric(e.Value) AndAlso (e.Value < 0 Or e.Value > 99.99) Then
            ' The message shown uses the overlap message key even though the check is a range
            ' check.
            ShowErrorMessage(GetMessageString("gMsgOverlapingRange"))
            e.Value = e.InitialValue
        End If
        If e.Column.Index = EnumGridCutPieceDiscount.EndRange AndAlso IsNumeric(e.Value) AndAlso (e.Value < 0 Or e.Value > 99.99) Then
            ShowErrorMessage(GetMessageString("gMsgOverlapingRange"))
            e.Value = e.InitialValue
        End If
        If e.Column.Index = EnumGridCutPieceDiscount.Discount AndAlso IsNumeric(e.Value) AndAlso (e.Value < 0 Or e.Value > 99.99) Then
            ShowErrorMessage(GetMessageString("gMsgOverlapingRange"))
            e.Value = e.InitialValue
        End If


    End Sub
End Class
