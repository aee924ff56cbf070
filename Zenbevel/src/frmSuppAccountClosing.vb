' Records and lists supplier closing balances. The user picks a supplier, and the form computes
' what is owed from that supplier's transactions since the last stored closing, or since the
' configured business start date when none exists. Saving that figure stores it as a new closing
' for a chosen date. Choosing a supplier runs getClosingBalance, GetAllRecords and ApplySecurity.
' Save runs IsValidate, which recalculates, re-reads the last closing and then calls FillModel,
' before the DAL adds the record and the form refreshes and resets. vLastClosing and
' vClosingBalance are shared state that getLastClosing fills and getClosingBalance overwrites, so
' their values depend on which of the two ran last.
Imports System.Windows.Forms
Imports System.Configuration
Imports DAL
Imports Utility.Utility
''' <summary>
''' Implements the IGeneral contract, so the grid, security, model and persistence steps are
''' separate members that the form and button events call in a fixed order rather than doing the
''' work inline.
''' </summary>
Public Class frmSuppAccountClosing
    Implements IGeneral
#Region "Variables"
    ''' --- Model class nv
    Private mobjModelSuppAcctClosing As Model.SupplierAccountClosing
    ''' --- Collection control object class for security
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Date of the supplier's latest stored closing, or the start of the range being summed.
    ''' getLastClosing and getClosingBalance both write it, and IsValidate compares the picked date
    ''' against it.
    ''' </summary>
    Private vLastClosing As DateTime
    ''' <summary>
    ''' Balance carried into the calculation: the stored balance of the latest closing, or 0 when
    ''' the range starts at the business start date.
    ''' </summary>
    Private vClosingBalance As Double = 0
    ''' --- Enumeration for grid columns
    Enum EnumGrid
        ''' <summary>
        ''' Member order must match the column order of the SELECT in GetAllRecords, because the
        ''' values are used directly as grid column indexes.
        ''' </summary>
        ClosingID
        SupplierName
        ClosingDate
        ClosingBalance
        Comments
        SupplierID
    End Enum
#End Region

#Region "Methods"

#Region "Procedures"

    ''' <summary>
    ''' Runs after every RetrieveStructure call in GetAllRecords, because rebuilding the structure
    ''' discards earlier column formatting.
    ''' </summary>
    Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        ''' --- Setting column (ClosingID) properties false
        ''' ------------------------------------------------------
        grdAllRecords.RootTable.Columns(EnumGrid.ClosingID).FormatString = ""
        ' The closing ID stays in the data so Delete can read it from cell 0, but it is hidden
        ' from the user.
        grdAllRecords.RootTable.Columns(EnumGrid.ClosingID).Visible = False
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''' --- Format setting for Closing Balance column
        ''---------------------------------------
        grdAllRecords.RootTable.Columns(EnumGrid.ClosingBalance).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGrid.ClosingBalance).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''' --- Setting property format and allow sort for Closing Date
        ''' --- and Closing Balance and Remarks column
        grdAllRecords.RootTable.Columns(EnumGrid.Comments).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGrid.ClosingDate).FormatString = "dd/MMM/yyyy"
        ' Sorting is turned off on these columns and the sort keys are cleared below, so rows keep
        ' the order the query returned.
        grdAllRecords.RootTable.Columns(EnumGrid.ClosingDate).AllowSort = False
        grdAllRecords.RootTable.Columns(EnumGrid.ClosingBalance).AllowSort = False
        grdAllRecords.RootTable.Columns(EnumGrid.Comments).AllowSort = False
        ' Index 5 is EnumGrid.SupplierID. It is kept for Delete but not shown.
        grdAllRecords.RootTable.Columns(5).FormatString = ""
        grdAllRecords.RootTable.Columns(5).Visible = False
        ''' --- Apply grid captions and format
        ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        grdAllRecords.RootTable.SortKeys.Clear()
    End Sub

   
    ''' <summary>
    ''' Sets control and button availability for a mode. Each of Save, Update, Delete, Export and
    ''' Print is allowed only when its control name appears in mobjControlList, so Load must have
    ''' filled that list before this first runs.
    ''' </summary>
    Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            dtClosingDate.Enabled = True
            txtComments.Enabled = True
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''''Security Settings''''''''''''''''''
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''''''New Mode'''''''''''''''''''''''''''
            If Mode.ToString = EnumDataMode.NewMode.ToString Then
                dtClosingDate.Text = ""
                txtComments.Text = ""
                dtClosingDate.Enabled = False
                txtClosingBalance.Enabled = False
                txtComments.Enabled = False
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                Me.SetNavigationButtons(EnumDataMode.NewMode)
                grdAllRecords.Enabled = True
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '''''''''''''''''''Edit Mode''''''''''''''''''''''''''''
            ElseIf Mode.ToString = EnumDataMode.EditMode.ToString Then
                btnNew.Enabled = False
                ' The mode allows Save, but the button is enabled only when the security list
                ' contains it.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                Me.SetNavigationButtons(Mode)
                ' The grid is locked while a new closing is being entered, so navigation cannot
                ' change the selected row mid-entry.
                grdAllRecords.Enabled = False
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '''''''''''''''''''View Mode''''''''''''''''''''''' ''''
            ElseIf Mode.ToString = EnumDataMode.ViewMode.ToString Then
                ' When the grid has no rows there is nothing to view, so the call falls back to
                ' Edit mode and lets the user enter a first (opening) balance.
                If grdAllRecords.RecordCount = 0 Then
                    ApplySecurity(EnumDataMode.EditMode)
                Else
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    ' Update is only ever disabled here, never enabled, so it stays off unless
                    ' something else turned it on.
                    If mobjControlList.Item("btnUpdate") Is Nothing Then
                        btnUpdate.Enabled = False
                    End If
                    If mobjControlList.Item("btnDelete") Is Nothing Then
                        btnDelete.Enabled = False
                    Else
                        btnDelete.Enabled = True
                    End If
                    btnCancel.Enabled = False
                    Me.SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = True
                    grdAllRecords.Focus()
                End If
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '''''''''''''''''''Search Mode'''''''''''''''''''''''''
            ElseIf Mode.ToString = EnumDataMode.SearchMode.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                Me.SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            End If
            ''' ---
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            ''' ---
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch excp As Exception
            Throw excp
        End Try
    End Sub

    ''' <summary>
    ''' Returns without doing anything when the grid is empty. The confirmation prompt defaults to
    ''' its second button, so pressing Enter does not confirm.
    ''' </summary>
    Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If grdAllRecords.RecordCount Then
                Dim DR As DialogResult
                DR = DialogResult.Yes
                DR = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If DR = DialogResult.Yes Then
                    ' Moving to the last row before reading cells means the record deleted is the
                    ' grid's last row, not the row the user had selected.
                    grdAllRecords.MoveLast()
                    Dim SuppAccountClosing As New Model.SupplierAccountClosing
                    With SuppAccountClosing
                        ' Only the ID, the supplier ID and the closing date are read from the row.
                        ' The user and activity-log details come from the logged-in user, as in
                        ' FillModel.
                        .ID = grdAllRecords.GetRow().Cells(0).Text
                        .Supplier = New Model.Supplier
                        .Supplier.SupplierID = grdAllRecords.GetRow().Cells(EnumGrid.SupplierID).Text
                        .ClosingDate = grdAllRecords.GetRow().Cells(EnumGrid.ClosingDate).Value
                        .ActivityLog = New Model.ActivityLog
                        .User = New Model.SecurityUser
                        .User = gObjUserInfo
                        .ActivityLog.UserID = gObjUserInfo.UserID
                        .ActivityLog.ShopID = -1
                        .ActivityLog.LogGroup = "Purchase"
                        .ActivityLog.ScreenTitle = Me.Text
                    End With
                    If New DAL.SupplierAccountClosingDAL().Delete(SuppAccountClosing) Then
                        ' The row index is read after the reload and reset, then clamped to the
                        ' new last index. If the grid is now empty, RowCount - 1 is -1 and no row
                        ' is set.
                        Dim position As Integer = grdAllRecords.Row
                        GetAllRecords()
                        ReSetControls()
                        If position > grdAllRecords.RowCount - 1 Then
                            position = grdAllRecords.RowCount - 1
                        End If
                        If position >= 0 Then
                            grdAllRecords.Row = position
                        End If
                    End If
                End If
            End If
        Catch excp As Exception
            Throw excp
        End Try
    End Function

    ''' <summary>
    ''' Binds the supplier combo to a copy of the shared supplier table held in the application hash
    ''' table, so changes to the combo's source do not touch the cached table.
    ''' </summary>
    Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            '----Fill Suppliers combo
            Dim dtShops As DataTable = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.SupplierComboData.ToString), DataTable).Copy

            cmbSupplierName.ValueMember = "Supplier ID"
            cmbSupplierName.DisplayMember = "Supplier Name"
            cmbSupplierName.DataSource = dtShops
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh model from the current inputs. It is called only from IsValidate after the
    ''' date check passes, and Save then hands the result to the DAL.
    ''' </summary>
    Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        mobjModelSuppAcctClosing = New Model.SupplierAccountClosing
        With mobjModelSuppAcctClosing
            .Supplier = New Model.Supplier
            .Supplier.SupplierID = cmbSupplierName.SelectedValue  'Get the client field ID
            ' The stored closing time is always 23:59:00 of the picked day, whatever time the
            ' picker holds.
            .ClosingDate = New DateTime(dtClosingDate.Value.Year, dtClosingDate.Value.Month, dtClosingDate.Value.Day, 23, 59, 0)
            ' Val reads only a leading number: blank or non-numeric text gives 0, and text with a
            ' thousands separator such as "1,200" gives 1.
            .ClosingBalance = Val(txtClosingBalance.Text)
            .Comments = txtComments.Text
            .ActivityLog = New Model.ActivityLog
            .User = New Model.SecurityUser
            .User = gObjUserInfo
            .ActivityLog.UserID = gObjUserInfo.UserID
            .ActivityLog.ShopID = -1
            .ActivityLog.LogGroup = "Purchase"
            .ActivityLog.ScreenTitle = Me.Text
        End With
    End Sub

    ''' <summary>
    ''' Reloads the grid. With no supplier chosen (index 0 or no selection) it shows every
    ''' supplier's closings ordered by supplier name. Otherwise it shows only the selected
    ''' supplier's closings.
    ''' </summary>
    Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        ''' --- Function to get all record on form load and refresh grids
        Try
            Dim strSQL As String = String.Empty
            If cmbSupplierName.SelectedIndex <= 0 Then
                strSQL = "SELECT     tblSupplierClosingBalance.closing_id ,tblDefSuppliers.field_name AS [Supplier], tblSupplierClosingBalance.closing_date as [Closing Date], tblSupplierClosingBalance.closing_balance as [Closing Balance],  tblSupplierClosingBalance.Comments, tblSupplierClosingBalance.Supplier_ID FROM tblSupplierClosingBalance INNER JOIN tblDefSuppliers ON tblSupplierClosingBalance.supplier_id = tblDefSuppliers.supplier_id ORDER BY field_name"
            Else
                strSQL = "SELECT     tblSupplierClosingBalance.closing_id ,tblDefSuppliers.field_name AS [Supplier] , tblSupplierClosingBalance.closing_date as [Closing Date] , tblSupplierClosingBalance.closing_balance as [Closing Balance],  tblSupplierClosingBalance.Comments, tblSupplierClosingBalance.Supplier_ID FROM tblSupplierClosingBalance INNER JOIN tblDefSuppliers ON tblSupplierClosingBalance.supplier_id = tblDefSuppliers.supplier_id " & _
                "WHERE  (tblSupplierClosingBalance.supplier_id ='" & CInt(cmbSupplierName.SelectedValue) & "' )"
            End If
            Dim objDALReports As New DALReports
            grdAllRecords.DataSource = objDALReports.GetDataTable(strSQL)
            ' RetrieveStructure rebuilds the columns from the new table, so ApplyGridSettings must
            ' come right after it.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            ' With no closings on record, the balance being entered is the supplier's first, so
            ' the label reads as an opening balance.
            If grdAllRecords.RecordCount = 0 Then
                lblClosingBal.Text = "Opening Balance"
            Else
                lblClosingBal.Text = "Closing Balance"
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when validation fails and False when it passes, so callers proceed on False.
    ''' </summary>
    Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            ' The order matters. Recalculating the balance runs getClosingBalance, which
            ' overwrites vLastClosing with a range start: the business start date, or the day
            ' after the last closing. getLastClosing is then called again to restore the actual
            ' last closing date before the comparison.
            dtClosingDate_Leave(Nothing, Nothing)
            getLastClosing()

            ' Trace: if the last closing is 31 Mar, picking 31 Mar or earlier is rejected and 1
            ' Apr passes. With no prior closing, vLastClosing is the default DateTime, so any
            ' picked date passes.
            If dtClosingDate.Value.Date <= vLastClosing.Date Then
                ShowValidationMessage(GetMessageString("gMsgClosingDateGrThanLastClosing"))
                dtClosingDate.Focus()
                Return True
            End If
            FillModel()
            Return False
        Catch excp As Exception
            Throw excp
        End Try
    End Function

    ''' <summary>
    ''' Prepares the form for a new entry. The balance is recalculated for the date still in the
    ''' picker before the picker is reset to the server's current date, and the form then switches
    ''' to Edit mode.
    ''' </summary>
    Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        txtClosingBalance.Text = ""
        txtComments.Text = ""
        dtClosingDate_Leave(Nothing, Nothing)
        cmbSupplierName.Focus()
        mobjModelSuppAcctClosing = Nothing
        dtClosingDate.Value = DAL.CBOCollectionDAL.GetServerDateTime

        Me.ApplySecurity(EnumDataMode.EditMode)

    End Sub

    ''' <summary>
    ''' Adds a new closing. A confirmation prompt is shown only when
    ''' gblnShowSaveConfirmationMessages is set; otherwise the answer defaults to Yes. The grid is
    ''' reloaded and the inputs reset only when the DAL reports success.
    ''' </summary>
    Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim DR As DialogResult
        Try
            ''' --- call user defined function for validating input before saving
            If IsValidate(EnumDataMode.EditMode) = False Then
                DR = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    DR = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                ''' --- if the ans is Yes Then save
                If DR = DialogResult.Yes Then
                    ' mobjModelSuppAcctClosing was built by FillModel inside IsValidate just
                    ' above. It is cleared afterwards by ReSetControls and by the Finally block of
                    ' the button handler.
                    If New DAL.SupplierAccountClosingDAL().Add(mobjModelSuppAcctClosing) Then
                        GetAllRecords()
                        ReSetControls()
                    End If
                End If
            End If
        Catch excp As Exception
            Throw excp
        End Try
    End Function

    Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Edit and New modes disable all four navigation buttons and View mode enables them. Search
    ''' mode leaves them as they were.
    ''' </summary>
    Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ''' --- initializing the navigation buttons according to different mode of operation
            If Mode = EnumDataMode.EditMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.ViewMode Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.NewMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch excp As Exception
            Throw excp
        End Try
    End Sub

    Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

#End Region

#Region "Events"

#Region "Form Events"
    ''' <summary>
    ''' Runs on every activation of the form. Errors are shown to the user rather than rethrown.
    ''' </summary>
    Private Sub frmShopAccountClosing_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(True)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts act only when the matching button is enabled, so the mode and security
    ''' rules applied by ApplySecurity also govern the shortcuts.
    ''' </summary>
    Private Sub frmShopAccountClosing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                ''''export
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The security list must be loaded before ApplySecurity reads it, and the
    ''' grid must be loaded before ApplySecurity checks its record count.
    ''' </summary>
    Private Sub frmShopAccountClosing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            ''' --- apply grid settings
            GetAllRecords()
            ''' --- call sub procedure for initial state of application security1
            Me.ApplySecurity(EnumDataMode.NewMode)
            ''-----------

            Search_Supplier()

            ' Save stays off at start-up when the combo sits on index 0, that is, when no supplier
            ' has been chosen.
            If cmbSupplierName.SelectedIndex = 0 Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
            dtClosingDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopAccountClosing_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

#End Region

#Region "Button Events"

    ''' <summary>
    ''' One handler serves all action buttons and dispatches on the clicked button's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnNew.Click, btnExit.Click
        ''' --- write coding for saving user data in table using Model and helper class object
        Try
            Dim btnClicked As Button
            btnClicked = sender
            ''' --- if new button is pressed then reset controls for new entry
            If btnClicked.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnClicked.Name = btnSave.Name Then
                ''' --- sub procedure for saving user data in table
                Save()
            ElseIf btnClicked.Name = btnUpdate.Name Then
                Update()
            ElseIf btnClicked.Name = btnDelete.Name Then
                ''' --- sub procedure for deleting user data from its corresponding table
                Delete()
            ElseIf btnClicked.Name = btnCancel.Name Then
                ''' --- change the mode to View when Cancel button is pressed
                Me.ApplySecurity(EnumDataMode.ViewMode)
            ElseIf btnClicked.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' The model is cleared after every button action, success or failure, so a later Save
            ' cannot reuse stale values. Save always rebuilds it through IsValidate.
            mobjModelSuppAcctClosing = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the four navigation buttons and moves the grid's current row to match.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        ''---------------------------------------------------------------------
        ''' --- code for navigating between different records displayed in the grid 
        ''---------------------------------------------------------------------
        ''' --- code for navigating to first record in the grid
        Try
            Dim btnFind As Button
            btnFind = sender
            If btnFind.Name = btnFirst.Name Then
                grdAllRecords.MoveFirst()
                ''' --- code for navigating to Previous record in the grid
            ElseIf btnFind.Name = btnPrevious.Name Then
                grdAllRecords.MovePrevious()
                ''' --- code for navigating to Next record in the grid
            ElseIf btnFind.Name = btnNext.Name Then
                grdAllRecords.MoveNext()
                ''' --- code for navigating to last record in the grid
            ElseIf btnFind.Name = btnLast.Name Then
                grdAllRecords.MoveLast()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Combo Box Events"
    ''' <summary>
    ''' No supplier chosen (index 0 or none) locks the date and comments, shows every supplier's
    ''' closings and returns to New mode. A chosen supplier has its balance computed before its
    ''' closings load, and View mode falls back to Edit when that supplier has none.
    ''' </summary>
    Private Sub cmbSupplierName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSupplierName.SelectedIndexChanged
        Try
            If cmbSupplierName.SelectedIndex <= 0 Then
                btnSave.Enabled = False
                dtClosingDate.Enabled = False
                txtClosingBalance.Enabled = True
                txtComments.Enabled = False
                GetAllRecords()
                ApplySecurity(EnumDataMode.NewMode)
            Else

                btnUpdate.Enabled = False
                dtClosingDate.Enabled = True
                txtComments.Enabled = True
                txtClosingBalance.Text = ""
                getClosingBalance()
                GetAllRecords()
                ApplySecurity(EnumDataMode.ViewMode)
            End If

            ' The tooltip repeats the selected supplier name so long names can be read in full.
            gObjToolTip.SetToolTip(cmbSupplierName, cmbSupplierName.Text)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Textbox Events"
    ''' <summary>
    ''' Recomputes the balance whenever the date picker loses focus. IsValidate and ReSetControls
    ''' call it directly with Nothing arguments to force the same recalculation.
    ''' </summary>
    Private Sub dtClosingDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtClosingDate.Leave
        Try
            getClosingBalance()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

