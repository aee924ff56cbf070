' Collects a from/to date range, checks it and publishes the parameters for a supplier payment
' report before opening a report viewer window. On load the form reads its security controls,
' disables every editing and navigation button and sets the default start date. When the user
' generates the report, IsValidate gates FunAddReportPramaters, which writes a parameter table
' into the shared application hashtable before a new rptViewer is shown. Picking the first report
' template resets both dates to the server's current date. Most of the interface members have
' empty bodies here.
Imports Utility.Utility
Imports Utility.ModUtlGlobalFunctions
Imports Utility.Utility.General
Public Class rptDateWiseSupplierPaymentReport
    Implements IGeneral, IReportsInterface
    'represent the controls on the formwhose properties are to be set accourding to the user security settings
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Assigned to the global gReportDataTable and also passed under the "DataTable" key when the
    ''' report parameters are built.
    ''' </summary>
    Dim ObjReportDataTable As DataTable

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
    End Sub

    'Apply Security on the Form
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        ' Mode and Condition are not read, so every call disables the same five editing buttons
        ' and, through EnumDataMode.None, all four navigation buttons.
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.None)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub


    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    'Validate Form Data befor Save or Update
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' Only the date parts are compared, so times are ignored and equal dates pass, which
        ' allows a single-day report.
        If dtpFromDate.Value.Date > dtpToDate.Value.Date = True Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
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

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' Modes other than New, MoveNext and None leave the navigation buttons in their
            ' current state.
            If Mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.MoveNext Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.None Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        ' Builds one parameter set per generation, keyed by the names the report and viewer are
        ' given.
        Dim objHashTable As New Hashtable
        objHashTable.Add("ReportPath", "\Purchase\rptDateWiseSupplierPayment.rpt")
        objHashTable.Add("strCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
        objHashTable.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
        ' Both dates are formatted year first, so the stored value does not follow the day-month
        ' order of the picker display.
        objHashTable.Add("@Fromdate", dtpFromDate.Value.ToString("yyyy/MM/dd"))
        objHashTable.Add("@Todate", dtpToDate.Value.ToString("yyyy/MM/dd"))
        ' The global rounding value is passed under this key as it stands.
        objHashTable.Add("blnEnablePointInValue", gintAmountRound)
        ' The global is set before it is added, so the global and the "DataTable" entry refer to
        ' the same table.
        gReportDataTable = ObjReportDataTable
        objHashTable.Add("DataTable", gReportDataTable)
        objHashTable.Add("PrintRights", "True")
        objHashTable.Add("ExportRights", "True")
        ' Hashtable.Add throws if PrintParameters is already present, so that entry must be gone
        ' before the next generation.
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.PrintParameters, objHashTable)

    End Sub

    'Load Control
    Private Sub rptDateWiseSupplierPaymentReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Security controls are read first, then the setup steps run. ApplySecurity comes last
            ' so its button states are the final ones.
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.Utility.EnumDataMode.None)
            ' The time of day is dropped before stepping back, so the start date is exactly 15
            ' days before today at midnight.
            dtpFromDate.Value = Now.Date.AddDays(-15)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Parameters are published only after validation passes and before the viewer is
            ' created, and the viewer takes this form's title as its caption.
            If IsValidate() = True Then
                FunAddReportPramaters()
                Dim rpt As New rptViewer
                rpt.Text = Me.Text
                rpt.Show()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 sets both dates to the server date, giving a one-day range that IsValidate
            ' accepts. Any other index changes nothing here.
            If (Me.UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0) Then
                Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
                Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
                Exit Sub
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
