' Records stock transfers from a warehouse into the user's current shop, with an entry tab of
' product lines (warehouse qty, shop qty, transfer qty, rate, total) and a records tab listing
' saved transfers. Lines enter the detail grid one product at a time through the product code
' control or in bulk through the criteria loader, and quantities are edited in the grid. Save,
' Update and Delete all pass through IsValidate, which always calls FillModel to rebuild mobjModel
' from the form and grid before the DAL is called. ShowDetail loads the selected listed transfer
' and switches to update mode, while ReSetControls clears everything back to add mode. The fields
' Mode, intPkId, strDeletedIds, mobjModel and mobjControlList carry state between these steps.
Imports Janus.Windows.GridEX
Imports Model
Imports DAL
Imports Utility
Public Class frmWarehouseTransfer
    Implements IGeneral, IReportsInterface
#Region "Interface Methods Implementation"
    ''' <summary>
    ''' Security list loaded once in Load from GetFormSecurityControls; a key that is present
    ''' enables the matching button or right, and a missing key (Nothing) disables it. ApplySecurity
    ''' and the report parameters both read it, so it must be filled before ReSetControls first
    ''' runs.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Formats the records grid after each rebind; RetrieveStructure rebuilds the columns, so this
    ''' must run after it every time. Columns are addressed by position through EnumGridAll, so
    ''' their order must match what GetAll returns.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try
            'Apply grid caption as per Companies Dictionary
            ApplyGridCaptions(Me.Name, "grdAllRecord", grdAllRecord, "")
            With grdAllRecord.RootTable
                ' ShopID and TransferID are hidden but still read by ShowDetail and by the
                ' row-locating loops in Save and Update.
                .Columns(EnumGridAll.ShopID).Visible = False
                .Columns(EnumGridAll.ShopID).FormatString = ""
                .Columns(EnumGridAll.TransferID).Visible = False
                .Columns(EnumGridAll.TransferID).FormatString = ""
                .Columns(EnumGridAll.Shop).Width = 160
                .Columns(EnumGridAll.TransferDate).Width = 160
                ' Appends a 12-hour time with seconds and AM/PM to the configured display date
                ' format, because FillModel stores the server's time of day with each transfer
                ' date.
                .Columns(EnumGridAll.TransferDate).FormatString = Utility.gstrDisplayDateFormat & " hh:mm:ss tt"
                .Columns(EnumGridAll.TransferNo).Width = 80
                .Columns(EnumGridAll.TransferNo).FormatString = ""
                .Columns(EnumGridAll.Qty).Width = 80
                .Columns(EnumGridAll.Qty).FormatString = ""
                .Columns(EnumGridAll.Value).Width = 100
                .Columns(EnumGridAll.Value).FormatString = ""
                .Columns(EnumGridAll.Comments).Width = 200
                ' The total row appears as an extra grid row; ShowDetail steps back off it instead
                ' of loading it as a transfer.
                .TotalRow = InheritableBoolean.True
                .TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Enables the command buttons for the given mode and the user's rights. Modes are compared by
    ''' their enum names. Errors are rethrown to the caller instead of being shown here.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            ' Navigation starts disabled; only the update and after-update branches turn it back
            ' on, so BrowseOnly and unknown modes leave it off.
            SetNavigationButtons(EnumDataMode.GotToAddMode)
            ''''''''''''''''''''''''''''
            If Mode.ToString = EnumDataMode.BrowseOnly.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

            ElseIf Mode.ToString = EnumDataMode.GotToAddMode.ToString Then
                btnNew.Enabled = False
                If mobjControlList("btnSave") Is Nothing Then btnSave.Enabled = False Else btnSave.Enabled = True
                ' In add mode FillModel sets no WarehouseTransferID, and that ID is what the
                ' report receives as @TransferId, so printing is held off until a saved transfer
                ' is loaded.
                grpPrint.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(EnumDataMode.GotToAddMode)
                ' Add mode always brings the entry tab forward.
                Me.TabTransfer.SelectedTab = TabPgTransfer

            ElseIf Mode.ToString = EnumDataMode.GoToUpdateMode.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnCancel.Enabled = False
                grpPrint.Enabled = True
                ' Update and Delete are enabled only if the security list holds their keys, even
                ' in update mode.
                If mobjControlList("btnUpdate") Is Nothing Then btnUpdate.Enabled = False Else btnUpdate.Enabled = True
                If mobjControlList("btnDelete") Is Nothing Then btnDelete.Enabled = False Else btnDelete.Enabled = True
                SetNavigationButtons(EnumDataMode.GoToUpdateMode)
                If mobjControlList("btnPrint") Is Nothing Then Me.UiCtrlGridBarRecord.btnPrint.Enabled = False Else Me.UiCtrlGridBarRecord.btnPrint.Enabled = True
                If mobjControlList("btnExport") Is Nothing Then Me.UiCtrlGridBarRecord.btnExport.Enabled = False Else Me.UiCtrlGridBarRecord.btnExport.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.GoAfterUpdate.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.GoToUpdateMode)
            End If

            ''''''''''''''''''''''''''''''''''''
            If mobjControlList("btnExport") Is Nothing Then Me.UiCtrlGridBarRecord.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then Me.UiCtrlGridBarRecord.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record when called from the Records tab, runs the back-end check, asks for
    ''' confirmation, deletes through the DAL, then reloads the list and the detail.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete
        Try
            ' Set before validation so FillModel takes its update branch and fills
            ' WarehouseTransferID from intPkId.
            Mode = EnumDataMode.GoToUpdateMode
            ' On the Records tab, the selected transfer is loaded before the delete, so the
            ' delete acts on the stored record of that transfer.
            If TabTransfer.SelectedIndex = 1 Then
                ' ShowDetail normally returns early while the Records tab is selected; the
                ' "ButtonClick" condition makes it load the record anyway.
                ShowDetail("ButtonClick")
            End If
            If IsValidate(EnumDataMode.GoToUpdateMode, "BackEndValidation") Then
                Dim intSelectedRecord As Integer
                Dim dlgConfirm As DialogResult = DialogResult.Yes
                ' Button2 as the default makes Enter answer No.
                dlgConfirm = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If dlgConfirm = DialogResult.Yes Then
                    Dim objDAL As New DAL.WarehouseTransferDAL
                    If objDAL.Deleted(mobjModel) = True Then
                        ' Clamps the previous detail-grid row to the rebuilt grid. Example: row 5
                        ' was selected and the new grid has 4 rows (0 to 3), so row 3 is selected;
                        ' with an empty grid the limit is -1 and no row is set.
                        intSelectedRecord = Me.grdDtlRecord.Row
                        GetAllRecords()
                        ShowDetail()
                        If intSelectedRecord > Me.grdDtlRecord.RowCount - 1 Then intSelectedRecord = Me.grdDtlRecord.RowCount - 1
                        If intSelectedRecord >= 0 Then
                            Me.grdDtlRecord.Row = intSelectedRecord
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Focus moves to comments before the message, as in Save and Update.
            Me.txtComments.Focus()
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Left empty; IGeneral requires it.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
    End Sub

    ''' <summary>
    ''' Rebuilds mobjModel from scratch on each call, so any detail list from an earlier call is
    ''' dropped. In add mode the number comes from the DAL; otherwise the number is read from the
    ''' label and the ID from intPkId. The field Mode decides the branch, not the Mode argument of
    ''' IsValidate.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
        Try
            ' Server time, not the local clock, supplies the time of day for the transfer date.
            Dim strTodaysTime As Date = DAL.CBOCollectionDAL.GetServerDateTime
            mobjModel = New Model.WarehouseTransfer
            With mobjModel
                If Mode = EnumDataMode.GotToAddMode Then
                    .WarehouseTransferNo = DAL.WarehouseTransferDAL.GetTransferNo
                Else
                    .WarehouseTransferNo = Convert.ToInt32(Me.lblTransferNo.Text)
                    .WarehouseTransferID = intPkId
                End If
                ' Joins the picker's date with the server's time. Example: any picked date plus
                ' server time 03:15:42 PM gives that date at 03:15:42 PM. The value goes through a
                ' culture-formatted string, so the current culture must parse what it writes.
                .WarehouseTransferDate = CType(CType(Me.dtpTransferDate.Value.Date, String) & " " & Format(strTodaysTime, "hh:mm:ss tt"), Date)
                .Comments = Me.txtComments.Text
                .ShopID = gObjUserInfo.ShopInfo.ShopID
                ' Carries the ids removed through the grid's delete button; FillModelDetail may
                ' append more for zeroed lines.
                If Mode = EnumDataMode.GoToUpdateMode And strDeletedIds <> "" Then .DeletedIDs = strDeletedIds
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.UserID = gObjUserInfo.UserID
                Dim dtData As DataTable
                ' The detail grid is always bound to a DataTable here, since ReSetControls rebinds
                ' one through GetDetailRecords after clearing it.
                dtData = CType(Me.grdDtlRecord.DataSource, DataTable)
                ' In add mode every line is sent as "Add"; deleted rows were already dropped by
                ' AcceptChanges in ColumnButtonClick.
                If Mode = EnumDataMode.GotToAddMode Then
                    FillModelDetail(mobjModel, dtData, "Add")
                Else
                    ' In update mode only changed rows are sent: modified ones as "Edit", new ones
                    ' as "Add". GetChanges returns Nothing when no row has that state, hence the
                    ' Nothing checks. Unchanged lines are not sent at all.
                    Dim dtModified As DataTable = dtData.GetChanges(DataRowState.Modified)
                    Dim dtAdded As DataTable = dtData.GetChanges(DataRowState.Added)
                    If Not dtModified Is Nothing AndAlso dtModified.Rows.Count <> 0 Then
                        FillModelDetail(mobjModel, dtModified, "Edit")
                    End If
                    If Not dtAdded Is Nothing AndAlso dtAdded.Rows.Count <> 0 Then
                        FillModelDetail(mobjModel, dtAdded, "Add")
                    End If
                End If
            End With

        Catch ex As Exception
            ' Rethrown so the caller shows the message; IsValidate then returns False.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the records grid for the current shop. The date range is added only when neither
    ''' View All nor All Dates is checked.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
        Dim strCondition As String = ""
        Try
            Dim dtData As DataTable
            strCondition = " Where (wt.shop_id='" & gObjUserInfo.ShopInfo.ShopID & "')"

            If Not chkViewAll.Checked AndAlso Not chkAllDates.Checked Then
                ' Covers whole days from the first picker to the end picker. Example: both pickers
                ' on the same day yield that day from "12:00 AM" to "11:59:59 PM", so every
                ' transfer on that day is listed.
                strCondition += " And wt.warehouse_transfer_date >= '" & dtpFirst.Value.Date.ToString("yyyy-MM-dd") + " 12:00 AM" & "' And wt.warehouse_transfer_date <= '" & dtpEnd.Value.Date.ToString("yyyy-MM-dd") + " 11:59:59 PM" & "'"
            End If

            Dim objDAL As New DAL.WarehouseTransferDAL
            dtData = objDAL.GetAll(strCondition)
            Me.grdAllRecord.DataSource = dtData
            ' RetrieveStructure recreates the columns from the new table, which clears earlier
            ' formatting; ApplyGridSettings then reapplies it.
            Me.grdAllRecord.RetrieveStructure()
            ApplyGridSettings()
            ' Leaves the last row selected; Save and Update then move to the saved transfer by its
            ' ID.
            If Me.grdAllRecord.RowCount > 0 Then Me.grdAllRecord.MoveLast()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Front-end checks apply only in add and update modes: a shop must be selected, at least one
    ''' line must exist, and the summed transfer quantity must be neither zero nor negative.
    ''' FillModel then always runs, so every successful call leaves mobjModel current. With
    ''' "BackEndValidation" the DAL's verdict is returned. Any error is shown and yields False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            If Mode = EnumDataMode.GotToAddMode Or Mode = EnumDataMode.GoToUpdateMode Then
                If gObjUserInfo.ShopInfo.ShopID = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgShopSelectionValidation"))
                    Return False
                ElseIf grdDtlRecord.RecordCount = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgOneRecordValidation"))
                    Me.uiCtrlProductCode.txtProductCode.Focus()
                    Return False
                ElseIf CInt(Val(grdDtlRecord.GetTotalRow().Cells(EnumDtlGrid.Qty).Text)) = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgQtyZeroValidation"))
                    grdDtlRecord.Focus()
                    grdDtlRecord.Row = 0
                    grdDtlRecord.Col = EnumDtlGrid.Qty
                    Return False
                ElseIf CInt(Val(grdDtlRecord.GetTotalRow().Cells(EnumDtlGrid.Qty).Text)) < 0 Then
                    ShowInformationMessage(GetMessageString("gMsgQtyMustGreaterThanZero"))
                    grdDtlRecord.Focus()
                    grdDtlRecord.Row = 0
                    grdDtlRecord.Col = EnumDtlGrid.Qty
                    Return False
                End If
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            FillModel()
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            If Condition = "BackEndValidation" Then
                Dim objDAL As New DAL.WarehouseTransferDAL
                Return objDAL.IsValidateForEditDelete(mobjModel)
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the form to add mode, clearing the loaded ID, the pending deleted ids, the header
    ''' fields and the product code control, then rebinds the detail grid, applies add-mode security
    ''' and shows the entry tab.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try

            Mode = EnumDataMode.GotToAddMode
            intPkId = 0
            strDeletedIds = String.Empty
            ' Unbinding first makes GetDetailRecords see an empty grid, so it skips the duplicate
            ' check and binds a new table instead of importing into the old one.
            Me.grdDtlRecord.DataSource = Nothing
            Me.txtComments.Text = String.Empty
            Me.lblTransferNo.Text = String.Empty
            Me.dtpTransferDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
            ''''
            With Me.uiCtrlProductCode
                .Text = String.Empty
                .ProductCode = String.Empty
                .ProductID = 0
                .SizeID = 0
                .CombinitionID = 0
                .ProductItemID = 0
                .EditMask = GetProductCodeMask(False)
            End With


            Me.gboxProduct.Enabled = True
            dtpTransferDate.Focus()
            ' Runs with ProductItemID cleared to 0, so the grid is bound to whatever the DAL
            ' returns for item 0 and gets its detail settings.
            GetDetailRecords()
            ApplySecurity(Mode)
            If Me.TabTransfer.SelectedIndex <> 0 Then
                Me.TabTransfer.SelectTab(0)
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Validates in add mode without the back-end check, optionally confirms, adds through the DAL,
    ''' reselects the new transfer in the list, then clears the form for the next entry.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save
        Try
            If IsValidate(EnumDataMode.GotToAddMode) Then
                Dim dlgConfirm As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    dlgConfirm = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If dlgConfirm = DialogResult.Yes Then
                    Dim objDAL As New DAL.WarehouseTransferDAL
                    If objDAL.Add(mobjModel) = True Then
                        Me.GetAllRecords()
                        Dim sint_Index As Int16 = 0
                        While sint_Index <= Me.grdAllRecord.RowCount - 1
                            ' Matches the TransferID column against the ID held on mobjModel after
                            ' Add; if no row matches, the last row stays selected.
                            If grdAllRecord.GetRow(sint_Index).Cells(EnumGridAll.TransferID).Value = mobjModel.WarehouseTransferID Then
                                grdAllRecord.Row = sint_Index
                                Exit While
                            End If
                            sint_Index += 1
                        End While
                        ' ShowDetail loads the saved transfer and ReSetControls then returns to
                        ' add mode, which leaves the records list positioned on the saved
                        ' transfer.
                        ShowDetail()
                        ReSetControls(0)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Both branches show the message and focus comments; only the order differs.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then

                ShowErrorMessage(ex.Message)
                Me.txtComments.Focus()
            Else
                Me.txtComments.Focus()
                ShowErrorMessage(ex.Message)
            End If

        End Try
    End Function

    ''' <summary>
    ''' This form adds no extra report criteria.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
        Return String.Empty
    End Function
    ''' <summary>
    ''' Builds the report path and parameters from mobjModel and configuration and stores them in
    ''' the shared application hashtable for rptViewer to read. mobjModel must be filled first, as
    ''' btnPrintTransfer_Click does.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim htReportPapameters As New Hashtable
            htReportPapameters.Add("ReportPath", "\Shop Activiites\crptWarehouseTransfer.rpt")
            ' Case-insensitive check: a setting of "true" or "TRUE" gives 0, and anything else
            ' gives 1.
            htReportPapameters.Add("@Flag", IIf(UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))
            htReportPapameters.Add("@TransferId", mobjModel.WarehouseTransferID)
            htReportPapameters.Add("@ShopID", mobjModel.ShopID)
            htReportPapameters.Add("blnEnablePointInQty", gintQtyRound)
            ' Convert.ToBoolean accepts "True" or "False" in any case; other text throws and is
            ' shown by the catch, and the parameters are then not stored.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then htReportPapameters.Add("ShowHeader", True) Else htReportPapameters.Add("ShowHeader", False)
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then htReportPapameters.Add("ShowAddress", True) Else htReportPapameters.Add("ShowAddress", False)
            htReportPapameters.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            htReportPapameters.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            ' Rights go to the viewer as the strings "True" or "False", following the security
            ' list.
            If mobjControlList("btnPrint") Is Nothing Then
                htReportPapameters.Add("PrintRights", "False")
            Else
                htReportPapameters.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                htReportPapameters.Add("ExportRights", "False")
            Else
                htReportPapameters.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportPapameterHashTable, htReportPapameters)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages
        btnPrintTransfer.ImageList = gobjMyBigImageListForOperationBar
        btnPrintTransfer.ImageKey = "Print"
        btnCriteriaLoader.ImageList = gobjMyImageListForOperationBar
        btnCriteriaLoader.ImageKey = "OpenPopUP"
        btnExecute.ImageList = gobjMyImageListForOperationBar
        btnExecute.ImageKey = "Eexecute"
        btnCancelSearch.ImageList = gobjMyImageListForOperationBar
        btnCancelSearch.ImageKey = "Exit"
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Only add mode (all disabled) and update mode (all enabled) change the navigation buttons;
    ''' other modes leave them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.GotToAddMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.GoToUpdateMode Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works like Delete but does not set Mode itself; it relies on ShowDetail having put the form
    ''' in update mode, and FillModel reads that field.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update
        Try

            If Me.TabTransfer.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If
            If IsValidate(EnumDataMode.GoToUpdateMode, "BackEndValidation") Then

                Dim dlgConfirm As DialogResult = DialogResult.Yes
                dlgConfirm = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If dlgConfirm = DialogResult.Yes Then
                    Dim objDAL As New DAL.WarehouseTransferDAL
                    ' After a successful update, reloads the list, reselects the transfer by ID
                    ' and reloads its lines, so the detail table starts with no pending changes.
                    If objDAL.Update(mobjModel) = True Then
                        Me.GetAllRecords()
                        Dim sint_Index As Int16 = 0
                        While sint_Index <= Me.grdAllRecord.RowCount - 1
                            If grdAllRecord.GetRow(sint_Index).Cells(EnumGridAll.TransferID).Value = mobjModel.WarehouseTransferID Then
                                grdAllRecord.Row = sint_Index
                                Exit While
                            End If
                            sint_Index += 1
                        End While
                        ShowDetail()
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If


        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                ''''
                Me.txtComments.Focus()
            Else
                Me.txtComments.Focus()
                ShowErrorMessage(ex.Message)
            End If
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Only hides the criteria panel; the grid is left unchanged.
    ''' </summary>
    Private Sub btnCancelSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelSearch.Click
        Try
            Me.grpSearchLoader.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the product selection control and makes sure one line item is selected before the
    ''' panel appears.
    ''' </summary>
    Private Sub btnCriteriaLoader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCriteriaLoader.Click
        Try
            With Me.ctrlProductSelection
                .ConfigureControl()
                .lstLineItems.ListItem.SelectedIndex = 0
            End With
            Me.grpSearchLoader.Visible = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the detail grid with every line matching the chosen criteria for the current shop.
    ''' Finally closes the progress bar on every path, including the early exit, which also closes
    ''' it.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Try
            grpSearchLoader.Visible = False

            ShowProgressBar("Loading Data.......", Me)

            ' Lets the progress bar paint before the blocking query.
            System.Windows.Forms.Application.DoEvents()

            ' Falls back to the first line item so WhereString always has a selection.
            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                Me.ctrlProductSelection.lstLineItems.ListItem.SelectedIndex = 0
            End If

            System.Windows.Forms.Application.DoEvents()

            Dim oldCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.WaitCursor

            System.Windows.Forms.Application.DoEvents()

            System.Windows.Forms.Application.DoEvents()

            Dim dtData As DataTable = New DAL.WarehouseTransferDAL().GetDetail(gObjUserInfo.ShopInfo.ShopID, Me.ctrlProductSelection.WhereString)

            ' With no matches the current lines are kept.
            If dtData.Rows.Count = 0 Then
                ShowInformationMessage("No data found")
                EndProgressBar(Me)
                Exit Sub
            End If
            ' The new table replaces all existing lines, including any entered but unsaved ones.
            grdDtlRecord.DataSource = Nothing
            grdDtlRecord.DataSource = dtData
            grdDtlRecord.RetrieveStructure()


            ApplyDetailGridSettings()

            oldCursor = System.Windows.Forms.Cursors.Arrow
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the four navigation buttons and told apart by name. Previous and Next stop at the
    ''' ends: on the last of 4 rows (index 3), Next tests 3 &lt; 3 and stays put. ShowDetail then
    ''' loads the row, but returns early while the Records tab is selected, so there only the
    ''' selection moves.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click, btnPrevious.Click, btnLast.Click, btnFirst.Click
        Try
            Dim btnNavigationButton As Button
            btnNavigationButton = CType(sender, Button)
            If btnNavigationButton.Name = btnFirst.Name Then
                Me.grdAllRecord.Row = 0
            ElseIf btnNavigationButton.Name = btnPrevious.Name Then
                If Me.grdAllRecord.Row > 0 Then
                    Me.grdAllRecord.Row = Me.grdAllRecord.Row - 1
                End If
            ElseIf btnNavigationButton.Name = btnNext.Name Then
                If Me.grdAllRecord.Row < Me.grdAllRecord.RowCount - 1 Then
                    Me.grdAllRecord.Row = Me.grdAllRecord.Row + 1
                End If
            ElseIf btnNavigationButton.Name = btnLast.Name Then
                Me.grdAllRecord.Row = Me.grdAllRecord.RowCount - 1
            End If
            ShowDetail()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for the command buttons. Update and Delete do nothing when the list is empty.
    ''' Cancel reloads the current listed transfer through ShowDetail, discarding edits, or resets
    ''' to add mode if the list is empty.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btnButton As Button
            btnButton = CType(sender, Button)
            ''''''''''''''''''''''''''''''''''''
            If btnButton.Name = btnNew.Name Then
                Me.ReSetControls()
            ElseIf btnButton.Name = btnSave.Name Then
                Me.Save()
            ElseIf btnButton.Name = btnUpdate.Name Then
                If Me.grdAllRecord.RecordCount = 0 Then Exit Sub
                Me.Update()
            ElseIf btnButton.Name = btnDelete.Name Then
                If Me.grdAllRecord.RecordCount = 0 Then Exit Sub
                Me.Delete()
            ElseIf btnButton.Name = btnCancel.Name Then
                ShowDetail()
            ElseIf btnButton.Name = btnExit.Name Then
                Me.Close()
            End If
            ''''''''''''''''''''''''''''''''''''''''''
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Needs at least one line. FillModel refreshes mobjModel so the report parameters use the
    ''' current ID and shop.
    ''' </summary>
    Private Sub btnPrintTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintTransfer.Click
        Try
            If grdDtlRecord.RowCount <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If
            FillModel()
            FunAddReportPramaters()
            Dim frmNew As New rptViewer
            frmNew.Text = Me.Text
            frmNew.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Disables the date pickers while All Dates is checked and reloads the list either way.
    ''' </summary>
    Private Sub chkAllDates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllDates.CheckedChanged
        Try
            If Me.chkAllDates.Checked Then
                dtpFirst.Enabled = False
                dtpEnd.Enabled = False
            Else
                dtpFirst.Enabled = True
                dtpEnd.Enabled = True
            End If
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkHoldProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHoldProduct.CheckedChanged
        Try
            ' Mirrors the checkbox onto the product code control.
            Me.uiCtrlProductCode.AllowHold = Me.chkHoldProduct.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkKeepFocus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepFocus.CheckedChanged
        Try
            ' Focus moves to the product code control before KeepFocus is turned on.
            If Me.chkKeepFocus.Checked = True Then Me.uiCtrlProductCode.Focus()
            Me.uiCtrlProductCode.KeepFocus = Me.chkKeepFocus.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Product name follows the checkbox. Size and color follow it only when product_code_only is
    ''' exactly "False"; this compare is case-sensitive, unlike the report flag, so "false" keeps
    ''' them hidden.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.ProductName).Visible = chkProductDetail.Checked
            If (GetSystemConfigurationValue("product_code_only") = "False") Then
                Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = chkProductDetail.Checked
                Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = chkProductDetail.Checked

            Else
                Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = False
                Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = False

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turning View All on also checks All Dates, whose own handler reloads when its state changes;
    ''' turning it off leaves All Dates checked.
    ''' </summary>
    Private Sub chkViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewAll.CheckedChanged
        Try
            If Me.chkViewAll.Checked Then Me.chkAllDates.Checked = True
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads when either picker loses focus, but only when start is on or before end; an inverted
    ''' range keeps the old list.
    ''' </summary>
    Private Sub dtpFirst_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFirst.LostFocus, dtpEnd.LostFocus
        Try
            If Me.dtpFirst.Value.Date <= Me.dtpEnd.Value.Date Then GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A shop must be chosen before transfers can be entered; if none is, the parent's shop
    ''' dropdown is shown and focused. The cast assumes the MDI parent is MDIParent1.
    ''' </summary>
    Private Sub frmWarehouseTransfer_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(True)
            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
                CType(MdiParent, MDIParent1).ddlShop.Visible = True
                CType(MdiParent, MDIParent1).ddlShop.Focus()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts act only when the matching button is enabled, so mode and rights apply to them as
    ''' well. A form-level KeyDown sees keys typed in child controls only when the form's KeyPreview
    ''' is on.
    ''' </summary>
    Private Sub frmWarehouseTransfer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Me.Save()
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Me.Update()
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Me.Delete()
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then Me.ReSetControls()
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                ' Ctrl+E returns to the entry tab while Cancel is enabled, that is, in add mode.
                If btnCancel.Enabled = True Then
                    Me.TabTransfer.SelectedTab = TabPgTransfer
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
    ''' Order matters: the security list must exist before ReSetControls calls ApplySecurity, and
    ''' the detail grid is bound by ReSetControls before setting chkProductDetail fires its handler
    ''' on the grid's columns.
    ''' </summary>
    Private Sub frmWarehouseTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            ReSetControls()

            dtpFirst.Value = DAL.CBOCollectionDAL.GetServerDateTime
            dtpEnd.Value = DAL.CBOCollectionDAL.GetServerDateTime
            ' The configuration string is converted to Boolean implicitly.
            chkProductDetail.Checked = GetSystemConfigurationValue("Product_Detail")
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the entry tab before ShowDetail, which would otherwise return early while the
    ''' Records tab is selected.
    ''' </summary>
    Private Sub grdAllRecord_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecord.DoubleClick
        Try
            Me.TabTransfer.SelectedIndex = 0
            ShowDetail()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub grdAllRecord_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdAllRecord.KeyDown
        ' Enter opens the selected transfer the same way a double-click does.
        If e.KeyCode = Keys.Enter Then
            Try
                Me.TabTransfer.SelectedIndex = 0
                ShowDetail()
            Catch ex As Exception
                ShowErrorMessage(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Keeps Total equal to Qty × Rate when Qty is edited. Example: qty 4 at rate 12.5 sets Total
    ''' to 50. Data exceptions are ignored here.
    ''' </summary>
    Private Sub grdDtlRecord_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecord.CellUpdated
        Try
            Dim intAmountIndex As Integer = EnumDtlGrid.Total
            If e.Column.Index = EnumDtlGrid.Qty Then
                With Me.grdDtlRecord
                    .SetValue(intAmountIndex, Convert.ToDouble(.GetValue(EnumDtlGrid.Qty)) * Convert.ToDouble(.GetValue(EnumDtlGrid.ProductRate)))
                End With
            End If


        Catch exData As System.Data.DataException

            'Handle data errors
        Catch ex As Exception
            ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the Delete button column. In update mode a stored line (detail ID not 0) adds its ID
    ''' to strDeletedIds, so "15" then becomes "15,22". In add mode AcceptChanges removes the row
    ''' outright; in update mode it stays marked Deleted, and FillModelDetail skips it.
    ''' </summary>
    Private Sub grdDtlRecord_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecord.ColumnButtonClick
        Try
            ' The grid allows deletion only for this call; Finally turns it off again even on
            ' error.
            Me.grdDtlRecord.AllowDelete = InheritableBoolean.True
            If Mode = EnumDataMode.GoToUpdateMode And Convert.ToInt32(Me.grdDtlRecord.GetValue(EnumDtlGrid.TransferDetailID)) <> 0 Then
                If strDeletedIds = String.Empty Then
                    strDeletedIds = Me.grdDtlRecord.GetValue(EnumDtlGrid.TransferDetailID).ToString()
                Else
                    strDeletedIds = strDeletedIds & "," & Me.grdDtlRecord.GetValue(EnumDtlGrid.TransferDetailID).ToString()
                End If
            End If
            Me.grdDtlRecord.Delete()
            Dim dtData As DataTable
            dtData = CType(Me.grdDtlRecord.DataSource, DataTable)
            If Mode = EnumDataMode.GotToAddMode Then
                dtData.AcceptChanges()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.grdDtlRecord.AllowDelete = InheritableBoolean.False
        End Try
    End Sub
    ''' <summary>
    ''' Checks an edited quantity before it is committed. DBNull reverts to the old value without
    ''' cancelling. A single space or non-numeric text reverts and cancels. A value above the
    ''' warehouse quantity is refused: with WH Qty 10, entering 12 is refused and 10 is accepted.
    ''' Negative values pass here and are caught only by IsValidate's total check.
    ''' </summary>
    Private Sub grdDtlRecord_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdDtlRecord.UpdatingCell
        Try
            Dim intQtyIndex As Integer = EnumDtlGrid.Qty
            Dim intWhQtyIndex As Integer = EnumDtlGrid.WHQty
            If IsDBNull(e.Value) Then
                e.Value = e.InitialValue
            ElseIf e.Value.ToString = " " Then
                e.Value = e.InitialValue
                e.Cancel = True
            ElseIf Not IsNumeric(e.Value) Then
                e.Value = e.InitialValue
                e.Cancel = True
            End If
            With Me.grdDtlRecord
                If e.Value > .GetValue(intWhQtyIndex) Then
                    ShowValidationMessage(GetMessageString("gMsgQtyMustLessEqlToWarehouse"))
                    e.Value = e.InitialValue
                    e.Cancel = True
                End If
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the product code control when a product is chosen; adds or increments its line.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        Try
            GetDetailRecords()
            If Not chkKeepFocus.Checked Then Me.chkHoldProduct.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Screen Specific Methods & Functions"
    ''' <summary>
    ''' Detail grid column positions, used for both grid columns and DataRow items, so the DAL's
    ''' column order must match. Delete is the unbound button column that ApplyDetailGridSettings
    ''' appends last. FillModelDetail and GetDetailRecords also read columns by name ("Product Item
    ''' ID", "Transfer Qty" and so on), so names and order must both hold.
    ''' </summary>
    Private Enum EnumDtlGrid
        'KeyField
        TransferDetailID

        ProductItemID
        ProductCode
        ProductName
        Size
        Color
        ProductRate
        'GridField
        WHQty
        ShopQty
        Qty
        Total

        'UnboundField
        [Delete]
    End Enum
    ''' <summary>
    ''' Records grid column positions; they must follow GetAll's column order.
    ''' </summary>
    Private Enum EnumGridAll
        ShopID
        Shop
        TransferID
        TransferDate
        TransferNo
        Qty
        Value
        Comments
    End Enum
    ''' <summary>
    ''' Adds the product now held by the product code control as a line. If it is already listed,
    ''' the user may add one more unit to that line instead. Otherwise one row is fetched for the
    ''' shop and item and either bound, when the grid is empty, or imported into the existing table.
    ''' </summary>
    Private Sub GetDetailRecords(Optional ByVal Condition As String = "")
        Try
            If Me.grdDtlRecord.RecordCount > 0 Then
                Dim Response As DialogResult
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Dim dtTemp As DataTable = CType(Me.grdDtlRecord.DataSource, DataTable)
                For Each drTemp As DataRow In dtTemp.Rows
                    ' Rows marked Deleted are skipped; their fields can't be read.
                    If drTemp.RowState <> DataRowState.Deleted AndAlso Me.uiCtrlProductCode.ProductItemID = CInt(drTemp.Item("Product Item ID").ToString) Then
                        ' With the duplicate prompt off, Response stays None (0), neither branch
                        ' below matches, and the loop goes on, so the product is fetched again and
                        ' added as a second line.
                        If CType(GetSystemConfigurationValue("IsShowMessageonduplicateEntry"), Boolean) Then
                            Response = MessageBox.Show("This product is already entered. Current Qty is " & drTemp.Item("Transfer Qty").ToString & ", Do you want to add more quantity?", "Confirmation", MessageBoxButtons.YesNo)
                        End If

                        If Response = DialogResult.Yes Then
                            ' Yes always adds exactly one unit, whatever quantity the control
                            ' holds. Example: qty 3 at rate 20 becomes 4 and Total 80.
                            drTemp.Item("Transfer Qty") = CInt(drTemp.Item("Transfer Qty").ToString) + 1
                            drTemp.Item("Total") = Convert.ToInt32(drTemp.Item("Transfer Qty").ToString) * Convert.ToDouble(drTemp.Item("Product Rate").ToString)
                            If Me.chkKeepFocus.Checked Then Me.uiCtrlProductCode.Focus()
                            Me.grdDtlRecord.Refresh()
                            Exit Sub
                        ElseIf Response = DialogResult.No Then
                            If Me.chkKeepFocus.Checked Then Me.uiCtrlProductCode.Focus()
                            Exit Sub
                        End If
                    End If
                Next
            End If
            Dim objDAL As New DAL.WarehouseTransferDAL
            Dim dtData As DataTable
            dtData = objDAL.GetDetail(gObjUserInfo.ShopInfo.ShopID, Me.uiCtrlProductCode.ProductItemID, "")
            If dtData.Rows.Count > 0 Then
                ' The quantity comes from the control only when it was chosen through the
                ' shop-wise help key that carries a quantity; otherwise the line starts at 0 and
                ' IsValidate will block saving until it is raised.
                If Me.uiCtrlProductCode.WhichKeyPressed = Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty Then
                    dtData.Rows(0).Item(EnumDtlGrid.Qty) = Me.uiCtrlProductCode.Qty
                    dtData.Rows(0).Item(EnumDtlGrid.Total) = Convert.ToInt32(dtData.Rows(0).Item(EnumDtlGrid.Qty)) * Convert.ToDouble(dtData.Rows(0).Item(EnumDtlGrid.ProductRate))
                Else
                    dtData.Rows(0).Item(EnumDtlGrid.Qty) = 0
                    dtData.Rows(0).Item(EnumDtlGrid.Total) = Convert.ToInt32(dtData.Rows(0).Item(EnumDtlGrid.Qty)) * Convert.ToDouble(dtData.Rows(0).Item(EnumDtlGrid.ProductRate))
                End If
            End If

            ' An empty grid takes the fetched table as is, even with no rows, which gives the grid
            ' its columns after ReSetControls.
            If Me.grdDtlRecord.RowCount = 0 Then
                Me.grdDtlRecord.DataSource = dtData
            Else
                If dtData.Rows.Count = 0 Then
                    Exit Sub
                End If
                Dim dtDetail As New DataTable
                dtDetail = CType(Me.grdDtlRecord.DataSource, DataTable)
                ' ImportRow copies the row's values and row state, which FillModel's GetChanges
                ' later reads in update mode.
                dtDetail.ImportRow(dtData.Rows(0))
                Me.grdDtlRecord.DataSource = dtDetail
            End If
            Me.grdDtlRecord.RetrieveStructure()
            ApplyDetailGridSettings()
            ' Moves to the newly added last line.
            If Me.grdDtlRecord.RecordCount > 1 Then
                Me.grdDtlRecord.MoveLast()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Formats the detail grid after each rebind. The format masks come from the global rounding
    ''' digits: gintQtyRound 2 gives "###,###,##0.00", and 0 gives "###,###,##0". Only Qty can be
    ''' selected and is highlighted. The Qty and Total sums feed the total row that IsValidate
    ''' reads.
    ''' </summary>
    Private Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "")
        Try
            Dim strQtyRound, strAmountRound As String
            strQtyRound = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
            strAmountRound = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
            With grdDtlRecord.RootTable
                .Columns(EnumDtlGrid.TransferDetailID).FormatString = ""
                .Columns(EnumDtlGrid.TransferDetailID).Visible = False

                .Columns(EnumDtlGrid.ProductItemID).FormatString = ""
                .Columns(EnumDtlGrid.ProductItemID).Visible = False

                .Columns(EnumDtlGrid.ProductName).Visible = Me.chkProductDetail.Checked
                .Columns(EnumDtlGrid.Size).Visible = Me.chkProductDetail.Checked
                .Columns(EnumDtlGrid.Color).Visible = Me.chkProductDetail.Checked
                .Columns(EnumDtlGrid.WHQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.WHQty).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.WHQty).FormatString = strQtyRound

                .Columns(EnumDtlGrid.ShopQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.ShopQty).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.ShopQty).FormatString = strQtyRound

                .Columns(EnumDtlGrid.Qty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Qty).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Qty).TotalFormatString = strQtyRound
                .Columns(EnumDtlGrid.Qty).FormatString = strQtyRound
                .Columns(EnumDtlGrid.Qty).MaxLength = 9

                .Columns(EnumDtlGrid.ProductRate).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.ProductRate).TextAlignment = TextAlignment.Far
                ' Rate uses the quantity mask, not the amount mask.
                .Columns(EnumDtlGrid.ProductRate).FormatString = strQtyRound

                .Columns(EnumDtlGrid.Total).HeaderAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Total).TextAlignment = TextAlignment.Far
                .Columns(EnumDtlGrid.Total).FormatString = strAmountRound
                .Columns(EnumDtlGrid.Total).TotalFormatString = strAmountRound

                'selectable columns
                .Columns(EnumDtlGrid.ProductItemID).Selectable = False
                .Columns(EnumDtlGrid.ProductCode).Selectable = False
                .Columns(EnumDtlGrid.ProductName).Selectable = False
                .Columns(EnumDtlGrid.Color).Selectable = False
                .Columns(EnumDtlGrid.Size).Selectable = False
                .Columns(EnumDtlGrid.Total).Selectable = False
                .Columns(EnumDtlGrid.ProductRate).Selectable = False
                .Columns(EnumDtlGrid.WHQty).Selectable = False
                .Columns(EnumDtlGrid.ShopQty).Selectable = False
                .Columns(EnumDtlGrid.Qty).Selectable = True
                .Columns(EnumDtlGrid.Qty).CellStyle.BackColor = gobjRequiredFieldtBKColor

                .Columns(EnumDtlGrid.Qty).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumDtlGrid.Total).AggregateFunction = AggregateFunction.Sum

                ' Every caller here runs RetrieveStructure first, which removes the previous
                ' button column, so it is added once per bind.
                .Columns.Add("Delete", ColumnType.Text)
                .Columns("Delete").ButtonStyle = ButtonStyle.TextButton
                Dim dvData As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DictionaryHashTable.ToString), DataTable), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
                Try
                    ' When the dictionary has no caption, dvData(0) throws and the default button
                    ' text is kept.
                    .Columns("Delete").ButtonText = dvData(0).Item(gstrSystemLanguage).ToString
                Catch ex As Exception
                End Try
            End With
            Me.grdDtlRecord.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor

            ' Runs after the checkbox-based visibility above, so this configuration setting has
            ' the final say for Size and Color.
            If (GetSystemConfigurationValue("product_code_only") = "False") Then
                Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = True
                Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = True
            Else
                Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.Size).Visible = False
                Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.Color).Visible = False
            End If
            'Apply grid caption as per Companies Dictionary
            ApplyGridCaptions(Me.Name, Me.grdDtlRecord.Name, grdDtlRecord, "")
            Dim shopname As String
            shopname = (GetSystemConfigurationValue("LogicalShopName"))
            ' Overrides the dictionary caption. Example: LogicalShopName "Main" gives "Main Qty ".
            Me.grdDtlRecord.RootTable.Columns(EnumDtlGrid.ShopQty).Caption = shopname & " Qty "
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Turns grid rows into WarehouseTransferDetail entries tagged with RowState ("Add" or "Edit").
    ''' Deleted rows are skipped. Zero-quantity rows are never sent; in update mode a zeroed stored
    ''' line goes into DeletedIDs instead. Example: in update mode, rows (ID 7, qty 0) and (ID 0,
    ''' qty 5) turn DeletedIDs "3" into "3,7" and add one detail entry.
    ''' </summary>
    Private Sub FillModelDetail(ByRef mObjModel As Model.WarehouseTransfer, ByVal dtSet As DataTable, ByVal RowState As String)
        Try
            Dim strTodaysTime As Date = DAL.CBOCollectionDAL.GetServerDateTime
            With mObjModel
                For Each dr As DataRow In dtSet.Rows
                    If dr.RowState = DataRowState.Deleted Then Continue For
                    If Convert.ToInt32(dr("Transfer Qty")) = 0 Then
                        If Mode = EnumDataMode.GoToUpdateMode And dr("TransferDetailID") > 0 Then
                            If .DeletedIDs = String.Empty Then
                                .DeletedIDs = dr("TransferDetailID").ToString
                            Else
                                .DeletedIDs = .DeletedIDs & "," & dr("TransferDetailID").ToString
                            End If
                        End If
                        Continue For
                    End If

                    ' TransferDetail serves as a scratch slot; each new object is filled and then
                    ' appended to TransferDetailList.
                    .TransferDetail = New Model.WarehouseTransferDetail
                    ' Detail IDs are kept only in update mode, with DBNull read as 0 for newly
                    ' added lines.
                    If Mode = EnumDataMode.GoToUpdateMode Then .TransferDetail.TransferDetailID = IIf(IsDBNull(dr("TransferDetailID")), 0, dr("TransferDetailID"))
                    .TransferDetail.Product_Item_ID = Convert.ToInt32(dr("Product Item ID"))
                    .TransferDetail.ProductRate = Convert.ToDouble(dr("Product Rate"))
                    .TransferDetail.WarehouseQty = Convert.ToDouble(dr("WH Qty"))
                    .TransferDetail.ShopQty = Convert.ToDouble(dr("Shop Qty"))
                    .TransferDetail.TransferQty = Convert.ToDouble(dr("Transfer Qty"))
                    .TransferDetail.shop_ID = gObjUserInfo.ShopInfo.ShopID
                    .TransferDetail.RowState = RowState
                    .TransferDetailList.Add(.TransferDetail)
                Next
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ID of the transfer loaded by ShowDetail; 0 in add mode.
    ''' </summary>
    Dim intPkId As Integer
    ''' <summary>
    ''' Holds an EnumDataMode value. ReSetControls sets add mode, and ShowDetail and Delete set
    ''' update mode; FillModel and FillModelDetail branch on it.
    ''' </summary>
    Dim Mode As Integer
    ''' <summary>
    ''' Rebuilt by each FillModel call and passed to the DAL and the report parameters.
    ''' </summary>
    Dim mobjModel As WarehouseTransfer
    ''' <summary>
    ''' Comma-separated detail IDs removed through the grid since the last ShowDetail or reset.
    ''' </summary>
    Dim strDeletedIds As String
    ''' <summary>
    ''' Loads the selected listed transfer into the entry tab and switches to update mode. An empty
    ''' list resets to add mode instead. The ShopID passed to RetrieveRecord is taken from the
    ''' listed row, not from the user's current shop.
    ''' </summary>
    Private Sub ShowDetail(Optional ByVal Condition As String = "")
        Try
            If Me.grdAllRecord.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If
            Me.Mode = EnumDataMode.GoToUpdateMode
            ' Mode is already update here, so later actions treat the form as editing even when
            ' loading is skipped on the Records tab.
            If Me.TabTransfer.SelectedIndex = 1 And Condition <> "ButtonClick" Then Exit Sub
            ' The total row is not a transfer; the selection moves up one row and nothing is
            ' loaded.
            If Me.grdAllRecord.GetRow.RowType = RowType.TotalRow Then
                Me.grdAllRecord.Row = Me.grdAllRecord.Row - 1
                Exit Sub
            End If
            intPkId = IIf(IsDBNull(Me.grdAllRecord.GetValue(EnumGridAll.TransferID).ToString), 0, Convert.ToInt32(Me.grdAllRecord.GetValue(EnumGridAll.TransferID).ToString))
            Me.dtpTransferDate.Value = CDate(IIf(IsDBNull(Me.grdAllRecord.GetValue(EnumGridAll.TransferDate).ToString), " ", Me.grdAllRecord.GetValue(EnumGridAll.TransferDate).ToString))
            Me.lblTransferNo.Text = IIf(IsDBNull(Me.grdAllRecord.GetValue(EnumGridAll.TransferNo).ToString), " ", Me.grdAllRecord.GetValue(EnumGridAll.TransferNo).ToString)
            Me.txtComments.Text = IIf(IsDBNull(Me.grdAllRecord.GetValue(EnumGridAll.Comments).ToString), "", Me.grdAllRecord.GetValue(EnumGridAll.Comments).ToString)
            ' Pending deletions from a previously shown transfer are discarded.
            strDeletedIds = String.Empty
            Dim objDAL As New DAL.WarehouseTransferDAL
            Dim dtData As DataTable = objDAL.RetrieveRecord(intPkId, Convert.ToInt32(Me.grdAllRecord.GetValue(EnumGridAll.ShopID)))
            Me.grdDtlRecord.DataSource = dtData
            Me.grdDtlRecord.RetrieveStructure()
            ApplyDetailGridSettings()
            ' Update-mode buttons are enabled only when the loaded transfer has lines.
            If Me.grdDtlRecord.RecordCount > 0 Then ApplySecurity(EnumDataMode.GoToUpdateMode)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region


End Class
