' Builds a daily cash position report for the shops and the single date the user picks. Clicking
' Generate checks the shop selection, then loads rows from the data layer into ObjDataTable.
' FunAddReportPramaters turns those rows, the date, company settings and print/export rights into
' a hashtable published under the CrystalReportCriteria key, and a new viewer form is then shown.
' The Load handler must fill mobjControlList first, because the parameter step reads it. The
' record-editing members of the interface are left empty because this form only views data.
Imports Utility
Imports Utility.Utility

Public Class frmDailyCashPositionReport
    Implements IGeneral
    Implements IReportsInterface

#Region "Form Variables"

    ''' <summary>
    ''' Filled on Load from GetFormSecurityControls for this form's name. Only the presence of the
    ''' "btnPrint" and "btnExport" keys is checked, and that decides the print and export rights
    ''' passed to the report.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Holds the IDs string from the shop list's last selection event and is passed unchanged to
    ''' GetRecords. It stays Nothing until that event fires.
    ''' </summary>
    Private strShops As String
    ''' <summary>
    ''' Replaced on every Generate click, then copied into gReportDataTable when the parameters are
    ''' built.
    ''' </summary>
    Private ObjDataTable As New DataTable

#End Region

#Region "Interface Methods"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Whatever Mode is passed, the five edit buttons are disabled and navigation is forced to
    ''' View, which turns off all four navigation buttons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.View)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

    ''' <summary>
    ''' Turns the shop list into a shop search help with magnifier and reset-all buttons.
    ''' ConfigureControl runs after these three settings are assigned.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
        lstShopInfo.ShowMagnifierButton = True
        lstShopInfo.ShowResetAllButton = True
        lstShopInfo.ConfigureControl()
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls


    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' First and View disable all four navigation buttons and MoveNext enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.First Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.MoveNext Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function
#End Region

#Region "Reports Method"
    ''' <summary>
    ''' Add Report Criteria
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FunAddReportCriteria() As String Implements Utility.IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Add Report Parameters
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FunAddReportPramaters() Implements Utility.IReportsInterface.FunAddReportPramaters
        Try

            ' The date is formatted day-first with a four-digit year, so the ninth day of the
            ' third month of year 2000 becomes "09/03/2000".
            Dim myHashTable As New Hashtable
            myHashTable.Add("ReportPath", "\Account Reports\rptDaliySalesPositionReport.rpt")
            myHashTable.Add("FromDate", Format(dtpFromDate.Value, "dd/MM/yyyy"))
            myHashTable.Add("strCompanyName", Utility.Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            myHashTable.Add("StrCompanyAddress", Utility.Utility.GetSystemConfigurationValue("Company_Address"))
            ' The global rounding setting is passed under the blnEnablePointInValue key.
            myHashTable.Add("blnEnablePointInValue", gintAmountRound)
            ' Convert.ToBoolean accepts only "True" or "False" here, ignoring case. Any other text
            ' throws a FormatException, which is rethrown to the Generate click handler and shown
            ' as a message.
            If Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                myHashTable.Add("ShowHeader", True)
            Else
                myHashTable.Add("ShowHeader", False)
            End If
            ' The same table is stored in the global and added under "DataTable", so ObjDataTable
            ' must already hold the query result when this runs.
            gReportDataTable = ObjDataTable
            myHashTable.Add("DataTable", gReportDataTable)
            ' The rights are passed as the strings "True" and "False", not as Boolean values.
            If mobjControlList("btnPrint") Is Nothing Then
                myHashTable.Add("PrintRights", "False")
            Else
                myHashTable.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                myHashTable.Add("ExportRights", "False")
            Else
                myHashTable.Add("ExportRights", "True")
            End If
            ' The whole parameter set is published under one key. The Generate handler calls this
            ' step just before it shows the viewer.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.CrystalReportCriteria, myHashTable)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


#Region "Form Events"

    Private Sub frmDailyCashPositionReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Each Ctrl shortcut acts only when its button is enabled. ApplySecurity disables New, Save,
    ''' Update and Delete, so in this form only Ctrl+X (close) can take effect.
    ''' </summary>
    Private Sub frmDailyCashPositionReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then
                    MyBase.Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then
                    ReSetControls("Save")
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Security controls are loaded before anything else because FunAddReportPramaters reads them
    ''' later. The shop list is configured before its first item is preselected.
    ''' </summary>
    Private Sub frmDailyCashPositionReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.View)
            If lstShopInfo.ListItem.Items.Count > 0 Then
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Records the selected shop IDs for the next report query.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        strShops = e.IDs
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ' With no shop selected, an information message is shown, the list gets focus and no
            ' query runs.
            If lstShopInfo.ListItem.SelectedItems.Count <= 0 Then
                ShowInformationMessage(GetMessageString("gMsgShopSelectionValidation"))
                lstShopInfo.Focus()
                Exit Sub
            End If
            Dim objDailySalesPrositionDAL As New DAL.DailyShopPositionReport
            ' This result must be stored before FunAddReportPramaters, which copies ObjDataTable
            ' into the report parameters.
            ObjDataTable = objDailySalesPrositionDAL.GetRecords(dtpFromDate.Value, strShops)
            FunAddReportPramaters()
            ' A new non-modal viewer opens on each click and takes this form's title.
            Dim objfrmrptViewer As New rptViewer
            objfrmrptViewer.Text = Me.Text
            objfrmrptViewer.Show()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmDailyCashPositionReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize


    End Sub

#End Region

End Class
