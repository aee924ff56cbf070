' Report form that lets the user pick one or more shops and, optionally, a date range, then opens
' a bank deposit report for that selection. On load it reads the form's security controls, fills
' the shop list and disables every data-editing and navigation button; most IGeneral members have
' empty bodies. Each shop selection change stores the chosen IDs in strShops. Generate validates
' the input, asks ShopBankDepositReport to fetch records, puts the report parameters into
' gObjMyAppHashTable and opens a new rptViewer. Picking a report template can set the date-range
' checkbox, and that checkbox enables or disables both date pickers.
Imports DAL
Imports System.Windows.Forms
Imports Utility
Public Class frmShopBankDepositReport
    Implements IGeneral
    Implements IReportsInterface


#Region "Global Variables"
    ''' <summary>
    ''' Filled on Load from GetFormSecurityControls(Me.Name). FunAddReportPramaters sets print and
    ''' export rights by whether the keys "btnPrint" and "btnExport" are present in it.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Holds the IDs string from the most recent lstShopInfo selection event and is passed
    ''' unchanged to GetRecords. IsValidate counts SelectedItems and does not check this field.
    ''' </summary>
    Dim strShops As String
#End Region

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Mode and Condition are ignored: the five edit buttons are always disabled, and the Cancel
    ''' mode turns off the four navigation buttons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Cancel)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        ' The source is cleared and the member names are set before the new list is bound, so the
        ' list binds to the "Shop" and "Shop ID" columns of the returned data.
        lstShopInfo.ListItem.DataSource = Nothing
        lstShopInfo.ListItem.DisplayMember = "Shop"
        lstShopInfo.ListItem.ValueMember = "Shop ID"
        lstShopInfo.ListItem.DataSource = (New AtsInventorySnapshotDal).GetShops(gObjUserInfo)

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' The order check runs only when the date range is on. A From date later than the To date is
    ''' rejected, while equal dates pass because the comparison is strict. At least one shop must
    ''' also be selected. Both parameters are ignored.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        If chkDateRange.Checked Then
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                Return False
            End If
        End If
        If lstShopInfo.ListItem.SelectedItems.Count <= 0 Then
            ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
            Return False
        End If
        Return True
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
    ''' Start and Cancel both disable all four buttons and Middle enables them. Any other mode
    ''' leaves the buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.Start Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Middle Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Cancel Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function FunAddReportCriteria() As String Implements Utility.IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Builds one Hashtable of report settings and registers it globally. Generate calls this after
    ''' the records are fetched and before the viewer opens.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements Utility.IReportsInterface.FunAddReportPramaters
        Try

            Dim Ht As New Hashtable
            Ht.Add("ReportPath", "\Account Reports\rptDateWiseBankDepositReport.rpt")
            Ht.Add("strCompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            Ht.Add("StrCompanyAddress", Utility.GetSystemConfigurationValue("Company_Address"))
            If chkDateRange.Checked Then
                ' The "dd/MM/yyyy" format puts the zero-padded day first, so the third day of the
                ' ninth month becomes "03/09/" followed by the year.
                Ht.Add("FromDate", Format(dtpFromDate.Value, "dd/MM/yyyy"))
                Ht.Add("ToDate", Format(dtpToDate.Value, "dd/MM/yyyy"))
            Else
                ' Dashes take the place of both dates when no range is chosen.
                Ht.Add("FromDate", "---------")
                Ht.Add("ToDate", "---------")
            End If

            ' Convert.ToBoolean accepts only "True" or "False" in any letter case. Any other
            ' configuration text throws a FormatException, which propagates to the caller.
            If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                Ht.Add("ShowHeader", True)
            Else
                Ht.Add("ShowHeader", False)
            End If

            If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Address").ToString) Then
                Ht.Add("ShowAddress", True)
            Else
                Ht.Add("ShowAddress", False)
            End If

            ' Rights are stored as the strings "True" and "False", unlike ShowHeader and
            ' ShowAddress, which are Booleans.
            If mobjControlList("btnPrint") Is Nothing Then
                Ht.Add("PrintRights", "False")
            Else
                Ht.Add("PrintRights", "True")
            End If

            If mobjControlList("btnExport") Is Nothing Then
                Ht.Add("ExportRights", "False")
            Else
                Ht.Add("ExportRights", "True")
            End If

            ' Hashtable.Add throws an ArgumentException if the ReportTitleValue key is already
            ' present in the table.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportTitleValue, Ht)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub frmShopBankDepositReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmShopBankDepositReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Comparison binds tighter than And, so each test reads "Control pressed And (key =
            ' letter)". ApplySecurity has disabled the edit buttons, so only Ctrl+X (close) has an
            ' effect here.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then ReSetControls("Save")
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopBankDepositReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The security list is loaded first because the print and export rights read later
            ' depend on it. ApplySecurity runs last so that the button states are final.
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Cancel, "")

            ' The help kind is set before ConfigureControl so the control is configured for shop
            ' search.
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()

            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        strShops = e.IDs

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ' An invalid input stops generation before any data is fetched.
            If Not (IsValidate()) Then Exit Sub
            Dim objDal As New ShopBankDepositReport
            ' Both date picker values are passed even when the range is off. The last argument
            ' carries the checkbox state.
            objDal.GetRecords(dtpFromDate.Value, dtpToDate.Value, strShops, chkDateRange.Checked)
            FunAddReportPramaters()

            ' Each click creates a new viewer shown without blocking, so several report windows
            ' can be open at once.
            Dim rptViewer As New rptViewer
            rptViewer.Text = Me.Text
            rptViewer.Show()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try

            ' The template at index 0 always clears the date range.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkDateRange.Checked = False
                Exit Sub
            End If
            ' Rows.Find looks up the row whose primary key equals "chkDateRange" and reads its
            ' Key_Values, converted to Boolean. If no row matches, Find returns Nothing, and the
            ' resulting error is caught and shown. Setting Checked raises CheckedChanged, which
            ' updates the pickers.
            chkDateRange.Checked = tbl.Rows.Find(chkDateRange.Name)("Key_Values")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmShopBankDepositReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Keeps both date pickers enabled only while the date range is checked.
    ''' </summary>
    Private Sub chkDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDateRange.CheckedChanged
        If chkDateRange.Checked = True Then

            dtpToDate.Enabled = True
            dtpFromDate.Enabled = True

        Else

            dtpToDate.Enabled = False
            dtpFromDate.Enabled = False

        End If

    End Sub
End Class
