' A report-criteria form that collects a date range and an optional customer-number range, then
' opens a customer sale summary report. On load it reads this form's security control list,
' disables the editing and navigation buttons, and resets the inputs to the server date. Clicking
' Generate runs IsValidate, then FunAddReportPramaters, which stores a parameter hashtable in the
' global gObjMyAppHashTable under ReportParams, and only then opens rptViewer. mobjControlList
' must be filled before FunAddReportPramaters runs, because that method reads it to decide print
' and export rights.
#Region "Imports"
Imports Utility.ModuleException
Imports System.Data.SqlClient
Imports DAL
Imports Utility
#End Region

Public Class frmCustomerSaleSummary
    Implements IGeneral
    Implements IReportsInterface
#Region "Declarations"
    ''' <summary>
    ''' Filled on load from GetFormSecurityControls for this form's name; the presence of the
    ''' btnPrint or btnExport key is what grants those rights in the report parameters.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Reused by CreateTable for each SQL statement it sends.
    ''' </summary>
    Private strQry As String = String.Empty
    Public Const pbDateFormat As String = "dd/MM/yyyy"

#End Region

#Region "IGeneral Needs to be implemented"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Mode is ignored here: the five editing buttons are always disabled, and navigation is forced
    ''' into View mode, which disables all four navigation buttons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.Utility.EnumDataMode.View)

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Checks run in this order and stop at the first failure, moving focus to the offending
    ''' control. The customer check applies only when the range box is ticked. Equal dates pass,
    ''' because only a From date strictly later than the To date is rejected.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If chkCustNoRange.Checked Then
                ' A To number without a From number is rejected; a From number alone, or both
                ' numbers, passes.
                If UiCustomerFrom.Text.Length = 0 And UiCustomerTo.Text.Length > 0 Then
                    ShowErrorMessage(GetMessageString("gMsgValidCustomerNo"))
                    UiCustomerFrom.Focus()
                    Return False
                End If
            End If
            If IsDate(dtpFromDate.Value) = False Then
                ShowErrorMessage(GetMessageString("gMsgFromDateValidation"))
                ' An invalid From date is moved back one month from its current value before focus
                ' returns to it.
                dtpFromDate.Value = dtpFromDate.Value.AddMonths(-1)
                dtpFromDate.Focus()
                Return (False)
            End If
            If IsDate(dtpToDate.Value) = False Then
                ShowErrorMessage(GetMessageString("gMsgToDateValidation"))
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
                dtpToDate.Focus()
                Return (False)
            End If
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw (ex)

        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' Both pickers start on the server's date with the time part dropped, so the default
            ' report covers a single day.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            chkCustNoRange.Checked = False
            UiCustomerFrom.Text = String.Empty
            UiCustomerTo.Text = String.Empty
            ' These boxes are disabled explicitly because unticking the box raises CheckedChanged
            ' only when it was ticked before.
            UiCustomerFrom.Enabled = False
            UiCustomerTo.Enabled = False
            UiCustomerFrom.Focus()

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' AddNew and View disable all four navigation buttons and Edit enables them; any other mode
    ''' leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' Navigation buttons
            Select Case Mode
                Case Utility.Utility.EnumDataMode.AddNew
                    btnFirst.Enabled = False
                    btnPrevious.Enabled = False
                    btnNext.Enabled = False
                    btnLast.Enabled = False

                Case Utility.Utility.EnumDataMode.Edit
                    btnFirst.Enabled = True
                    btnPrevious.Enabled = True
                    btnNext.Enabled = True
                    btnLast.Enabled = True

                Case Utility.Utility.EnumDataMode.View
                    'Enable/disable navigation controls
                    btnFirst.Enabled = False
                    btnPrevious.Enabled = False
                    btnNext.Enabled = False
                    btnLast.Enabled = False
            End Select

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region "IReportsInterface"
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Builds a fresh hashtable of report settings and criteria on each call. Company name and
    ''' address, rounding settings and header and address flags come from configuration or globals;
    ''' dates and the customer filter come from the form.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            '-------------------------------------------------
            ' This function sets all report parameters 
            ' To be passed to the rptviewer.
            '-------------------------------------------------
            'Collect all information to be passed on to report
            Dim objMyAppHashTable As New Hashtable
            objMyAppHashTable.Add("ReportPath", "\Customer Reports\rptCustomerSaleSummary.rpt")
            objMyAppHashTable.Add("CName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            objMyAppHashTable.Add("CAdd", Utility.GetSystemConfigurationValue("Company_Address"))
            objMyAppHashTable.Add("blnEnablePointInQty", gintQtyRound)
            objMyAppHashTable.Add("blnEnablePointInValue", gintAmountRound)
            ' Convert.ToBoolean throws if the configuration text is not a boolean string; the
            ' exception is rethrown and shown as a message by the Generate click handler.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
                objMyAppHashTable.Add("ShowHeader", True)
            Else
                objMyAppHashTable.Add("ShowHeader", False)
            End If
            ' Dates are passed as text in day/abbreviated-month/year form; the month abbreviation
            ' follows the current culture.
            objMyAppHashTable.Add("@FromDate", Format(dtpFromDate.Value, "dd/MMM/yyyy"))
            objMyAppHashTable.Add("@ToDate", Format(dtpToDate.Value, "dd/MMM/yyyy"))

            ' @Filter codes: 0 means no customer filter, 1 means a From and To range, and 2 means
            ' From only. For example, From "100" with To left empty sends "100", "" and 2.
            If chkCustNoRange.Checked = True Then
                If UiCustomerFrom.Text = "" Then
                    If UiCustomerTo.Text = "" Then
                        objMyAppHashTable.Add("@CustomerNoFrom", "")
                        objMyAppHashTable.Add("@CustomerNoTo", "")
                        objMyAppHashTable.Add("@Filter", 0)
                    ElseIf UiCustomerTo.Text <> "" Then
                        ' This repeats IsValidate's To-without-From check; returning here stores
                        ' no ReportParams entry at all.
                        ShowErrorMessage(GetMessageString("gMsgValidCustomerNo"))
                        UiCustomerFrom.Focus()
                        Return
                    End If
                Else
                    If UiCustomerTo.Text = "" Then
                        objMyAppHashTable.Add("@CustomerNoFrom", UiCustomerFrom.Text)
                        objMyAppHashTable.Add("@CustomerNoTo", "")
                        objMyAppHashTable.Add("@Filter", 2)
                    ElseIf UiCustomerTo.Text <> "" Then
                        objMyAppHashTable.Add("@CustomerNoFrom", UiCustomerFrom.Text)
                        objMyAppHashTable.Add("@CustomerNoTo", UiCustomerTo.Text)
                        objMyAppHashTable.Add("@Filter", 1)
                    End If
                End If
            Else
                objMyAppHashTable.Add("@CustomerNoFrom", "")
                objMyAppHashTable.Add("@CustomerNoTo", "")
                objMyAppHashTable.Add("@Filter", 0)
            End If
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then
                objMyAppHashTable.Add("ShowAddress", True)
            Else
                objMyAppHashTable.Add("ShowAddress", False)
            End If
            ' Rights are passed as the strings "True" or "False" rather than booleans.
            If mobjControlList("btnPrint") Is Nothing Then
                objMyAppHashTable.Add("PrintRights", "False")
            Else
                objMyAppHashTable.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                objMyAppHashTable.Add("ExportRights", "False")
            Else
                objMyAppHashTable.Add("ExportRights", "True")
            End If
            ' The viewer opened afterward is given no arguments, so this shared entry is the only
            ' way the parameters reach the report.
            gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.ReportParams, objMyAppHashTable)

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Ensures tblCustomerReceiveable exists and is empty. A sysobjects lookup finds it as a user
    ''' table; if no row comes back, the table is created with eight nullable columns, otherwise
    ''' every row is deleted.
    ''' </summary>
    Private Sub CreateTable()
        Try
            Dim dtTemp As DataTable
            Dim objDalReports As New DALReports
            strQry = "select * from dbo.sysobjects where id = object_id(N'[dbo].[tblCustomerReceiveable]') and OBJECTPROPERTY(id, N'IsUserTable') = 1 "
            dtTemp = objDalReports.GetDataTable(strQry)
            If dtTemp.Rows.Count < 1 Then
                strQry = " CREATE TABLE [dbo].[tblCustomerReceiveable] ("
                strQry &= "   [Insert_Type] [nvarchar] (50) NULL , "
                strQry &= "   [Total_Sale] [Money] NULL , "
                strQry &= "   [Total_Receipt] [money] NULL ,"
                strQry &= "   [Total_Payment] [money] NULL ,"
                strQry &= "   [Current_Balance] [money] NULL ,"
                strQry &= "   [Customer_id] [Int] NULL , "
                strQry &= "   [Date_Balance] [money] NULL ,"
                strQry &= "   [Customer_Name] [nvarchar] (50) NULL "
                strQry &= " )  ON [PRIMARY]"
                objDalReports.ExecuteQuery(strQry, "", Nothing)
            Else
                strQry = " DELETE FROM tblCustomerReceiveable "
                objDalReports.ExecuteQuery(strQry, "", Nothing)
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Validation must pass before parameters are built, and parameters must be stored before the
    ''' viewer opens. Any exception from these steps is shown as a message instead of propagating.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            If Me.IsValidate() = False Then Exit Sub
            Me.FunAddReportPramaters()

            Dim frm As New rptViewer
            ' The viewer window takes this form's caption and is shown modelessly, so several
            ' reports can stay open at once.
            frm.Text = Me.Text
            frm.Show()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Ctrl+N resets the criteria and Ctrl+X closes the form, each only while the matching
            ' button is enabled. KeyPreview, set on load, lets the form see these keys before the
            ' focused control does.
            If e.Control And e.KeyCode = Windows.Forms.Keys.N Then
                If btnNew.Enabled Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Windows.Forms.Keys.X Then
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
            Me.KeyPreview = True

            ' This must run before anything reads mobjControlList, including FunAddReportPramaters
            ' when a report is generated.
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            FillCombos()
            SetConfigurationBaseSetting()

            ' Security is applied before the reset, so the buttons are already disabled when the
            ' inputs take their defaults and focus.
            Me.ApplySecurity(Utility.Utility.EnumDataMode.View)
            Me.ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    Private Sub rptShopSalePosition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' One handler closes the form for all six buttons; on this report form, none of them saves or
    ''' edits data.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnNew.Click, btnExit.Click
        Me.Close()
    End Sub

    Private Sub chkCustNoRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustNoRange.CheckedChanged
        ' The two customer boxes are editable only while the range box is ticked; unticking
        ' disables them but keeps their text.
        If chkCustNoRange.Checked = True Then
            UiCustomerFrom.Enabled = True
            UiCustomerTo.Enabled = True
        Else
            UiCustomerFrom.Enabled = False
            UiCustomerTo.Enabled = False
        End If
    End Sub

#End Region

End Class
