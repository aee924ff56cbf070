' Collects customer search criteria on a report form, copies them into a Model.Customer and then
' builds the parameter table for the customer profile report. On load, the form first fetches the
' user's security control list, then resets the inputs to the server date and disables the editing
' buttons. Pressing the print button validates the name, runs FillModel, stores the report
' parameters in a shared application hashtable and opens rptViewer. The security list and the
' model are shared through class fields. A control name that is present in the list grants the
' matching right.
#Region " Option Statemets "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlGlobalTypes

#End Region


Public Class frmRptCustomerProfile
    Implements Utility.IGeneral, IReportsInterface

#Region " Class Level Varibale Declararion "

    ''' <summary>
    ''' Holds the security control names for this form, filled in Load. A non-Nothing entry for a
    ''' key such as "btnPrint" means the user has that right. ApplySecurity and
    ''' FunAddReportPramaters read it, so they raise NullReferenceException if they run before Load.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Replaced by ReSetControls and FillModel. FunAddReportPramaters reads it, so FillModel must
    ''' run first for the report to get the current criteria.
    ''' </summary>
    Private mobjModel As Model.Customer
    Private intPKID, intpbShopID As Integer
    Private ShopCode As String

#End Region

#Region "Event Handlers"

    Private Sub TpCustomerProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TpCustomerProfile.Click

    End Sub


    ''' <summary>
    ''' Doubles every single quote, because a count of -1 from position 1 replaces all occurrences.
    ''' For example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function funFilterReserveText(ByVal Txt As String) As String
        Return Replace(Txt, "'", "''", 1, -1, CompareMethod.Text)
    End Function

#End Region


#Region "Interface Implementation"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings

    End Sub
    ''' <summary>
    ''' Modes are matched by comparing their names as strings. Each branch sets the edit buttons and
    ''' then the navigation buttons. The None branch hands Empty to SetNavigationButtons so all
    ''' navigation is disabled. Any mode not listed here leaves every button as it was. Exceptions
    ''' are rethrown to the caller.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity

        Try
            If Mode.ToString = Utility.EnumDataMode.None.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.Empty)
            ElseIf Mode.ToString = Utility.EnumDataMode.Empty.ToString Then
                btnNew.Enabled = False
                ' In Empty mode, Save is enabled only when the security list contains btnSave.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
            ElseIf Mode.ToString = Utility.EnumDataMode.Read.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                ' In Read mode, Update and Delete each depend on their own entry in the security
                ' list.
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
            ElseIf Mode.ToString = Utility.EnumDataMode.SaveError.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
            End If

            If mobjControlList.Item("btnExport") Is Nothing Then
            Else
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
            Else
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub
    ''' <summary>
    ''' Builds a new Customer from the search boxes, with quotes doubled. Errors are shown rather
    ''' than thrown, so the caller goes on with whatever was set before the failure.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
        Dim ErrorMessage As String = String.Empty

        Try
            mobjModel = New Model.Customer()
            With mobjModel
                .MemberName = funFilterReserveText(txtSearchCustomerName.Text)
                .CustAddress = funFilterReserveText(txtSearchCustAdd.Text)
                .SpouseName = funFilterReserveText(txtSearchSpouseName.Text)
                .PhoneOff = funFilterReserveText(txtSearchPhoneOff.Text)
                .PhoneRes = funFilterReserveText(txtSearchPhoneRes.Text)
                .PhoneMobile = funFilterReserveText(txtSearchMobilePhone.Text)
                ' Formatting to yyyy-MM-dd and parsing back drops the time part. For example, a
                ' picker value at 14:30 becomes midnight of the same day.
                .StartDate = CDate(dtpSearchStartDate.Value.ToString("yyyy-MM-dd"))
                .ExpiryDate = CDate(dtpSearchEndDate.Value.ToString("yyyy-MM-dd"))
                ' The activity log uses shop ID -1, with this form's title and the current user.
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Customer Profile Report"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords


    End Sub
    ''' <summary>
    ''' The only rule is a non-blank customer name, so "   " fails after Trim. Mode and Condition
    ''' are ignored. If an exception is caught, the function ends without a Return and yields False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try

            If txtSearchCustomerName.Text.Trim() = String.Empty Then
                ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                txtSearchCustomerName.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function
    ''' <summary>
    ''' Clears every search box. Both date pickers get the date part of the server time, which is
    ''' fetched once per picker. The date group is disabled, but FillModel still reads the pickers.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try
            mobjModel = New Model.Customer()

            txtSearchCustomerName.Text = String.Empty
            txtSearchCustAdd.Text = String.Empty
            txtSearchSpouseName.Text = String.Empty
            txtSearchPhoneOff.Text = String.Empty
            txtSearchPhoneRes.Text = String.Empty
            txtSearchMobilePhone.Text = String.Empty
            dtpSearchStartDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            dtpSearchEndDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            grpdates.Enabled = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function
    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting

    End Sub
    ''' <summary>
    ''' Empty disables the first, previous, next and last buttons and Read enables them. Other
    ''' modes, such as SaveError, leave them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try

            If Mode = Utility.EnumDataMode.Empty Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.Read Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function


