Imports DAL
Imports Utility

Public Class rptMemberListShopWise
    Implements IGeneral, IReportsInterface

    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty

#Region " IGeneral "

    ''' <summary>
    ''' Grid settings are not used by this report.
    ''' </summary>
    ''' <param name="Condition">Not used</param>
    ''' <remarks></remarks>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
    End Sub

    ''' <summary>
    ''' Sets the FO_Security base on logged in User with respect to form, here only buttons are of our concern and are disabled to enable
    ''' </summary>
    ''' <param name="Mode">EnumDataMode of the form</param>
    ''' <param name="Condition">WhereCondition to Play with</param>
    ''' <remarks></remarks>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            ' BOF matches none of the branches in SetNavigationButtons, so the navigation buttons
            ' keep their current enabled state.
            Me.SetNavigationButtons(EnumDataMode.BOF)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deleting is not used by this report.
    ''' </summary>
    ''' <param name="Condition">Not used</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' This function is to fillCombos you want to show in the UI_Form.
    ''' </summary>
    ''' <param name="Condition">Depecting the Values you want to give for FillCombo, Default Value is Nothing</param>
    ''' <remarks></remarks>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' Replaces the designer's product search help with shop search before the list is
            ' configured.
            Me.lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            Me.lstShopInfo.ShowMagnifierButton = True
            Me.lstShopInfo.ShowResetAllButton = True
            Me.lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Filling a model is not used by this report.
    ''' </summary>
    ''' <param name="Condition">Not used</param>
    ''' <remarks></remarks>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    ''' <summary>
    ''' Loading records is not used by this report.
    ''' </summary>
    ''' <param name="Condition">Not used</param>
    ''' <remarks></remarks>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' This function checks that at least one shop is selected and that the date range is valid
    ''' </summary>
    ''' <param name="Mode">Datamode of the Form</param>
    ''' <returns>True if valid and False if not</returns>
    ''' <remarks></remarks>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If
            ' Compares only the calendar days, ignoring the time of day.
            If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This function is to reset the Controls of the Form.
    ''' </summary>
    ''' <param name="Condition">Depecting the Values you want to give for ReSetControls, Default Value is Nothing</param>
    ''' <remarks></remarks>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' One year back from the server date; the to-date is the server date.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date.AddYears(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            optName.Focus()
            dtpFromDate.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Saving is not used by this report.
    ''' </summary>
    ''' <param name="Condition">Not used</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    ''' <summary>
    ''' Button images are not set by this report.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Configuration based settings are not used by this report.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' This Functions is used to handle the Navigation Buttons
    ''' </summary>
    ''' <param name="Mode">Datamode of the Form</param>
    ''' <remarks></remarks>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.SoM Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.between_SoM_and_EoM Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.EoM Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Updating is not used by this report.
    ''' </summary>
    ''' <param name="Condition">Not used</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

#End Region

#Region " IReportInterface "

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

        Try
            Dim hashTable As New Hashtable

            hashTable.Add("ReportPath", "\Customer Reports\rptMemberInfoShopWise.rpt")
            hashTable.Add("StrCompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            hashTable.Add("StrCompanyAddress", Utility.GetSystemConfigurationValue("Company_Address"))


            ' Set only by the shop list's change event, so it stays empty until the selection
            ' changes; IsValidate checks the list's selected items, not this string.
            hashTable.Add("@ShopIDs", strShopIDs)
            ' Sent as text with day, abbreviated month name and four-digit year; Format uses the
            ' current culture for the month name.
            hashTable.Add("@FromDate", Format(dtpFromDate.Value, "dd/MMM/yyyy"))
            hashTable.Add("@ToDate", Format(dtpToDate.Value, "dd/MMM/yyyy"))

            If optName.Checked = True Then
                ' 1 sorts by name and 2 by code; 2 is also sent when neither option is checked.
                hashTable.Add("@Sort", 1)
            Else
                hashTable.Add("@Sort", 2)
            End If

            ' Convert.ToBoolean throws FormatException unless the setting reads True or False; the
            ' click handler shows that message and no viewer opens.
            If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                hashTable.Add("ShowHeader", True)
            Else
                hashTable.Add("ShowHeader", False)
            End If
            If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Address").ToString) Then
                hashTable.Add("ShowAddress", True)
            Else
                hashTable.Add("ShowAddress", False)
            End If

            ' A right is granted when the button's name is in the form's security list. These go
            ' in as the strings "True" and "False", while the header flags go in as Booleans.
            If mobjControlList("btnPrint") Is Nothing Then
                hashTable.Add("PrintRights", "False")
            Else
                hashTable.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                hashTable.Add("ExportRights", "False")
            Else
                hashTable.Add("ExportRights", "True")
            End If

            ' Hashtable.Add throws ArgumentException if ReportParameters is already in the shared
            ' table, so that entry has to be gone before the next report is generated.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportParameters, hashTable)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region " FORM EVENTS "

    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ' Validation comes first so that nothing is added to the shared table for invalid
            ' choices.
            If IsValidate() = False Then
                Exit Sub
            End If
            FunAddReportPramaters()

            Dim frmRptViewer As New rptViewer
            frmRptViewer.Text = Me.Text
            frmRptViewer.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The comparison binds before And, so this is Ctrl held and N pressed; KeyPreview on
            ' the form lets these keys arrive even when a child control has focus.
            If (e.Control And e.KeyCode = Keys.N) Then
                ' ApplySecurity disables btnNew at load, so this reset runs only if btnNew has
                ' been enabled again since.
                If btnNew.Enabled Then
                    ReSetControls()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.X) Then
                If (btnExit.Enabled) Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Must run before anything else, because FunAddReportPramaters reads this list to set
            ' the print and export rights.
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.BOF)
            ReSetControls()
            ' Configured after ReSetControls, once the pickers it is bound to hold their start
            ' values.
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Every edit and exit button on this report only closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnNew.Click, btnDelete.Click, btnSave.Click, btnUpdate.Click
        Me.Close()
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            strShopIDs = e.IDs
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 resets both dates to the server's current day and selects name order.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                optName.Checked = True
            Else
                ' Rows.Find needs a primary key on the table and returns Nothing when the control
                ' name is missing, which raises an error shown by the handler below.
                optName.Checked = CBool(tbl.Rows.Find(optName.Name)("Key_Values"))
                optOrder.Checked = CBool(tbl.Rows.Find(optOrder.Name)("Key_Values"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

End Class
