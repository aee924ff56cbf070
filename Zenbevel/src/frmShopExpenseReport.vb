' Builds a shop expense report for a date range, limited to the shops and expense accounts the
' user picks. Load fetches the form's security list, fills the two selection lists, disables every
' editing and navigation button, and sets up the report template control. The lists' selection
' events store the chosen ID strings in strExpense and strShops. Generate validates the inputs,
' and ShowResult passes those strings with the dates and a Detail or Summary type to
' ShopExpenseReport.GetRecords and binds the result to the grid. Picking a report template either
' restores defaults or reloads saved choices from a table.
Imports System.Data
Imports System.Text

Imports Utility
Imports DAL
Imports System.Windows.Forms

Public Class frmShopExpenseReport
    Implements IGeneral

#Region "Class Variables"

    ''' <summary>
    ''' Filled in Load from GetFormSecurityControls for this form's name; ApplySecurity disables
    ''' export or print when the key "btnExport" or "btnPrint" is absent, so it must be loaded
    ''' before ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Set only by the two lists' SelectedIndexChaned handlers and passed unchanged to GetRecords
    ''' as the shop and expense filters.
    ''' </summary>
    Private strExpense As String, strShops As String

#End Region

#Region "CurrentForm_Level_Events"

#Region "Form_Load"

#Region "Shortcut Keys"

    Private Sub frmShopExpenseReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Ctrl+S, U, D and N act only when their buttons are enabled, and ApplySecurity disables all
    ''' four. Comparison binds tighter than And, so each test reads as Control And (KeyCode = key).
    ''' </summary>
    Private Sub frmShopExpenseReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls("Save")
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try

    End Sub

