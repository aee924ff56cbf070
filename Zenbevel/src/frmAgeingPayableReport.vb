' Runs the ageing payable report screen: the user picks an ageing date and vendor-name or
' total-amount options, and generating the report packs the settings into a hashtable and opens a
' report viewer. On load the form gets its security control list, disables every data-entry and
' navigation button, and sets up the report template control. Generating the report first stores
' the parameters in the shared application hashtable under the report-parameters key, and only
' then creates and shows rptViewer. Choosing a template either restores the defaults or reads the
' option states from the template's table.
Imports System.Collections.Specialized
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports DAL
Imports Utility

Public Class frmAgeingPayableReport
    Implements IGeneral
    Implements IReportsInterface

#Region "Interface Implementation"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' A report form edits no records, so all five record buttons are turned off, and passing New
    ''' to SetNavigationButtons turns off all four navigation buttons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.EnumDataMode.New, "")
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

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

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
    ''' BOF and New both disable all four navigation buttons and MoveNext enables them all. Any
    ''' other mode leaves the buttons as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.EnumDataMode.BOF Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.MoveNext Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.EnumDataMode.New Then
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

#End Region

#Region "Report Interface Implementation"

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim l_hstbParam As New Hashtable

            ' The report path is relative, beginning with a backslash, so whoever reads the table
            ' must resolve it against a base folder.
            l_hstbParam.Add("ReportPath", "\Account Reports\rptAgeingPayable.rpt")
            ' The same picker value is sent twice in two formats: year/month/day under "@Date" and
            ' day/month/year under "AgeingDate".
            l_hstbParam.Add("@Date", Format(dtpAgeingDate.Value, "yyyy/MM/dd"))
            l_hstbParam.Add("AgeingDate", Format(dtpAgeingDate.Value, "dd/MM/yyyy"))
            ' The key name suggests a flag, but it carries the integer rounding setting from
            ' Utility.
            l_hstbParam.Add("blnEnablePointInValue", Utility.gintAmountRound)


            ' The configuration value goes through ToString and then Convert.ToBoolean, so text
            ' other than "True" or "False" throws here. The Catch rethrows it, and the generate
            ' click handler shows it as a message.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
                l_hstbParam.Add("ShowHeader", True)
            Else
                l_hstbParam.Add("ShowHeader", False)
            End If

            ' NameValueCollection.Item returns Nothing for a missing key, so print rights are
            ' granted only when the security list holds a "btnPrint" entry. Unlike ShowHeader, the
            ' rights are passed as the strings "True" and "False", not as Booleans.
            If mobjControlList.Item("btnPrint") Is Nothing Then
                l_hstbParam.Add("PrintRights", "False")
            Else
                l_hstbParam.Add("PrintRights", "True")
            End If

            If mobjControlList.Item("btnExport") Is Nothing Then
                l_hstbParam.Add("ExportRights", "False")
            Else
                l_hstbParam.Add("ExportRights", "True")
            End If

            ' This step must come before the viewer is created in btnGenerateReport_Click, because
            ' the parameters are handed over through this shared table rather than to the viewer
            ' directly.
            gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.ReportParameters, l_hstbParam)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click

        Try
            FunAddReportPramaters()

            ' Each click opens a new, separate viewer window, captioned with this form's title.
            Dim FrmObj As New rptViewer
            FrmObj.Text = Me.Text
            FrmObj.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Various Form Event & Functions"
    ''' <summary>
    ''' Filled in Load from GetFormSecurityControls and read when the report parameters are built.
    ''' If Load fails before this assignment, it stays Nothing and generating a report raises an
    ''' error that the click handler displays.
    ''' </summary>
    Private mobjControlList As NameValueCollection

    Private Sub frmAgeingPayableReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private strShops As String
    ''' <summary>
    ''' Every shortcut is gated by its button's Enabled state. ApplySecurity turns off Save, Update,
    ''' Delete and New, so on this form only Ctrl+X has an effect, closing the form while Exit is
    ''' enabled.
    ''' </summary>
    Private Sub frmAgeingPayableReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Me.Save()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Me.Update()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Me.Delete()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    Me.ReSetControls("Save")
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The security list has to be loaded before anything reads it, and ApplySecurity runs before
    ''' the template control is configured, so the buttons are already disabled when template
    ''' selection starts.
    ''' </summary>
    Private Sub frmAgeingPayableReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.New)
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 means no saved template, so the defaults are restored. The date comes from
            ' the server clock rather than the local machine.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpAgeingDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                optVendorName.Checked = True
                optTotalAmount.Checked = False
            Else
                ' Rows.Find searches on the table's primary key using the option control's Name. A
                ' missing row returns Nothing, and reading Key_Values from it throws, which ends
                ' up in the Catch below. Template selection never restores the date, only the two
                ' options.
                optVendorName.Checked = CBool(tbl.Rows.Find(optVendorName.Name)("Key_Values"))
                optTotalAmount.Checked = CBool(tbl.Rows.Find(optTotalAmount.Name)("Key_Values"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmAgeingPayableReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

#End Region

End Class
