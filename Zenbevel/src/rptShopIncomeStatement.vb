' Collects a shop and a date range, checks them, and places a Hashtable of report settings and
' query parameters into gObjMyAppHashTable under ReportsCollection before opening a new rptViewer.
' Load must run first: it fills mobjControlList, the shop combo and the default dates, and its
' order matters. Setup calls ApplySecurity, which disables the data buttons, and then
' ReSetControls. When the decrypted "Version" setting equals 1, SetConfigurationBaseSetting picks
' the shop itself and hides the picker. The IGeneral save, update, delete and grid members have no
' body, so the form only produces reports.
#Region " Namespaces "
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Zenbevel.DAL.CBOCollectionDAL
Imports Zenbevel.Utility
Imports Zenbevel.ModUtlGlobalFunctions
#End Region

Public Class rptShopIncomeStatement
    Implements IGeneral
    Implements IReportsInterface

#Region " Global Declaration "
    ''' <summary>
    ''' Filled on Load from GetFormSecurityControls(Me.Name); FunAddReportPramaters only checks
    ''' whether the keys btnPrint and btnExport are present, so this must be loaded before a report
    ''' is generated.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty
    ''' <summary>
    ''' Receives the IDs passed by lstShopInfo's selection event; nothing else in this form reads
    ''' it.
    ''' </summary>
    Dim strShops As String
#End Region

