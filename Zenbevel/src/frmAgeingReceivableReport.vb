' Collects the inputs for the ageing receivable report (an ageing date, one selected shop and the
' user's print and export rights) and opens a report viewer for it. On load the form reads its
' security control list, sets up the shop list for single selection, disables the record-editing
' and navigation buttons and picks the first shop if there is one. The shop list's selection event
' keeps the chosen shop IDs in a field. When the user generates the report, the inputs are packed
' into a hashtable under the global report-path key before the viewer is shown.
Imports Utility.Utility
Imports DAL.CBOCollectionDAL
Public Class frmAgeingReceivableReport

    Implements IGeneral
    Implements IReportsInterface
    ''' <summary>
    ''' Keys are control names the security lookup returns for this form; a key's presence alone
    ''' decides whether the print and export rights are passed as "True".
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Shop IDs from the shop list's selection event, sent to the report as ShopID; it stays
    ''' Nothing until that event has fired.
    ''' </summary>
    Dim strShops As String
    Dim ObjDataTable As New DataTable
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' The same five buttons are disabled whatever Mode is passed, and the navigation buttons are
    ''' turned off through the Save branch of SetNavigationButtons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Save)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        ' The help-form type is set first, then ConfigureControl runs after all the other options
        ' are in place.
        lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
        lstShopInfo.ShowMagnifierButton = True
        lstShopInfo.ShowResetAllButton = True
        lstShopInfo.ConfigureControl()
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

 
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
         
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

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
    ''' EmptyList and Save disable all four navigation buttons and View enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.EmptyList Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Save Then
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

#Region "Member Function to handle complete logic of reports"

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

  
    ''' <summary>
    ''' Must run before the viewer is created in btnGenerateReport_Click, because the parameters are
    ''' stored in the shared application hashtable rather than passed to the viewer.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim hashParameters As New Hashtable
            hashParameters.Add("ReportPath", "\Account Reports\rptAgeingReceivable.rpt")
            ' The same date is sent in two formats. For month 3 and day 5, @Date reads year/03/05
            ' and AgeingDate reads 05/03/year.
            hashParameters.Add("@Date", Format(dtpFromDate.Value, "yyyy/MM/dd"))
            hashParameters.Add("AgeingDate", Format(dtpFromDate.Value, "dd/MM/yyyy"))
            hashParameters.Add("ShopID", strShops)
            hashParameters.Add("blnEnablePointInValue", gintAmountRound)
            ' The configuration value is converted with Convert.ToBoolean, so it must read True or
            ' False, or the conversion throws and the error reaches the caller.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                hashParameters.Add("ShowHeader", True)
            Else
                hashParameters.Add("ShowHeader", False)
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                hashParameters.Add("PrintRights", "False")
            Else
                hashParameters.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                hashParameters.Add("ExportRights", "False")
            Else
                hashParameters.Add("ExportRights", "True")
            End If
            ' The parameter set is filed under the ReportPath key of the global application
            ' hashtable.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportPath, hashParameters)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Private Sub frmAgeingReceivableReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub frmAgeingReceivableReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The shortcuts only act when the matching button is enabled. ApplySecurity disables
            ' Save, Update, Delete and New on load, so in practice Ctrl+X is the only one that
            ' works, and only while Exit stays enabled.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then
                    Me.Update()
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
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmAgeingReceivableReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The security list has to be loaded before anything reads mobjControlList, which
            ' FunAddReportPramaters does later.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ' Single selection means one shop is sent as ShopID per report.
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Save)
            ' Selecting index 0 is skipped when the list is empty, because setting SelectedIndex
            ' on an empty list would throw.
            If lstShopInfo.ListItem.Items.Count > 0 Then
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
            ' The template control is configured after the shop list and security setup, as the
            ' last step of loading.
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        ' IDs come from the custom list control's event arguments and replace any earlier value.
        strShops = e.IDs
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            FunAddReportPramaters()
            Dim objGeneric As New rptViewer
            objGeneric.Text = Me.Text
            objGeneric.Show()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' The first template entry resets the ageing date to the server's date with the time
            ' part removed. Other entries leave the date as it is.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = GetServerDateTime.Date
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub frmAgeingReceivableReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub
End Class
