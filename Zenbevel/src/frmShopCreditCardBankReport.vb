' Builds a date-wise credit card bank report for the shops picked in a shop list, optionally
' limited to a date range. The form load reads the form's security controls, sets up the shop list
' and template control, and locks the editing and navigation buttons. The generate button loads
' the records through the data layer and stores a parameter table in the shared application table
' under the report-criteria key. It then opens the report viewer. The shop selection and the
' date-range check box are kept in form fields and controls between these events.
Imports DAL
Imports Utility.Utility

Public Class frmShopCreditCardBankReport
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Security controls for this form, filled in the form load. FunAddReportPramaters reads it, so
    ''' the form load must run before a report is generated.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Shop IDs from the latest shop list selection, passed as-is to GetRecords.
    ''' </summary>
    Dim strShops As String

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        'Nothing
    End Sub

    ''' <summary>
    ''' This is a report-only form, so every editing button is switched off. This also stops the
    ''' keyboard shortcuts in the KeyDown handler from acting on them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.BrowseMode)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        'Nothing
    End Function

    ''' <summary>
    ''' Sets the shop list to use the shop search help with magnifier and reset-all buttons.
    ''' ConfigureControl is called after the settings so it builds the control with them.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
        lstShopInfo.ShowMagnifierButton = True
        lstShopInfo.ShowResetAllButton = True
        lstShopInfo.ConfigureControl()

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        'Nothing
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        'Nothing
    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        'Nothing
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        'Nothing
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        'Nothing
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        'Nothing
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        'Nothing
    End Sub

    ''' <summary>
    ''' Add and Browse modes disable all four navigation buttons, and Edit mode enables them. Any
    ''' other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.AddMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.EditMode Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.BrowseMode Then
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
        'Nothing
    End Function

    ''' <summary>
    ''' Collects the report file, company details, date captions, header and address switches, and
    ''' print and export rights into one Hashtable. It then adds the table to the shared application
    ''' table for the viewer to use.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim ht As New Hashtable
            ht.Add("ReportPath", "\Account Reports\rptDateWiseCCBanksReport.rpt")
            ht.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            ht.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))

            ' With the range on, both dates go in as two-digit day, two-digit month and four-digit
            ' year text. With it off, a dash placeholder takes their place.
            If chkDateRange.Checked = True Then
                ht.Add("FromDate", Format(dtpFromDate.Value, "dd/MM/yyyy"))
                ht.Add("ToDate", Format(dtpToDate.Value, "dd/MM/yyyy"))

            Else
                ht.Add("FromDate", "---------")
                ht.Add("ToDate", "---------")
            End If

            ' Convert.ToBoolean accepts only true or false text, ignoring case. Any other
            ' configuration value throws, and the error is shown by the generate click handler.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
                ht.Add("ShowHeader", True)
            Else
                ht.Add("ShowHeader", False)
            End If

            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then
                ht.Add("ShowAddress", True)
            Else
                ht.Add("ShowAddress", False)
            End If
            ' A right counts as granted when the button's name is in the security collection.
            ' Unlike the Boolean header flags, these rights are stored as the strings "True" and
            ' "False".
            If mobjControlList("btnPrint") Is Nothing Then
                ht.Add("PrintRights", "False")
            Else
                ht.Add("PrintRights", "True")
            End If

            If mobjControlList("btnExport") Is Nothing Then
                ht.Add("ExportRights", "False")
            Else
                ht.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.Key_ReportAdditionalCriteria, ht)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
        ''Nothing
    End Function

    Private Sub frmShopCreditCardBankReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Each Ctrl shortcut acts only when its button is enabled. Ctrl+N resets the controls with the
    ''' "Save" condition instead of creating a record.
    ''' </summary>
    Private Sub frmShopCreditCardBankReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls("Save")
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
            
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopCreditCardBankReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' This has to come before ApplySecurity and any report run, both of which depend on
            ' the security collection.
            mobjControlList = GetFormSecurityControls(Name) 'Get security control collection
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.BrowseMode)

            ' Selects the first shop entry only when the list has entries, since an empty list has
            ' no index 0.
            If lstShopInfo.ListItem.Items.Count > 0 Then
                lstShopInfo.ListItem.SelectedIndex = 0
            End If

            ' The date pickers start disabled. The date-range check box's CheckedChanged handler
            ' later switches them on or off.
            dtpToDate.Enabled = False
            dtpFromDate.Enabled = False
            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Records the selected shop IDs so the next report run uses them.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        strShops = e.IDs
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            Dim frmRptViewer As rptViewer
            Dim ObjShopCCBankRep As New DAL.ShopCreditCardBankReport
            ' The date values are passed even when the range is off. The checked flag tells
            ' GetRecords whether to apply them.
            ObjShopCCBankRep.GetRecords(dtpFromDate.Value, dtpToDate.Value, strShops, chkDateRange.Checked)
            ' The parameters are stored before the viewer is created and shown.
            FunAddReportPramaters()

            frmRptViewer = New rptViewer

            frmRptViewer.Text = Me.Text

            frmRptViewer.Show()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Template index 0 turns the date range off. Any other template reads the saved state
            ' from the row whose key is the check box's name. If no row matches, Find returns
            ' Nothing and the error message is shown.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkDateRange.Checked = False
            Else
                ' Setting Checked raises CheckedChanged, so the date pickers follow the template
                ' value.
                chkDateRange.Checked = CBool(tbl.Rows.Find(chkDateRange.Name)("Key_Values"))
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmShopCreditCardBankReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Keeps the date pickers usable only while the date range is on. This matches how the report
    ''' parameters and GetRecords treat the dates.
    ''' </summary>
    Private Sub chkDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDateRange.CheckedChanged
        If chkDateRange.Checked Then
            dtpToDate.Enabled = True
            dtpFromDate.Enabled = True
        Else
            dtpToDate.Enabled = False
            dtpFromDate.Enabled = False
        End If
    End Sub
End Class