#End Region

    Private Sub frmShopExpenseReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Fetched first because ApplySecurity, called below, reads this collection and would
            ' fail on Nothing.
            mobjControlList = GetFormSecurityControls(Me.Name)

            SetButtonImages()
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Disabled)
            UiCtrlReportTemplate1.ConfigureControl()
            ' Set after the template is configured, so the from date starts 15 days before today;
            ' for example, on the 20th it becomes the 5th.
            dtpFromDate.Value = Now.Date.AddDays(-15)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' ShowResult rethrows its errors, so a failure is shown here and the title and column changes
    ''' are skipped.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            If IsValidate(EnumDataMode.Disabled) = False Then Exit Sub

            ShowResult()
            ' Overwrites the plain title ShowResult sets when records are found, so the shown
            ' title always carries the date range.
            Me.UiCtrlGridBar1.txtGridTitle.Text = "Shop Expense Report, From - " & FormatDateTime(Me.dtpFromDate.Value, DateFormat.ShortDate) & " To - " & FormatDateTime(Me.dtpToDate.Value, DateFormat.ShortDate)
            ' Detail shows the date and comment columns; Summary hides them, since those columns
            ' are not meaningful per summed row.
            If optDetailReport.Checked Then
                Me.grdAllRecords.RootTable.Columns(EnumGrid.TransactionDate).Visible = True
                Me.grdAllRecords.RootTable.Columns(EnumGrid.Comments).Visible = True

            ElseIf optSummaryReport.Checked Then
                Me.grdAllRecords.RootTable.Columns(EnumGrid.TransactionDate).Visible = False
                Me.grdAllRecords.RootTable.Columns(EnumGrid.Comments).Visible = False
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try

    End Sub

    Private Sub ShowResult()
        Try
            ShowProgressBar("", Me)

            ' Left empty, so the filter applied below receives an empty condition string.
            Dim strCondition As New StringBuilder
            Dim tblRecords As DataTable, reportType As String
            ' Any state other than Detail checked, including neither option checked, requests a
            ' Summary.
            If optDetailReport.Checked Then
                reportType = "Detail"
            Else
                reportType = "Summary"
            End If

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            tblRecords = New ShopExpenseReport().GetRecords(dtpFromDate.Value, dtpToDate.Value, strShops, strExpense, reportType)

            ' The grid is cleared, bound to the raw table, then rebound to the filtered copy.
            Me.grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()

            grdAllRecords.DataSource = tblRecords
            Application.DoEvents()

            grdAllRecords.DataSource = Utility.GetFilterDataFromDataTable(tblRecords, strCondition.ToString)
            ' With rows, the result tab is shown and the grid formatted. With none, a not-found
            ' message appears. EndProgressBar runs after either branch as well.
            If grdAllRecords.RecordCount > 0 Then


                TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                ApplyGridSettings()
                Me.grdAllRecords.Row = 0
                Me.UiCtrlGridBar1.txtGridTitle.Text = "Shop Expense Report"
            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
            EndProgressBar(Me)
        Catch Ex As Exception
            EndProgressBar(Me)
            ' Ends the progress bar first so a failure does not leave it showing, then hands the
            ' error to the caller.
            Throw Ex
        End Try
    End Sub

    Private Sub lstExpense_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstExpense.SelectedIndexChaned
        strExpense = e.IDs
    End Sub


    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        strShops = e.IDs
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmShopExpenseReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

#Region "Combo selection change"

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 loads defaults from the server date; for example, a server date of 31 March
            ' gives a from date of 28 or 29 February, because AddMonths clamps the day. Other
            ' entries restore only the expense selection and the two report options, not shops or
            ' dates, from rows keyed by control name. Rows.Find needs a primary key, and a missing
            ' row leads to an error message.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().Date.AddMonths(-1)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
                optDetailReport.Checked = True
                optSummaryReport.Checked = False

            Else
                lstExpense.SelectItemsByIDs(CStr(tbl.Rows.Find(lstExpense.Name)("Key_Values")))
                optDetailReport.Checked = CBool(tbl.Rows.Find(optDetailReport.Name)("Key_Values"))
                optSummaryReport.Checked = CBool(tbl.Rows.Find(optSummaryReport.Name)("Key_Values"))
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub
#End Region

#End Region


#Region "Apply Security & Change Mode"

    ''' <summary>
    ''' Mode and Condition are ignored; the result is the same for every call.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Disabled)

            ' The grid stays enabled even though every editing button is off, so results can still
            ' be browsed.
            grdAllRecords.Enabled = True

            'export icon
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

#End Region

#Region "Get All Records & Fill Combos"

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        ' The shop list is set up as a search-help list with magnifier and reset buttons.
        Try
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()

            ' DataSource is cleared and set again last, so the list binds once with "Name" shown
            ' and "account_id" as each item's value.
            lstExpense.ListItem.DataSource = Nothing
            lstExpense.ListItem.DisplayMember = "Name"
            lstExpense.ListItem.ValueMember = "account_id"
            lstExpense.ListItem.DataSource = New ShopExpenseReport().GetExpense

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

#End Region

#Region "Fill Model"

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

#End Region

#Region "Control Reset"

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' Checks run in order and stop at the first failure, showing its message and returning False.
    ''' Only the date parts are compared, so equal days with different times pass. At least one
    ''' expense and one shop must be selected.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
            Return False
        ElseIf lstExpense.ListItem.SelectedItems.Count <= 0 Then
            ShowValidationMessage(GetMessageString("gMsgExpenseValidation"))
            Return False
        ElseIf lstShopInfo.ListItem.SelectedItems.Count <= 0 Then
            ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
            Return False
        End If
        Return True

    End Function
#End Region

#Region "Set Navigation Buttons"

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try
            ' New and Disabled both turn the four navigation buttons off and Edited turns them on;
            ' any other mode leaves them unchanged.
            If Mode = EnumDataMode.[New] Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.Edited Then

                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.Disabled Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            End If

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

#End Region

#Region "Apply Grid Settings"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        grdAllRecords.RootTable.Columns(EnumGrid.TransactionDate).FormatString = Utility.gstrDisplayDateFormat
        ' The decimal places follow gintAmountRound. For 0 the format is "###,###,##0"; for 2 it
        ' is "###,###,##0.00", so 1234.5 shows as "1,234.50". The total row uses the same rule.
        grdAllRecords.RootTable.Columns(EnumGrid.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGrid.Amount).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
        grdAllRecords.RootTable.Columns(EnumGrid.Amount).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        grdAllRecords.RootTable.Columns(EnumGrid.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGrid.Comments).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near
        grdAllRecords.RootTable.Columns(EnumGrid.Comments).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near

        ' Captions are applied last, looked up by form and grid name.
        ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, grdAllRecords)
    End Sub

#End Region

#Region "Save Delete Update "

    ''' <summary>
    ''' Save, Delete and Update have empty bodies, so they return False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

#End Region

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Values 0 to 3 index grid columns by position, so this order must match the column order of
    ''' the table GetRecords returns.
    ''' </summary>
    Private Enum EnumGrid
        ExpenseName
        TransactionDate
        Amount
        Comments
    End Enum
End Class
