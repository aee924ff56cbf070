' Collects the criteria for a member club list report and hands them to a report viewer. The
' criteria are a shop selection, a date range and a name-or-order sort choice. On load the form
' reads its security controls, sets up the shop list, disables every data-entry and navigation
' button and sets the dates. Generating validates the input, builds a parameter hashtable, stores
' it in the shared application table under SpecialReportPram1Key, and only then opens rptViewer.
' The report template control can load the sort options from a saved template.
Imports Utility
Imports DAL

Public Class frmCrptMemberClubList
    Implements IGeneral
    Implements IReportsInterface
    ''' <summary>
    ''' Filled in the Load handler from GetFormSecurityControls(Me.Name). FunAddReportPramaters only
    ''' checks whether the "btnPrint" and "btnExport" keys are present.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty


#Region "Framework "

#Region "Fill Methods"

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' The help type and button options are assigned before ConfigureControl, so the
            ' control is configured with them in place.
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
#End Region

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Mode is ignored: a report form has no records to edit, so all five editing buttons
            ' stay disabled and navigation is set up as for View.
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

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' At least one shop must be selected before the dates are checked. Equal From and To
            ' dates pass, and only a From date later than the To date fails. Focus moves to the
            ' control that failed.
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' One year back from the server date; the To date is the server date.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date.AddYears(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            ' The second Focus call wins, so the caret ends on the From date.
            optName.Focus()
            dtpFromDate.Focus()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' Edit and View both disable the four navigation buttons and New enables them. Any
            ' other mode leaves them unchanged. ApplySecurity passes View, so all four end up off.
            If Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.[New] Then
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

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

#End Region

#Region "IReportsInterface "

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
    End Function

    ''' <summary>
    ''' Keys with an "@" prefix are added alongside the plain keys. The dates use a four-digit year,
    ''' an abbreviated month name and a two-digit day. Because no format provider is given, the
    ''' month text follows the current culture.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim htPramaters As New Hashtable
            htPramaters.Add("ReportPath", "\Customer Reports\rptMemberClublist.rpt")
            htPramaters.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            htPramaters.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            htPramaters.Add("@ShopIDs", lstShopInfo.SelectedIDs)
            htPramaters.Add("@FromDate", dtpFromDate.Value.ToString("yyyy-MMM-dd"))
            htPramaters.Add("@ToDate", dtpToDate.Value.ToString("yyyy-MMM-dd"))

            '-------------------------------------
            If (Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString())) Then
                htPramaters.Add("ShowHeader", True)
            Else
                htPramaters.Add("ShowHeader", False)
            End If

            If (Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString())) Then
                htPramaters.Add("ShowAddress", True)
            Else
                htPramaters.Add("ShowAddress", False)
            End If
            '-----------------------------
            If optName.Checked Then
                htPramaters.Add("@Sort", 1)
            Else
                htPramaters.Add("@Sort", 2)
            End If


            ' A right is granted when its button key is present in the security collection. Unlike
            ' ShowHeader, it is stored as the string "True" or "False" rather than a Boolean.
            If Me.mobjControlList("btnPrint") Is Nothing Then
                htPramaters.Add("PrintRights", "False")
            Else
                htPramaters.Add("PrintRights", "True")
            End If
            If Me.mobjControlList("btnExport") Is Nothing Then
                htPramaters.Add("ExportRights", "False")
            Else
                htPramaters.Add("ExportRights", "True")
            End If

            ' The parameters are stored in the shared table before the viewer is created in the
            ' click handler.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.SpecialReportPram1Key, htPramaters)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Order matters: validation stops early, the parameters are stored next, and the viewer is
    ''' opened last with this form's caption. Any exception along the way is reported as a message
    ''' and not propagated.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate() = False Then Exit Sub
            FunAddReportPramaters()
            Dim objForm As New rptViewer
            objForm.Text = Me.Text
            objForm.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Comparison binds tighter than And, so each test reads as Control combined with the key
    ''' match. ApplySecurity leaves btnNew disabled, so the Ctrl+N branch only resets the controls
    ''' if something later enables it.
    ''' </summary>
    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security list is loaded first, and the buttons are disabled before ReSetControls
            ' sets the dates. The template control is configured last, once the form's own
            ' controls are ready.
            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.View)
            ReSetControls()
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Five buttons and Exit share this handler, which only closes the form. ApplySecurity disables
    ''' the five editing buttons, so Exit is the one normally able to fire it.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnSave.Click, btnExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' The handler does nothing beyond its error wrapper, so changing the shop selection triggers
    ''' no further work.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(tbl As DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        '-----------------------------------------------------------------
        ' Procedure   :   UiCtrlReportTemplate1_SelectIndexChange
        ' Description :   This is the event for the Report Template Control
        '-----------------------------------------------------------------
        Try
            ' Index 0 sets both dates to today's server date rather than one year back as
            ' ReSetControls does, and selects the name sort. Any other index restores only the
            ' sort options and leaves the dates as they are.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                optName.Checked = True
            Else
                ' Rows.Find looks up the row whose key is the control's name, which requires a
                ' primary key on tbl. If no row matches, Find returns Nothing, and the lookup of
                ' "Key_Values" throws; the error is then shown by the catch below.
                optName.Checked = CType(tbl.Rows.Find(optName.Name)("Key_Values"), Boolean)
                optOrder.Checked = CType(tbl.Rows.Find(optOrder.Name)("Key_Values"), Boolean)

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
