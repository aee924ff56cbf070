' Lists club members in a Janus grid, lets the user tick a check box on each row, prints
' membership cards for the ticked rows and records those cards as printed. Load reads the user's
' allowed controls into mobjControlList, sets the buttons for the opening state and loads the grid
' through ReSetControls and GetAllRecords. GetAllRecords fills a Customer model from the
' member-code box and the two filter check boxes, binds the DataTable from CustomerDAL.GetAll and
' reapplies the column layout. Printing writes the ticked rows into tblTempSelection and opens a
' report viewer. Update sends the ticked, modified rows to the DAL and reloads the grid, which
' drops any unsaved ticks.
Imports System.io
Imports System.Data.Sql
Public Class frmMembershipCardPrinting
    Implements IGeneral

#Region "Private Enums"
    ''' <summary>
    ''' The ordinals double as column indexes into the grid and into the bound DataRows, so their
    ''' order must match the column order of the table CustomerDAL.GetAll returns. Reordering or
    ''' inserting a member shifts every lookup by position.
    ''' </summary>
    Private Enum EnumGridMembershipCardsPrinting
        MemberId
        MemberNo
        MemberName
        ShopName
        MemberNumberString
        StartDate
        ExpiryDate
        FieldName
        Status
        Flag
        ShopID
    End Enum
#End Region

#Region "Private Data Members"
    ''' <summary>
    ''' Holds the names of the controls this user may use on the form, keyed by control name. A
    ''' missing key (Item returns Nothing) means no right. It is filled in Load and must be loaded
    ''' before ApplySecurity or FunAddReportPramaters runs.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Created fresh for each DAL call and set back to Nothing afterwards, so no method can rely on
    ''' it keeping a value between calls.
    ''' </summary>
    Private mobjModel As Model.Customer
    Dim intPKID As Integer
#End Region

#Region "Public Sub Function"

    ''' <summary>
    ''' Takes the print icon from the shared operation-bar image list by its key.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrint.ImageList = ModUtlVariables.gobjMyImageListForOperationBar
        btnPrint.ImageKey = "Print"
    End Sub

    ''' <summary>
    ''' Must run after every RetrieveStructure, because rebuilding the structure from the DataTable
    ''' resets widths, visibility, captions and edit types.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Clearing the format string shows these numeric keys as plain values.
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberId).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.ShopID).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberNo).FormatString = ""


            ' Hidden columns stay in the bound data; UpdateStatus and PrintReport still read
            ' MemberId and ShopID by position.
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.ShopID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberId).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberNumberString).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.FieldName).Visible = False

            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.ShopName).Width = 160
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberName).Width = 180
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.StartDate).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.ExpiryDate).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.Status).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.Flag).Width = 60
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberNo).Width = 120

            ' Captions are set after the widths and visibility, from settings found by form name
            ' and grid name.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            ' Editing is switched on for the whole grid, and each of the other ten columns is then
            ' set to NoEdit. This leaves Flag, shown as a check box, as the only cell the user can
            ' change.
            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.Flag).EditType = Janus.Windows.GridEX.EditType.CheckBox
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.ExpiryDate).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.FieldName).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberId).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberNo).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.StartDate).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.ShopName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.ShopID).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.Status).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MemberNumberString).EditType = Janus.Windows.GridEX.EditType.NoEdit

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Enables the toolbar buttons for the given mode, then applies the user's rights on top of
    ''' that. Modes other than the four handled here change only the rights-based buttons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            ' Modes are compared by name. New disables every editing button but still enables
            ' navigation by passing Browsing.
            If Mode.ToString = Utility.EnumDataMode.[New].ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.Browsing)
            ElseIf Mode.ToString = Utility.EnumDataMode.OpeningForm.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = True
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
            ElseIf Mode.ToString = Utility.EnumDataMode.Browsing.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                ' In Browsing, Update and Delete are enabled only when they appear in the user's
                ' control list.
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)

                grdAllRecords.Enabled = True
                grdAllRecords.Focus()

            ElseIf Mode.ToString = Utility.EnumDataMode.Deleting.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Focus()
            End If


            ' These checks run for every mode after the branch above and can only disable buttons.
            ' For example, OpeningForm enables Update, and it is switched off again here when the
            ' user lacks that right.
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            ' The grid bar's print and export buttons and the form's own btnPrint are separate
            ' controls, so each has its own rights check below.
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
            If mobjControlList.Item("btnUpdate") Is Nothing Then
                btnUpdate.Enabled = False
            End If


            If mobjControlList.Item("btnPrint") Is Nothing Then
                btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' No body, so it returns False, the Boolean default; nothing is deleted from this form.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Only creates an empty model. GetAllRecords and UpdateStatus build their own.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New Model.Customer
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' An empty Condition restricts the list through OnlyApplied. Any non-empty text, such as "All
    ''' Members", lifts that restriction; the text itself is not passed on.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            mobjModel = New Model.Customer
            With mobjModel
                .Shop.ShopID = UiCtrlCustomerCode.SelectedCustomerShopID
                .MemberID = UiCtrlCustomerCode.CustomerID
                ' The member number is taken from characters 5 to 10 of the code text. For
                ' example, "ABCD001234" gives Mid = "001234" and Val = 1234. Empty text gives 0,
                ' and so does text that does not start with digits at position 5.
                .MemberNo = IIf(UiCtrlCustomerCode.Text = String.Empty, 0, Val(Mid(UiCtrlCustomerCode.Text, 5, 6)))
                ' OnlyApplied is True only when no condition is given.
                .OnlyApplied = IIf(Condition.ToString = String.Empty, True, False)

                If Me.chkIncludeExpiredMembers.Checked = True Then
                    .ShowExpired = True
                Else
                    .ShowExpired = False
                End If
            End With

            Dim objDal As New DAL.CustomerDAL
            Dim objDT As DataTable = objDal.GetAll(mobjModel)
            ' The grid's structure is cleared and rebuilt from the new table, so the column layout
            ' has to be reapplied straight after.
            grdAllRecords.DataSource = objDT
            grdAllRecords.ClearStructure()
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            Call ModUtlGlobalFunctions.AddEmployeeTypeListToHashTable()
        Catch Ex As Exception
            Throw Ex
        Finally
            ' Runs on success and on failure alike, so mobjModel is always Nothing when this
            ' returns.
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Its Try block is empty, so it returns False, the Boolean default.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim blnError As Boolean = False
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unchecking chkDisplayAllMembers raises its CheckedChanged handler when it was checked, and
    ''' that handler reloads the grid. The explicit GetAllRecords then loads it again, so the grid
    ''' can load twice. Both loads run with the code box empty, so the member number is 0.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            UiCtrlCustomerCode.Text = String.Empty
            chkDisplayAllMembers.Checked = False
            GetAllRecords()
            UiCtrlCustomerCode.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Only OpeningForm and Browsing change the buttons. Any other mode, including New and
    ''' Deleting, leaves them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.EnumDataMode.OpeningForm Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.Browsing Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Flow: check that the grid has edits, ask for confirmation, save the ticked rows, then
    ''' reload. The reload runs whether the user answers Yes or No, so unconfirmed ticks are lost.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            Dim dtUpdate As New DataTable

            ' DataSource is late-bound here, so GetChanges is called on the bound DataTable at run
            ' time. It returns Nothing when no row is Modified, and that case is turned into the
            ' "no change" message.
            dtUpdate = grdAllRecords.DataSource.GetChanges(DataRowState.Modified)
            If dtUpdate Is Nothing Then
                Throw New Exception(ModUtlGlobalFunctions.GetMessageString("gMsgNoChangeInGridValidation"))
            End If

            If MessageBox.Show(ModUtlGlobalFunctions.GetMessageString("gMsgMemberCardPrConfirm"), "Customer Card Printing", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' UpdateStatus must only run once the check above has found modified rows, because
                ' it reads the same change set without checking for Nothing.
                If UpdateStatus() Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgAfterUpdate"))
                End If
            End If

            ' The reload uses the same filter as the display-all check box, so the list keeps the
            ' scope the user was viewing.
            If chkDisplayAllMembers.Checked = True Then
                Call GetAllRecords("All Members")
            Else
                Call GetAllRecords()
            End If

        Catch Ex As Exception
            ' Only the duplicate-name and duplicate-code messages are shown here. Every other
            ' error, including the "no change" one, goes back to the caller, which shows it.
            If Ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ModUtlGlobalFunctions.ShowErrorMessage(Ex.Message)
            ElseIf Ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateCode") Then
                ModUtlGlobalFunctions.ShowErrorMessage(Ex.Message)
            Else
                Throw Ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Example: a grid holding exactly one record goes to the else branch. The grid is disabled,
    ''' and the New mode leaves the navigation buttons as they were.
    ''' </summary>
    Private Sub SetNavigation()
        Try
            If grdAllRecords.RecordCount > 1 Then
                SetNavigationButtons(Utility.EnumDataMode.Browsing)
                grdAllRecords.Enabled = True
            Else
                SetNavigationButtons(Utility.EnumDataMode.[New])
                grdAllRecords.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Collects the modified rows whose Flag is True and saves them as printed in a single DAL
    ''' call. It returns True only when the DAL reports success; otherwise it falls through to
    ''' False.
    ''' </summary>
    Private Function UpdateStatus() As Boolean

        Dim dtGridUpdate As DataTable            'Temp table for grid update
        Dim intUpdatedRowCount As Integer


        Try
            Dim intCtrl As Integer

            dtGridUpdate = New DataTable
            dtGridUpdate = grdAllRecords.DataSource.GetChanges(DataRowState.Modified)
            intUpdatedRowCount = dtGridUpdate.Rows.Count
            Dim arlCardprint As New ArrayList
            For intCtrl = 0 To intUpdatedRowCount - 1
                ' A row that was ticked and then unticked still counts as Modified, but it is
                ' skipped here. Each selected row becomes "MemberId&ShopID" text: member 57 in
                ' shop 3 gives "57&3".
                If CType(dtGridUpdate.Rows(intCtrl).Item(EnumGridMembershipCardsPrinting.Flag), Boolean) = True Then
                    'Code to Update status
                    arlCardprint.Add(dtGridUpdate.Rows(intCtrl).Item(EnumGridMembershipCardsPrinting.MemberId).ToString + "&" + dtGridUpdate.Rows(intCtrl).Item(EnumGridMembershipCardsPrinting.ShopID).ToString)

                End If
            Next

            ' The model carries only activity-log details here. The members to update travel in
            ' the array list.
            mobjModel = New Model.Customer
            With mobjModel
                .ActivityLog.ShopID = -1

                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Customer Club"
                .ActivityLog.UserID = ModUtlVariables.gObjUserInfo.UserID
            End With

            Dim objDAL As New DAL.CustomerDAL

            ' The DAL is still called when no modified row is ticked, with an empty list.
            If objDAL.Update_CustomerCardPrint(mobjModel, arlCardprint) Then
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Does nothing when the grid is empty. It clears tblTempSelection, inserts one row per ticked
    ''' member, registers the report parameters and opens the viewer without waiting for it.
    ''' </summary>
    Private Sub PrintReport()
        Dim objModel As New DALReports
        Try
            If grdAllRecords.RecordCount > 0 Then
                Dim rptVew As rptViewer

                ' The table is emptied before anything is checked, so it stays empty even when no
                ' member turns out to be ticked.
                Dim StrSQL As String = "Delete From tblTempSelection"
                objModel.ExecuteQuery(StrSQL, "", Nothing)

                Dim strCondition As String = ""
                Dim objDTCopy As New DataTable
                Dim intCtrl As Integer
                Dim lngMemberID As Long
                Dim strName As String
                Dim shopid As Integer

                objDTCopy = grdAllRecords.DataSource.Copy()
                ' This marks every row of the copy Unchanged. The grid's own table keeps its ticks
                ' as changes, so Update still logs the printed cards.
                objDTCopy.AcceptChanges()
                intCtrl = 0

                ' Rows are read by the counter intCtrl, which advances once per loop and so
                ' follows the For Each position.
                For Each dtr As DataRow In objDTCopy.Rows
                    ' Flag is converted from its text, so it must hold True or False. An empty
                    ' value would make the conversion throw, and the print handler would show that
                    ' error.
                    If CType(objDTCopy.Rows(intCtrl).Item(EnumGridMembershipCardsPrinting.Flag).ToString(), Boolean) Then
                        lngMemberID = CType(objDTCopy.Rows(intCtrl).Item(EnumGridMembershipCardsPrinting.MemberId).ToString(), Long)
                        strName = objDTCopy.Rows(intCtrl).Item(EnumGridMembershipCardsPrinting.MemberNo).ToString()
                        shopid = CType(objDTCopy.Rows(intCtrl).Item(EnumGridMembershipCardsPrinting.ShopID).ToString(), Integer)
                        ' strCondition only serves to mark that at least one ticked row was found.
                        strCondition = lngMemberID & strName

                        ' Values go in by position: member number as quoted text with single
                        ' quotes doubled, then member ID and shop ID as numbers. The column order
                        ' of tblTempSelection must match.
                        StrSQL = "Insert into tblTempSelection values('" & strName.Replace("'", "''") & "'," & lngMemberID & "," & shopid & ")"
                        objModel.ExecuteQuery(StrSQL, "", Nothing)
                    End If
                    intCtrl = intCtrl + 1
                Next

                ' No ticked row: the error is shown and no viewer opens.
                If strCondition = "" Then
                    ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgNoMemberSelected"))
                    Exit Sub
                Else

                End If
                ' Parameters must be registered before the viewer is created.
                FunAddReportPramaters()
                rptVew = New rptViewer
                rptVew.Text = Me.Text
                rptVew.Show()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report path and the print and export rights as "True" or "False" text from the
    ''' user's control list. It stores them under one key in the global hash table.
    ''' </summary>
    Public Sub FunAddReportPramaters()
        Try
            'Passing Parameters
            Dim gObjMyAppHashTable As Hashtable = New Hashtable
            gObjMyAppHashTable.Add("ReportPath", "\Customer Reports\rptMembershipCards.rpt")
            If mobjControlList.Item("btnPrint") Is Nothing Then
                gObjMyAppHashTable.Add("PrintRights", "False")
            Else
                gObjMyAppHashTable.Add("PrintRights", "True")
            End If
            If mobjControlList.Item("btnExport") Is Nothing Then
                gObjMyAppHashTable.Add("ExportRights", "False")
            Else
                gObjMyAppHashTable.Add("ExportRights", "True")
            End If

            ' Hashtable.Add throws when the key is already present, so the ReportDefAndPara entry
            ' must be absent each time this runs.
            Utility.gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.ReportDefAndPara, gObjMyAppHashTable)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Private Sub Functions"

    Private Sub frmEmployeeType_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Order matters: the rights list is loaded first because ApplySecurity reads it, and
    ''' ReSetControls then loads the grid.
    ''' </summary>
    Private Sub frmCustomerReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            Call SetButtonImages()
            ApplySecurity(Utility.EnumDataMode.OpeningForm)
            ReSetControls()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removing the handler before adding it keeps it attached once however often the form is
    ''' activated. RemoveHandler does nothing when the handler is not attached.
    ''' </summary>
    Private Sub frmCustomerReceipt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
            AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for the toolbar buttons; it dispatches on the clicked button's name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim strButtonName As String
            Dim btnButton As Button
            btnButton = CType(sender, Button)
            strButtonName = btnButton.Name

            If strButtonName = btnNew.Name Then
                ReSetControls()
            ElseIf strButtonName = btnSave.Name Then
                Save()
            ElseIf strButtonName = btnUpdate.Name Then
                Update()
            ElseIf strButtonName = btnDelete.Name Then
                Delete()
            ElseIf strButtonName = btnCancel.Name Then
                ' Cancel calls the selection-changed handler, which has an empty body.
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf strButtonName = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        Finally
            ' Clears the model after every button action, even one that failed.
            mobjModel = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Moves the grid's current row; Previous stops at the first row.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim strButtonName As String
            Dim btnButton As Button
            btnButton = CType(sender, Button)
            strButtonName = btnButton.Name

            If strButtonName = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf strButtonName = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf strButtonName = btnNext.Name Then
                ' Next checks only the lower bound before adding one to the row.
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf strButtonName = btnLast.Name Then
                ' With an empty grid, RowCount - 1 is -1.
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Each Ctrl shortcut runs only while its button is enabled, so the shortcuts follow the same
    ''' mode and rights rules as the buttons.
    ''' </summary>
    Private Sub frmCustomerReceipt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Comparison binds tighter than And, so this reads as Control held And (KeyCode = S).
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
                If btnCancel.Enabled Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            ElseIf e.Control And e.KeyCode = Keys.P Then
                If btnPrint.Enabled Then
                    PrintReport()
                End If
            End If


        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlCustomerCode_GetCustomer(ByVal sender As uiCtrlCustomerCode) Handles UiCtrlCustomerCode.GetCustomer
    End Sub
    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            PrintReport()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Clearing the code box first means the reload is not filtered by a stale member number,
    ''' because GetAllRecords then uses 0.
    ''' </summary>
    Private Sub chkDisplayAllMembers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayAllMembers.CheckedChanged
        Try
            UiCtrlCustomerCode.Text = String.Empty
            If chkDisplayAllMembers.Checked = True Then
                Call GetAllRecords("All Members")
            Else
                Call GetAllRecords()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Searching always reloads without a condition, so OnlyApplied is True even when the
    ''' display-all box is checked.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Try
            If UiCtrlCustomerCode.Text = String.Empty Then
                ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgNoMemberProvidedForSearch"))
                Exit Sub
            Else
                Call GetAllRecords()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Try
            ReSetControls()

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets Flag on every row the grid returns from GetRows, ticking or unticking all of them.
    ''' </summary>
    Private Sub ChkSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSelectAll.CheckedChanged
        Try
            Dim grdRow As Janus.Windows.GridEX.GridEXRow
            If ChkSelectAll.Checked = True Then
                For Each grdRow In grdAllRecords.GetRows
                    ' Each value is set inside BeginEdit and EndEdit so it is committed to the
                    ' bound row like a manual tick, and Update then finds the row as Modified.
                    grdRow.BeginEdit()
                    grdRow.Cells(EnumGridMembershipCardsPrinting.Flag).Value = True
                    grdRow.EndEdit()
                Next
            Else
                For Each grdRow In grdAllRecords.GetRows
                    grdRow.BeginEdit()
                    grdRow.Cells(EnumGridMembershipCardsPrinting.Flag).Value = False
                    grdRow.EndEdit()
                Next
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reuses the display-all handler, so the reload keeps the current all-members choice and also
    ''' clears the code box.
    ''' </summary>
    Private Sub chkIncludeExpiredMembers_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIncludeExpiredMembers.CheckedChanged
        Try

            Call chkDisplayAllMembers_CheckedChanged(Nothing, Nothing)

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

End Class