#End Region


#Region " Form related Events "

    ''' <summary>
    ''' The security list is loaded first because ApplySecurity reads it even in None mode. The
    ''' reset runs before security so the form opens with cleared fields and editing disabled.
    ''' </summary>
    Private Sub frmRptCustomerProfile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ReSetControls()
            ApplySecurity(Utility.EnumDataMode.None)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Validation failure stops here. Otherwise the model is filled and the parameters are stored
    ''' before the viewer is created, and the viewer gets this form's title.
    ''' </summary>
    Private Sub btnPrintReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintReport.Click
        Try

            If Not IsValidate(Utility.EnumDataMode.None) Then Exit Sub

            FillModel()
            FunAddReportPramaters()
            Dim rptViewForm As New rptViewer

            rptViewForm.Text = Me.Text
            rptViewForm.Show()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Assembles the report file path, the company name and address from configuration, and the
    ''' rounding setting. It also adds the search parameters taken from the model. Any exception is
    ''' rethrown to the print handler, which shows it.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim objHashTable As Hashtable
        Try

            objHashTable = New Hashtable
            objHashTable.Add("ReportPath", "\Customer Reports\rptCustomerProfile.rpt")
            objHashTable.Add("StrCompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            objHashTable.Add("StrCompanyAddress", Utility.GetSystemConfigurationValue("Company_Address"))
            objHashTable.Add("blnEnablePointInValue", Utility.gintAmountRound)

            ' A Nothing property becomes an empty string. IIf evaluates both branches, which is
            ' harmless here since both are plain property reads.
            objHashTable.Add("@member_name", CObj(IIf(mobjModel.MemberName Is Nothing, "", mobjModel.MemberName)))
            objHashTable.Add("@cust_address", CObj(IIf(mobjModel.CustAddress Is Nothing, "", mobjModel.CustAddress)))
            objHashTable.Add("@spouse_name", CObj(IIf(mobjModel.SpouseName Is Nothing, "", mobjModel.SpouseName)))
            objHashTable.Add("@Phone_Res", CObj(IIf(mobjModel.PhoneRes Is Nothing, "", mobjModel.PhoneRes)))
            objHashTable.Add("@Phone_Off", CObj(IIf(mobjModel.PhoneOff Is Nothing, "", mobjModel.PhoneOff)))
            objHashTable.Add("@Phone_Mobile", CObj(IIf(mobjModel.PhoneMobile Is Nothing, "", mobjModel.PhoneMobile)))
            ' Both date parameters are always empty strings, whatever dates FillModel stored.
            objHashTable.Add("@start_date", "")
            objHashTable.Add("@expiry_date", "")


            ' Convert.ToBoolean accepts "True" or "False" in any case. Other text throws
            ' FormatException, and a missing value makes ToString throw NullReferenceException.
            If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                objHashTable.Add("ShowHeader", True)
            Else
                objHashTable.Add("ShowHeader", False)
            End If

            If Convert.ToBoolean(Utility.GetSystemConfigurationValue("Show_Report_Address").ToString) Then
                objHashTable.Add("ShowAddress", True)
            Else
                objHashTable.Add("ShowAddress", False)
            End If

            ' Print and export rights are passed as the strings "True" and "False", not as Boolean
            ' values.
            If mobjControlList.Item("btnPrint") Is Nothing Then
                objHashTable.Add("PrintRights", "False")
            Else
                objHashTable.Add("PrintRights", "True")
            End If


            ' Export Security Region start

            If mobjControlList.Item("btnExport") Is Nothing Then
                objHashTable.Add("ExportRights", "False")
            Else
                objHashTable.Add("ExportRights", "True")
            End If

            ' The whole parameter table is stored under the ReportRpt_TelecallerActivity key of
            ' the shared application table.
            Utility.gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.ReportRpt_TelecallerActivity, objHashTable) 'hashtable key we can change as per need

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria


    End Function
End Class