#Region "Custom Functions"

    ''' <summary>
    ''' Computes the supplier's balance up to the picked date as purchases - payments + returns -
    ''' receipts + the carried balance. The sum covers either the whole period since the business
    ''' start date, or the days after the last stored closing.
    ''' </summary>
    Private Function getClosingBalance()
        Try


            Dim dblPayment As Double
            Dim dblReceipts As Double
            Dim dblPurchase As Double
            Dim dblReturn As Double
            Dim strSQL As String
            Dim dtClosingDateValue As Date = dtClosingDate.Value.Date

            ' getLastClosing returns True when the lookup yields no row, meaning the supplier has
            ' no stored closing, so the sum starts from the business start date with nothing
            ' carried in.
            If getLastClosing() Then
                txtClosingBalance.Enabled = True
                ' Balance is carried forward from the business start date (yyyy-mm-dd format)
                vLastClosing = Convert.ToDateTime(GetSystemConfigurationValue("Business_Start_Date"))

                vClosingBalance = 0
                ' Each date column is cut to its first 11 characters and converted with style 102,
                ' so the time of day is dropped and the range compares whole days, both ends
                ' included.
                strSQL = "SELECT SUM(amount) AS payment_amount, " & _
                "(SELECT SUM(amount) AS return_amount From tblSupplierAccounts WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "') AND (transaction_type = 'Return') AND " & _
                        "( convert(varchar , left(tranaction_date, 11 ) , 102) between CONVERT(DATETIME, '" & Format(vLastClosing, "yyyy-MM-dd") & "', 102) and CONVERT(DATETIME, '" & Format(dtClosingDateValue, "yyyy-MM-dd") & "', 102))) AS return_amount," & _
                " (SELECT SUM(amount) AS return_amount From tblSupplierAccounts WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "') AND (transaction_type = 'Receipts') AND (convert(varchar , left(tranaction_date, 11 ) , 102) between CONVERT(DATETIME, '" & Format(vLastClosing, "yyyy-MM-dd") & "', 102) and CONVERT(DATETIME, '" & Format(dtClosingDateValue, "yyyy-MM-dd") & "', 102))) AS receipts_amount," & _
                " ( SELECT  SUM(invoice_amount+ isnull(adjustment_amount,0) + ((invoice_amount+ isnull(adjustment_amount,0)) * (sales_tax/100))) AS purchase_amount " & _
                " From tblSupplierInvoice" & _
                " WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "') AND ( convert( datetime,convert(varchar , left(invoice_date, 11 ) , 102),102) BETWEEN CONVERT(DateTime, '" & Format(vLastClosing, "yyyy-MM-dd") & "', 102) AND CONVERT(DateTime,'" & Format(dtClosingDateValue, "yyyy-MM-dd") & "', 102)) AND (payment_mode = 'Credit'))  AS purchase_amount" & _
                " From tblSupplierAccounts" & _
                " WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "') AND (transaction_type = 'Payment') AND (convert(datetime, convert(varchar , left(tranaction_date, 11 ) , 102),102) between CONVERT(DateTime, '" & Format(vLastClosing, "yyyy-MM-dd") & "', 102) and CONVERT(DateTime, '" & Format(dtClosingDateValue, "yyyy-MM-dd") & "', 102))"

                Dim objDALReports As New DALReports
                Dim objDR As DataRow = objDALReports.ReturnDataRow(strSQL, Nothing)
                If Not objDR Is Nothing Then
                    If Not IsDBNull(objDR("purchase_amount")) Then
                        dblPurchase = Val(objDR("purchase_amount").ToString)
                    End If
                    If Not IsDBNull(objDR("payment_amount")) Then
                        dblPayment = Val(objDR("payment_amount").ToString)
                    End If
                    If Not IsDBNull(objDR("return_amount")) Then
                        dblReturn = Val(objDR("return_amount").ToString)
                    End If
                    If Not IsDBNull(objDR("receipts_amount")) Then
                        dblReceipts = Val(objDR("receipts_amount").ToString)
                    End If
                    ' The double negatives reduce to purchase - payment + return - receipts +
                    ' carried. For example, 1000 purchases, 400 payments, 50 returns and 100
                    ' receipts with 0 carried give 550.
                    vClosingBalance = dblPurchase - dblPayment - -(dblReturn) + -(dblReceipts) + vClosingBalance
                    If vClosingBalance <> 0 Then
                        txtClosingBalance.Text = vClosingBalance
                    End If
                    ' A zero computed balance leaves the textbox editable so an opening balance
                    ' can be typed. A nonzero balance is shown and locked.
                    If vClosingBalance = 0 Then
                        txtClosingBalance.Enabled = True
                    Else
                        txtClosingBalance.Enabled = False
                    End If
                End If
            Else
                ' The range starts the day after the last closing, because that closing's stored
                ' balance, added below, already covers its own day. Starting on the same day would
                ' count that day twice.
                vLastClosing = vLastClosing.AddDays(1).Date
                strSQL = "SELECT SUM(amount) AS payment_amount, " & _
                 "(SELECT SUM(amount) AS return_amount From tblSupplierAccounts WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "') AND (transaction_type = 'Return') AND " & _
                                "( convert(varchar , left(tranaction_date, 11 ) , 102) between CONVERT(DATETIME, '" & Format(vLastClosing, "yyyy-MM-dd") & "', 102) and CONVERT(DATETIME, '" & Format(dtClosingDateValue, "yyyy-MM-dd") & "', 102))) AS return_amount," & _
                 " (SELECT SUM(amount) AS return_amount From tblSupplierAccounts WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "') AND (transaction_type = 'Receipts') AND (convert(varchar , left(tranaction_date, 11 ) , 102) between CONVERT(DATETIME, '" & Format(vLastClosing, "yyyy-MM-dd") & "', 102) and CONVERT(DATETIME, '" & Format(dtClosingDateValue, "yyyy-MM-dd") & "', 102))) AS receipts_amount," & _
                 " ( SELECT  SUM(invoice_amount+ isnull(adjustment_amount,0) + ((invoice_amount+ isnull(adjustment_amount,0)) * (sales_tax/100))) AS purchase_amount " & _
                 " From tblSupplierInvoice" & _
                 " WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "') AND ( convert(datetime, convert(varchar , left(invoice_date, 11 ) , 102),102) BETWEEN CONVERT(DateTime, '" & Format(vLastClosing, "yyyy-MM-dd") & "', 102) AND CONVERT(DateTime,'" & Format(dtClosingDateValue, "yyyy-MM-dd") & "', 102)) AND (payment_mode = 'Credit'))  AS purchase_amount" & _
                 " From tblSupplierAccounts" & _
                 " WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "') AND (transaction_type = 'Payment') AND (convert(datetime, convert(varchar , left(tranaction_date, 11 ) , 102),102) between CONVERT(DateTime, '" & Format(vLastClosing, "yyyy-MM-dd") & "', 102) and CONVERT(DateTime, '" & Format(dtClosingDateValue, "yyyy-MM-dd") & "', 102))"

                Dim objDALReports As New DALReports
                Dim objDR As DataRow = objDALReports.ReturnDataRow(strSQL, Nothing)
                If Not objDR Is Nothing Then
                    If Not IsDBNull(objDR("purchase_amount")) Then
                        dblPurchase = Val(objDR("purchase_amount").ToString)
                    End If
                    If Not IsDBNull(objDR("payment_amount")) Then
                        dblPayment = Val(objDR("payment_amount").ToString)
                    End If
                    If Not IsDBNull(objDR("return_amount")) Then
                        dblReturn = Val(objDR("return_amount").ToString)
                    End If
                    If Not IsDBNull(objDR("receipts_amount")) Then
                        dblReceipts = Val(objDR("receipts_amount").ToString)
                    End If
                    ' Unlike the branch above, the result is always written, even when it is 0,
                    ' and the textbox is always locked, since a prior closing fixes the starting
                    ' point.
                    txtClosingBalance.Text = dblPurchase - dblPayment - -(dblReturn) + -(dblReceipts) + vClosingBalance
                    txtClosingBalance.Enabled = False
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Loads the latest closing (highest closing_id) for the selected supplier into vLastClosing
    ''' and vClosingBalance. Returns False when a row is found and True when none is.
    ''' </summary>
    Private Function getLastClosing() As Boolean
        Try
            ' Resets to the default DateTime first, so when no row is found, IsValidate compares
            ' against the earliest possible date.
            vLastClosing = New Date

            Dim strSQL As String
            strSQL = "SELECT  closing_date AS last_closing_date,closing_balance From tblSupplierClosingBalance"
            strSQL &= " WHERE (closing_id = " & _
            "(SELECT     MAX(closing_id) AS last_closing_id From tblSupplierClosingBalance" & _
            " WHERE (supplier_id = '" & CInt(cmbSupplierName.SelectedValue) & "')))"

            Dim objDALReports As New DALReports
            Dim objDR As DataRow = objDALReports.ReturnDataRow(strSQL, Nothing)
            If Not objDR Is Nothing Then
                ' A row with a null closing date falls back to the server's current date, and a
                ' null balance falls back to 0.
                vLastClosing = CDate(IIf(IsDBNull(objDR("last_closing_date")), CBOCollectionDAL.GetServerDateTime, objDR("last_closing_date")))
                vClosingBalance = IIf(IsDBNull(objDR("closing_balance")), 0, objDR("closing_balance"))
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Sub txtClosingBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClosingBalance.Leave
        ' An emptied balance box becomes "0", so Val in FillModel reads a definite zero.
        If txtClosingBalance.Text.Trim = String.Empty Then
            txtClosingBalance.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the supplier combo, as FillCombos does, and adds an autocomplete list of supplier
    ''' names. The row whose Supplier ID is 0 is left out of the autocomplete list.
    ''' </summary>
    Private Sub Search_Supplier()
        Try
            Dim dtShops As DataTable
            dtShops = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.SupplierComboData.ToString), DataTable).Copy
            cmbSupplierName.DisplayMember = "Supplier Name"
            cmbSupplierName.ValueMember = "Supplier ID"
            cmbSupplierName.DataSource = dtShops
            Dim CollCustomSource As New AutoCompleteStringCollection()
            For Each objRow As DataRow In dtShops.Rows
                If objRow("Supplier ID") <> 0 Then
                    CollCustomSource.Add(objRow("Supplier Name"))
                End If
            Next
            cmbSupplierName.AutoCompleteCustomSource = CollCustomSource
        Catch ex As Exception

        End Try
    End Sub

#End Region

#End Region

End Class