#Region " Form Events "
    ''' <summary>
    ''' Builds a new Hashtable on each call, so settings never leak between reports. It carries
    ''' display values for the report header and "@"-prefixed values for the query. Any exception is
    ''' rethrown for btnGenerateReport_Click to show.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

        Dim Id As Integer

        Try
            Dim mCollection As New Hashtable
            mCollection.Add("ReportPath", "\Account Reports\rptRevenueOtherIncome.rpt")
            mCollection.Add("mShopName", cboShop.Text)
            ' Display dates are day-first (dd/MM/yyyy), while the @FromDate and @ToDate values
            ' below use year-first (yyyy-MM-dd) for the query, so the same picker value appears
            ' twice in different orders.
            mCollection.Add("mFromDate", Format(dtpFromDate.Value, "dd/MM/yyyy"))
            mCollection.Add("mToDate", Format(dtpToDate.Value, "dd/MM/yyyy"))
            mCollection.Add("blnEnablePointInValue", gintAmountRound)
            ' Convert.ToBoolean on a string accepts only "True" or "False" (any case); any other
            ' stored text raises a FormatException that ends report generation.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString()) Then
                mCollection.Add("ShowHeader", True)
            Else
                mCollection.Add("ShowHeader", False)
            End If
            ' SelectedValue comes from the "Shop ID" column bound in FillCombos; with no selection
            ' it is Nothing, and ToString fails before any parameter is stored.
            Id = CType(cboShop.SelectedValue.ToString, Integer)


            mCollection.Add("@ShopId", Id)
            mCollection.Add("@FromDate", Format(dtpFromDate.Value, "yyyy-MM-dd"))
            mCollection.Add("@ToDate", Format(dtpToDate.Value, "yyyy-MM-dd"))

            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString()) Then
                mCollection.Add("ShowAddress", True)
            Else
                mCollection.Add("ShowAddress", False)
            End If

            mCollection.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            mCollection.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))

            ' The NameValueCollection indexer returns Nothing for a missing key, so each right is
            ' "True" only when the security list names that button; rights are passed as strings,
            ' not Booleans.
            If mobjControlList("btnPrint") Is Nothing Then
                mCollection.Add("PrintRights", "False")
            Else
                mCollection.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                mCollection.Add("ExportRights", "False")
            Else
                mCollection.Add("ExportRights", "True")
            End If

            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportsCollection, mCollection)

        Catch ex As Exception

            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: validation must pass before the parameters are stored, and the viewer is
    ''' created only after the collection has been added. Each click opens a separate, non-modal
    ''' viewer.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate() = False Then Exit Sub
            FunAddReportPramaters()
            Dim rpt As New rptViewer
            rpt.Text = Me.Text
            rpt.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+N resets only while btnNew is enabled; ApplySecurity disables it on Load and
            ' nothing in this form re-enables it.
            If e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()

            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                ' Ctrl+X closes the form while btnExit is enabled.
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security list is read first, then the combo is filled so ReSetControls has rows
            ' when it sets SelectedIndex to 0.
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            ApplySecurity(Utility.EnumDataMode.MODE_NEW)
            ReSetControls()
            UiCtrlReportTemplate1.ConfigureControl()
            lstShopInfo.Visible = False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub

    ''' <summary>
    ''' Every toolbar button, including Save, Update and Delete, simply closes this report form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnSave.Click, btnNew.Click, btnDelete.Click, btnCancel.Click, btnUpdate.Click
        Me.Close()
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Template index 0 restores the default: the first shop, except under Version 1, where
            ' SetConfigurationBaseSetting has already forced index 1.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), SymmetricEncryption.mconEncryptionKey)) <> 1 Then
                    cboShop.SelectedIndex = 0
                End If
            Else
                ' Rows.Find needs the template table's primary key on the control-name column; the
                ' row's Key_Values is converted to an integer shop ID.
                cboShop.SelectedValue = CInt(tbl.Rows.Find(cboShop.Name).Item("Key_Values"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region " Functions & Methods "

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' The cached Shops table is copied so that binding the combo does not tie its position
            ' or edits to the shared global table.
            Dim dttShops As DataTable = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy
            cboShop.DisplayMember = "Shop"
            cboShop.ValueMember = "Shop ID"
            cboShop.DataSource = dttShops

            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each check exits at its first failure with False after showing a message and moving focus to
    ''' the offending picker.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        Dim _IsValidate As Boolean
        Try
            If IsDate(dtpFromDate.Value) = False Then

                ShowErrorMessage(GetMessageString("gMsgFromDateValidation"))
                dtpFromDate.Value = dtpFromDate.Value.AddMonths(-1)
                dtpFromDate.Focus()
                _IsValidate = False
                Exit Function
            End If

            'Checking ToDate format
            If IsDate(dtpToDate.Value) = False Then

                ShowErrorMessage(GetMessageString("gMsgToDateValidation"))
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
                dtpToDate.Focus()
                _IsValidate = False
                Exit Function
            End If

            'Checking ToDate against FromDate
            If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                _IsValidate = False
                Exit Function
            End If

            _IsValidate = True
        Catch ex As Exception
            Throw ex
        End Try
        Return _IsValidate
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' The from-date is one month before the server date.
            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date.AddMonths(-1)
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            cboShop.Focus()
            ' SelectedIndex 0 throws when the combo has no rows; the exception is rethrown to
            ' Load, which shows it.
            cboShop.SelectedIndex = 0
            ' Runs last so that the Version 1 rule can override the index set just above.
            SetConfigurationBaseSetting()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Mode is ignored; data buttons are always disabled and navigation is set as for a new record.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.EnumDataMode.MODE_NEW)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' MODE_PRINT and MODE_NEW disable the record-navigation buttons and LOADING enables
            ' them; any other mode leaves them as they are.
            If Mode = Utility.EnumDataMode.MODE_PRINT Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.LOADING Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.EnumDataMode.MODE_NEW Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub


    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub


#End Region

#Region "IReportsInterface"
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
    End Function
#End Region


    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' The stored "Version" value is decrypted and parsed as a number; a value that cannot
            ' be decrypted or parsed lands in the handler below.
            If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), SymmetricEncryption.mconEncryptionKey)) = 1 Then

                If cboShop.Items.Count > 0 Then
                    cboShop.SelectedIndex = 1
                End If
                cboShop.Visible = False
                lblShop.Visible = False

            End If
        Catch ex As Exception
            ' Errors are shown here rather than rethrown, so ReSetControls and Load continue past
            ' a failed configuration check.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub cboShop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShop.SelectedIndexChanged

    End Sub
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        ' e.IDs is kept as delivered by the list control, without parsing.
        strShops = e.IDs
    End Sub
End Class
