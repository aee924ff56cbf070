Option Explicit On
Imports System.data
Imports Utility
Imports System.Data.SqlClient
Imports DAL.SQLHelper

''' <summary>
''' Report form for member receipts less payments over a date range. It implements the common form
''' interfaces, and its record-editing methods are left empty.
''' </summary>
Public Class rptMemberReceivable
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Controls the user's groups may use, keyed by control name and filled in Load. A missing key
    ''' means no right.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection

    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty

    Public Const pbDateFormat As String = "dd/MM/yyyy"
    Public Const pbCustReceipt As String = "CustReceipt"
    Public Const pbCustPayment As String = "CustPayment"
    Private pbAccountRoundLength As Integer = 2

    Dim ObjDtRpt As DataTable

#Region "Interface Functions"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        'No Gride is attached
    End Sub

    ' Name:        ApplySecurity
    ' Parameters:  Mode, Condition
    ' Purpose:     Procedure, having security rules.

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            'Disable all buttons
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            'Enable possible buttons
            SetNavigationButtons(EnumDataMode.Undefined)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' Name:        Delete
    ' Parameters:  Condition
    ' Purpose:     Not used by this report.

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ' Name:        FillCombos
    ' Parameters:  Condition
    ' Purpose:     Procedure, Having drop down filling operations.

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' Name:        FillModel
    ' Parameters:  Condition
    ' Purpose:     Sub 
    '               1:1 mapping of controls and respective fields of Model


    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    ' Name:        GetAllRecords
    ' Parameters:  Condition
    ' Purpose:     Sub gets all records 

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ' Name:        IsValidate
    ' Parameters:  Mode, Condition
    ' Purpose:     Function Purpose is to make validations before an operation take place
    '              i.e Mandatory fields, Master data availability.

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' A shop must be selected and the from-date must not be after the to-date. Equal dates
            ' are allowed and give a one-day report.
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            ElseIf dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ' Name:        ReSetControls
    ' Parameters:  Condition
    ' Purpose:     Procedure Sets all the controls to intial state.

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            'Set the start date six days before the server date
            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date.AddDays(-6)
            'Set the end date to the server date
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            dtpFromDate.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' Name:        Save
    ' Parameters:  Condition
    ' Purpose:     Not used by this report.

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    ' Name:        SetButtonImages
    ' Parameters:  
    ' Purpose:     Procedure, SetButtonImages sets images of the buttons on the top of the window.

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ' Name:        SetConfigurationBaseSetting
    ' Parameters:  
    ' Purpose:     Procedure, SetConfigurationBaseSetting sets configuration base settings
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ' Name:        SetNavigationButtons
    ' Parameters:  Mode, Condition
    ' Purpose:     Procedure, enable buttons as per the Mode and Condition passed to it.

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        'Enable disable Navigation buttons
        Try
            ' Search and Undefined disable all four navigation buttons, and MoveLast enables them.
            ' Any other mode leaves them as they are.
            If Mode = EnumDataMode.Search Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.MoveLast Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Undefined Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' Name:        Update
    ' Parameters:  Condition
    ' Purpose:     Not used by this report.

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

#Region "Report"
    ' ********************************************************************************
    ' Purpose:Report criteria (not used by this report).  
    ' ********************************************************************************
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ' ********************************************************************************
    ' Purpose:Methode of Add Parameter in Report.  
    ' ********************************************************************************
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim objHash As Hashtable
        Try
            objHash = New Hashtable
            objHash.Add("ReportPath", "\Customer Reports\rptCustomerReceivableReport.rpt")
            ' strStartDate and strEndDate carry the dd/MM/yyyy form. The @-prefixed keys carry
            ' yyyy-MM-dd, the same form used in the query.
            objHash.Add("strStartDate", Format(dtpFromDate.Value, pbDateFormat))
            objHash.Add("strEndDate", Format(dtpToDate.Value, pbDateFormat))
            objHash.Add("@dtpFromDate", dtpFromDate.Value.ToString("yyyy-MM-dd"))
            objHash.Add("@dtpToDate", dtpToDate.Value.ToString("yyyy-MM-dd"))
            objHash.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            objHash.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            objHash.Add("blnEnablePointInValue", gintAmountRound)
            ' Convert.ToBoolean accepts only "True" or "False", ignoring case and surrounding
            ' spaces. Any other configuration text throws a FormatException, which stops the
            ' report.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
                objHash.Add("ShowHeader", True)
            Else
                objHash.Add("ShowHeader", False)
            End If
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then
                objHash.Add("ShowAddress", True)
            Else
                objHash.Add("ShowAddress", False)
            End If

            ' A right is granted only when the control name is present in the security list loaded
            ' in Load. If Load has not run, mobjControlList is Nothing and this lookup fails.
            ' Rights are passed as the strings "True" and "False", not as Boolean values.
            If mobjControlList("btnPrint") Is Nothing Then
                objHash.Add("PrintRights", "False")
            Else
                objHash.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                objHash.Add("ExportRights", "False")
            Else
                objHash.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.frmReportsHashKey, objHash)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Get Total Receipt"

    ' Name:        ShowResult
    ' Parameters:  
    ' Purpose:     Sub execute query and fill data table 
    '               and open the report viewer.

    Private Sub ShowResult()
        Dim rptpreview As rptViewer
        Dim strSql As String = String.Empty
        Try
            strSql = String.Empty

            ' Net amount per member is receipts minus payments in the chosen range, for example
            ' receipts 500 and payments 120 give 380, and a payment of 50 with no receipts gives
            ' -50. The left outer joins keep every row of tblMemberInfo, and isnull turns a
            ' missing side into 0, so a member with no transactions in the range shows 0.
            strSql = "SELECT     member_name,isnull(c.amount,0)-isnull(b.amount ,0) as Amount "
            strSql += " FROM   tblMemberInfo Left outer Join "
            strSql += " (SELECT     sum(amount) as amount , member_id "
            strSql += " FROM tblMemberReceipts "
            ' Only the first 11 characters of transaction_date are converted back to a datetime,
            ' which drops the time of day, so transactions made late on the to-date still fall
            ' inside BETWEEN. Both ends are inclusive.
            strSql += " WHERE     (transaction_type = '" & pbCustPayment & "') AND (convert(datetime,convert(varchar,left(transaction_date,11),102),102) BETWEEN '" & _
                dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "' ) "
            strSql += " Group by member_id) As B  On  tblMemberInfo.member_id = b.member_id Left outer join "
            strSql += " (SELECT     member_id, Sum(amount) as amount "
            strSql += " FROM tblMemberReceipts "
            ' This receipts filter must stay the same as the payments filter above, or the two
            ' totals cover different periods.
            strSql += " WHERE     (transaction_type = '" & pbCustReceipt & "') AND (convert(datetime,convert(varchar,left(transaction_date,11),102),102) BETWEEN '" & _
                dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "' ) "
            strSql += " Group by member_id) As C On  tblMemberInfo.member_id = c.member_id "
            ObjDtRpt = GetDataTable(strSql)


            ' Parameters are stored under frmReportsHashKey before the viewer is created and
            ' shown.
            FunAddReportPramaters()

            rptpreview = New rptViewer
            rptpreview.Text = Me.Text
            rptpreview.Show()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' Name:        GetDataTable
    ' Parameters:  strSql as String
    ' Purpose:     Function execute query and fill 
    '               and return a data table.
    Public Function GetDataTable(ByVal strSql As String) As DataTable
        Dim cmd As SqlCommand
        Dim con As New SqlConnection(CON_STR)
        Dim objDataApdapter As SqlClient.SqlDataAdapter
        Dim dt As DataTable

        cmd = New SqlCommand(strSql)
        Try
            ' 5 * 60 = 300 seconds.
            cmd.CommandTimeout = 5 * 60
            cmd.Connection = con
            objDataApdapter = New SqlClient.SqlDataAdapter
            objDataApdapter.SelectCommand = cmd
            dt = New DataTable
            ' Fill opens the connection if it is closed and closes it again afterwards. The
            ' Finally block still closes and disposes it if Fill fails.
            objDataApdapter.Fill(dt)
            Return dt
        Catch objException As SqlException
            Throw objException
        Catch ex As Exception
            Throw ex
        Finally
            objDataApdapter = Nothing
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
            con.Dispose()
        End Try
    End Function

#End Region

#Region "Control Events"

    ' Name:        btnGenerateReport_Click
    ' Parameters:  sender as Object, e as System.EventArgs 
    ' Purpose:     Function btnGenerateReport_Click generate report.

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate(EnumDataMode.Undefined) Then
                ShowResult()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ' Name:        rptShopSalePosition_KeyDown
    ' Parameters:  KeyEventArgs 
    ' Purpose:     Function rptShopSalePosition_KeyDown handle key down 
    '              operation like Ctrl+N, Ctrl+X 
    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.N Then 'ctrl + n
                ' The shortcut works only while the matching button is enabled, so security rules
                ' also apply to the keyboard.
                If btnNew.Enabled = True Then
                    Call ReSetControls()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.X Then 'ctrl + x
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ' Name:        rptMemberReceivable_Load 
    ' Parameters:  sender as Object, e as System.EventArgs
    ' Purpose:     Event, call each time when this windows load.
    Private Sub rptMemberReceivable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            'get form security rights corresponding to user groups
            mobjControlList = GetFormSecurityControls(Me.Name)

            ' Only one shop can be selected, so the count check in IsValidate means exactly one
            ' shop.
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One

            Call FillCombos()
            Call SetConfigurationBaseSetting()
            ' This disables btnNew, so Ctrl+N does nothing until btnNew is enabled again.
            ApplySecurity(EnumDataMode.Undefined)
            ReSetControls()
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ' Name:        rptShopSalePosition_Resize 
    ' Parameters:  sender as Object, e as System.EventArgs
    ' Purpose:     Event, call each time when form resize.
    Private Sub rptShopSalePosition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ' Name:        btnSave_Click 
    ' Parameters:  sender as Object, e as System.EventArgs
    ' Purpose:     Event btnSave_Click close this windows at the time 
    '              of user relise the button.

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnSave.Click, btnUpdate.Click, btnNew.Click, btnDelete.Click, btnCancel.Click
        ' Every record button on this report screen closes the form.
        Me.Close()
    End Sub

    ' Name:        lstShopInfo_SelectedIndexChaned 
    ' Parameters:  sender as Object, e as IndexEventArgs
    ' Purpose:     Event lstShopInfo_SelectedIndexChaned fire at the time of selection change 
    '               in lstShopInfo list control and assign selected Items IDs to strShopIDs.

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            strShopIDs = e.IDs
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                ' Template index 0 resets the range to seven days ending on the server date, for
                ' example the 9th to the 15th when the server date is the 15th.
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date.AddDays(-6)
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
  
End Class
