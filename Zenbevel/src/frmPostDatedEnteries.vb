' Lets the user pick one shop and a start date, runs the spFutureDateTransactions procedure for
' them, and then opens a report viewer. Load fetches the user's permitted controls, sets the shop
' list to single selection and applies view-mode security, which disables editing and navigation
' buttons. Generate Report validates the selection, executes the query, and only then builds the
' report parameters. Those parameters reach the viewer through the shared application hashtable
' rather than as arguments.
Imports Utility.Utility
Imports DAL.DALReports

Public Class frmPostDatedEnteries
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Names of the controls this user may use on the form, filled by Load from
    ''' GetFormSecurityControls. FunAddReportPramaters reads it, so it must be loaded first.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection

#Region " IGeneral Implementation "
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Disables every record-editing button whatever Mode is passed, then the navigation buttons,
    ''' because the form only produces a report.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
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

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Mode and Condition are ignored. The only rule is that a shop is selected, and with
    ''' SelectionMode.One set in Load a valid call has exactly one.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                Me.lstShopInfo.ListItem.Focus()
                Return False
            End If


            Return True

        Catch ex As Exception
            Throw ex
        End Try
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
    ''' All four navigation buttons are disabled for any Mode.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            btnFirst.Enabled = False
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            btnLast.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region " IReportsInterface Implementation "

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

        Dim hstblPar As New Hashtable

        ' ToString without a format makes this date text follow the current culture, unlike the
        ' fixed invariant format ShowResult sends to the procedure.
        hstblPar.Add("FromDate", dtpFromDate.Value.ToString)

        hstblPar.Add("strCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
        hstblPar.Add("ReportPath", "\Audit Reports\FutureDateTransactionReport.rpt")

        ' A missing key means the user was not granted that button, so "False" is passed. The
        ' rights are strings, not Booleans.
        If Me.mobjControlList.Item("btnPrint") Is Nothing = True Then
            hstblPar.Add("PrintRights", "False")
        Else
            hstblPar.Add("PrintRights", "True")
        End If

        If Me.mobjControlList.Item("btnExport") Is Nothing = True Then
            hstblPar.Add("ExportRights", "False")
        Else
            hstblPar.Add("ExportRights", "True")
        End If

        ' The table is stored under gFormName before the viewer is created, so rptViewer can read
        ' it when shown. Hashtable.Add throws if that key is already present.
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.gFormName, hstblPar)
        Dim frm As rptViewer = New rptViewer
        frm.Text = Me.Text
        frm.Show()
    End Sub

#End Region


#Region " Form Events "
    Private Sub frmPostDatedEnteries_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try


            ' Loaded before anything else, since the report's print and export rights come from
            ' this list.
            Me.mobjControlList = GetFormSecurityControls(Me.Name)

            ' Single selection means SelectedIDs carries one shop ID into the procedure call.
            Me.lstShopInfo.ListItem.SelectionMode = SelectionMode.One

            SetButtonImages()
            Me.lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            Me.lstShopInfo.ConfigureControl()

            SetConfigurationBaseSetting()
            ApplySecurity(Utility.EnumDataMode.View)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Events"

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ' The procedure runs before the viewer is opened. If ShowResult throws, the viewer is
            ' never shown and the message box reports the error instead.
            If IsValidate(Utility.EnumDataMode.View) = False Then Exit Sub
            ShowResult()
            FunAddReportPramaters()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub ShowResult()
        Dim strSql As String
        ' The shop IDs go in as the first procedure argument and the date as a quoted string;
        ' "HH:mm:ss" is a 24-hour time in the invariant culture, for example 14:05:00.
        strSql = "Exec spFutureDateTransactions " & Me.lstShopInfo.SelectedIDs & " , '" & Me.dtpFromDate.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' "
        Dim obj As New DAL.DALReports
        obj.ExecuteQuery(strSql, "", Nothing)
    End Sub

    Private Sub lstShopInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstShopInfo.Load

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Ctrl+X acts like the Exit button and closes the form only while btnExit is enabled.
    ''' </summary>
    Private Sub frmPostDatedEnteries_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X AndAlso btnExit.Enabled Then
                Me.Close()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
