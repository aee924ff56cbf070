' Shows a ledger for one account of the current shop over a chosen date range: an opening balance,
' the transactions in the range labelled Received or Paid, and a closing balance. On load the form
' reads its permitted control list, fills the account combo, disables the editing buttons and sets
' a one-year range ending on the server date. Generating the report validates the dates, runs the
' opening-balance query and then the detail query, binds the grid and reapplies its column
' settings. It then adds the grid's Amount total to the opening figure. Every editing button and
' Exit simply close the form.
Imports Utility
Imports Utility.Utility
Imports System.Windows.Forms
Imports DAL

Public Class frmAccountLedger
    Implements IGeneral

    ''' <summary>
    ''' Names of the controls the user may use on this form, loaded in the Load handler.
    ''' ApplySecurity indexes it, so it must be loaded before ApplySecurity runs or that call
    ''' throws.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Column positions in the ledger grid. RetrieveStructure builds the columns in the order of
    ''' the detail query's SELECT list, so these indexes hold only while that order stays date,
    ''' label, amount, comments, record id.
    ''' </summary>
    Private Enum EnumGrid
        Dated = 0
        Action = 1
        Amount = 2
        Comments = 3
        AccountID = 4
    End Enum
    Private strQry As System.Text.StringBuilder
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    ''' <summary>
    ''' Binds the account combo to the accounts linked to the current shop, sorted by name. A
    ''' placeholder row with account_id 0 goes in at index 0. It is filled by position, so the query
    ''' must keep the name first and the id second.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim oT As DataTable
            Dim [oR] As DataRow
            Dim strQuery As String = "select a.field_name as Account_Name, b.account_id " & _
                                     " From tblDefAccountHeads a, tblAccountShopBAB b " & _
                                     " where a.account_id = b.account_id  " & _
                                     " and b.shop_id = '" & gObjUserInfo.ShopInfo.ShopID & "'" & _
                                     " Order By a.field_name "
            Dim dalreports As New DALReports
            oT = dalreports.GetDataTable(strQuery)
            [oR] = oT.NewRow
            [oR](0) = gstrComboZeroIndexString
            [oR](1) = 0
            oT.Rows.InsertAt([oR], 0)
            ddlAccount.DisplayMember = "Account_Name"
            ddlAccount.ValueMember = "account_id"
            ddlAccount.DataSource = oT
            ddlAccount.SelectedIndex = 0

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGrid.AccountID).Visible = False
            ' Builds the amount pattern from the global rounding setting: 0 gives "###,###,##0"
            ' and 2 gives "###,###,##0.00". The total row uses the same pattern, and the Sum
            ' aggregate shows the period total in the grid footer.
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' View and NoData both disable all four navigation buttons, and only Data enables them.
    ''' ApplySecurity passes View, so they stay off on this form.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.NoData Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Data Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ddlAccount.SelectedIndex = 0
            ' Both dates come from the server clock with the time removed by .Date, so the default
            ' range is whole days, starting exactly one year before the server date.
            dtpFromDate.Value = DateAdd(DateInterval.Year, -1, CBOCollectionDAL.GetServerDateTime.Date)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Disables every record-editing button and leaves the grid enabled for viewing. Export and
    ''' print stay enabled only when their names appear in the permitted control list.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(EnumDataMode.View)
            grdAllRecords.Enabled = True

            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The only rule is that the start date may not be after the end date. Equal dates pass and
    ''' give a one-day range. On failure it shows the message, focuses the start date and returns
    ''' False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgEndDateValidation"))
                dtpFromDate.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    ''' <summary>
    ''' Builds both queries from the selected account, the date range and the shop. Dates are
    ''' written as yyyy-MM-dd with the invariant culture, so the SQL text doesn't depend on the
    ''' machine's locale. Each transaction_date is cut to its first 11 characters before conversion,
    ''' so only the day part is compared.
    ''' </summary>
    Private Sub ShowResult()
        Dim dr As DataRow
        Dim dt As DataTable
        Dim stBd As System.Text.StringBuilder
        Try
            ' Returns before validation, without any message, when the combo has no selected
            ' value.
            If ddlAccount.SelectedValue Is Nothing Then Exit Sub
            stBd = New System.Text.StringBuilder
            If Not IsValidate() Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            stBd.AppendLine("select sum(amount) as OpeningBalance from tblAccountTransactions ")
            stBd.AppendLine(" where account_id = '" & ddlAccount.SelectedValue & "'")
            ' The strict "<" leaves the start date out of the opening balance. The detail query
            ' uses ">=", so each transaction is counted once, either in the opening balance or in
            ' the period.
            stBd.AppendLine(" and convert(datetime , left(transaction_date, 11)) < '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "'")
            stBd.AppendLine(" and shop_id ='" & gObjUserInfo.ShopInfo.ShopID & "'")
            Dim dalReports As New DALReports
            dr = dalReports.ReturnDataRow(stBd.ToString(), Nothing)
            ' Val turns the summed value into a number. A null sum becomes an empty string through
            ' ToString, and Val gives 0 for it.
            If Not dr Is Nothing Then
                txtOpening.Text = Val(dr(0).ToString)
                stBd = New System.Text.StringBuilder
                ' Rows with amount of zero or more are labelled Received and negative rows Paid,
                ' while Amount keeps its sign. For example, -500 shows as Paid -500. Both halves
                ' of the UNION share the date and shop filters.
                stBd.AppendLine("select transaction_date as Dated, 'Received' as Action , Amount , Comments, account_record_id  from tblAccountTransactions ")
                stBd.AppendLine(" where account_id = " & ddlAccount.SelectedValue)
                stBd.AppendLine(" and convert(datetime , left(transaction_date, 11)) >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "' and convert(datetime , left(transaction_date, 11)) <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "'")
                stBd.AppendLine(" and amount >=0 ")
                stBd.AppendLine(" and shop_id ='" & gObjUserInfo.ShopInfo.ShopID & "'")
                stBd.AppendLine(" UNION ")
                stBd.AppendLine(" select transaction_date, 'Paid', amount, Comments, account_record_id from tblAccountTransactions ")
                stBd.AppendLine(" where account_id = " & ddlAccount.SelectedValue)
                stBd.AppendLine(" and convert(datetime , left(transaction_date, 11)) >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "' and convert(datetime , left(transaction_date, 11)) <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "' ")
                stBd.AppendLine(" and amount < 0 ")
                stBd.AppendLine(" and shop_id ='" & gObjUserInfo.ShopInfo.ShopID & "'")

                stBd.AppendLine(" Order by transaction_date asc")
                Dim dalReports2 As New DALReports
                dt = dalReports2.GetDataTable(stBd.ToString)
                ' Resetting DataSource and calling RetrieveStructure rebuilds the columns from the
                ' new table, which drops earlier column settings. That is why ApplyGridSettings
                ' must run after every bind.
                grdAllRecords.DataSource = Nothing
                grdAllRecords.DataSource = dt
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings()
            Else
                ' With no row returned, the opening balance is set to 0 and the grid is not
                ' rebound. The closing figure below is then computed from whatever the grid
                ' currently holds.
                ShowInformationMessage(GetMessageString("gMsgSearchDateValidation"))
                txtOpening.Text = 0
            End If

            ' Closing equals opening plus the Amount total, and Paid rows lower it because they
            ' are negative. An opening of 1,000 with Received 300 and Paid -200 gives 1,100.
            txtClosing.Text = Val(txtOpening.Text) + grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGrid.Amount), Janus.Windows.GridEX.AggregateFunction.Sum)

        Catch ex As Exception
            Throw ex
        Finally
            ' Finally runs on every exit from the Try, including the early Exit Sub lines and
            ' errors, so the wait cursor is always restored.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' The order matters: the control list must exist before ApplySecurity reads it, and the combo
    ''' must be filled before ReSetControls selects index 0.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)

            FillCombos()
            ApplySecurity(EnumDataMode.View)
            ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(True)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exit and all five editing buttons share this handler, so each of them just closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form only while the Exit button is enabled.
            If e.Control And e.KeyCode = Windows.Forms.Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The report is rebuilt only from this button. Changing the account or the dates has no
    ''' handler here, so the grid stays as it is until this is clicked.
    ''' </summary>
    Private Sub btnGenerateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateButton.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
