' Builds a read-only report of replication status and last sync date for the shops picked in
' lstShopInfo, within a date range. On load the form sets up security, the shop list, the status
' combo and the theme. The Generate button runs ShowResult, which checks the dates and builds one
' SQL query. That query joins the shop table to two filtered slices of tblShopConfiguration, and
' its result is loaded through DALReports and bound to grdAllRecords. ApplyGridSettings then hides
' a column and adds styling, and it relies on the query's column order.
Imports Utility.Utility
Imports System.Windows.Forms.Control
Imports ModUtlGlobalFunctions
Imports DAL
Imports System.Data.SqlClient
Public Class rptShopReplicationStatus
    Implements IGeneral
    Implements IReportsInterface

#Region "Class level Variables"
    ''' <summary>
    ''' Filled on load from GetFormSecurityControls for this form's name.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Order mirrors the five columns the query in ShowResult returns, from Shop Code at 0 to Date
    ''' Difference at 4.
    ''' </summary>
    Private Enum EnumAllGrid
        Shop_Code
        Shop_Name
        Status
        LastSyncDate
        DateDiff
    End Enum

#End Region

#Region "Generic Functions"

    Public Overloads Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Captions come first; the visibility lines below address columns by index, so they
            ' assume the query's column order.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            grdAllRecords.RootTable.Columns(0).Visible = True
            grdAllRecords.RootTable.Columns(1).Visible = True
            grdAllRecords.RootTable.Columns(2).Visible = True
            grdAllRecords.RootTable.Columns(3).Visible = True
            ' The day count is hidden from view but still exists as a column, so the condition
            ' further down can test it.
            grdAllRecords.RootTable.Columns(4).Visible = False
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False

            'for status column font
            Dim objFormatConditions As New Janus.Windows.GridEX.GridEXFormatCondition(grdAllRecords.RootTable.Columns(2), Janus.Windows.GridEX.ConditionOperator.Equal, "Blocked")
            ' Applies where the Status column equals the text Blocked.
            objFormatConditions.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
            objFormatConditions.FormatStyle.ForeColor = Color.Red
            Me.grdAllRecords.RootTable.FormatConditions.Add(objFormatConditions)

            'This is used to set fore color for column 4 where value is greater than 5
            Dim objFormatCondition3 As New Janus.Windows.GridEX.GridEXFormatCondition(grdAllRecords.RootTable.Columns(4), Janus.Windows.GridEX.ConditionOperator.GreaterThan, 5)
            ' For example, a shop last synced 7 days ago gives a day count of 7, which is greater
            ' than 5.
            objFormatCondition3.FormatStyle.ForeColor = Color.Green
            Me.grdAllRecords.RootTable.FormatConditions.Add(objFormatCondition3)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Overloads Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Mode is not consulted: every edit button is disabled because this form only reads
            ' data.
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.RecordLoad)


        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Function
    Public Overloads Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Overloads Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    Public Overloads Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Overloads Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' All four record-navigation buttons are disabled whatever Mode is passed.
            btnFirst.Enabled = False
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            btnLast.Enabled = False


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "Report Generic Methods"

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters


    End Sub

#End Region

#Region "Form's Event"

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub rptShopReplicationStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Load order: security controls, configuration, button security, then the shop list is
            ' configured before the status combo gets its default.
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.RecordLoad)
            lstShopInfo.ConfigureControl()
            'Global Setting according to color theme
            Dim _rpt As New rptShopReplicationStatus
            ApplyStyleSheet(_rpt, "rptShopReplicationStatus", "Form")
            'End of Global setting 
            cboStatus.SelectedIndex = 0
            ' Input starts at the From date, the first criterion checked by ShowResult.
            dtpFromDate.Focus()

            SetButtonImages()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' ShowResult catches its own errors; this handler covers anything raised outside it.
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Helper Function"

    ''' <summary>
    ''' This is used to show result on the basis of Criteria
    ''' </summary>
    ''' <remarks></remarks>
    Sub ShowResult()
        Try

            ' Only a From date later than the To date is rejected; equal dates give a one-day
            ' report.
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Exit Sub
            End If

            ' The progress bar starts only after validation, so the early exit above has nothing
            ' to close.
            ShowProgressBar("", Me)

            Dim strQuery As String = ""


            ' Two derived tables read tblShopConfiguration, one for each config_name. The selected
            ' shop IDs are placed straight into both IN lists. The inner joins drop any shop that
            ' lacks either row, or whose sync date falls outside the range.
            strQuery = "select shop_code AS [Shop Code], shop_name as [Shop Name], Status.config_value Status, convert(datetime, DT.config_value) [Last Sync Date], Datediff (dd,DT.config_value,getdate()) as [Date Difference] from tbldefshops inner join (" & _
                       "select shop_id, config_value from tblShopConfiguration where shop_id in (" & lstShopInfo.SelectedIDs &
                       ")"

            ' Index 0 means no status filter; any other choice adds an equality test on the status
            ' slice, with single quotes doubled.
            If cboStatus.SelectedIndex > 0 Then
                strQuery = strQuery & " and config_value='" & cboStatus.Text.Replace("'", "''") & "'"
            End If

            ' Dates are written as yyyyMMdd with the invariant culture, and the bounds cover whole
            ' days, from 00:00:00 on the From date to 23:59:59 on the To date. Only shops flagged
            ' IsReplecatedShop = 1 are kept, and DATEDIFF(dd) counts the days from the last sync
            ' to the server's current date.
            strQuery = strQuery & " and config_name = 'SSB_Status') Status on Status.Shop_id = tblDefShops.Shop_ID " &
                                  "inner join (select shop_id, config_value from tblShopConfiguration where shop_id in (" &
                                  lstShopInfo.SelectedIDs &
                                  ") and (CONVERT(datetime, config_value) between '" &
                                   dtpFromDate.Value.Date.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & " 00:00:00' and '" & dtpToDate.Value.Date.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & " 23:59:59') and config_name = 'LastSyncDateTime') DT on DT.Shop_id = tblDefShops.Shop_ID where tblDefShops.IsReplecatedShop = 1"


            ' The query is sent as plain text with no parameter list.
            Dim objDT As DataTable = New DALReports().GetDataTable(strQuery, Nothing, CommandType.Text)
            ' An empty result leaves the grid as it was and shows a no-records message instead.
            If objDT.Rows.Count <> 0 Then


                grdAllRecords.DataSource = objDT
                ' The grid's columns are rebuilt from the new table before ApplyGridSettings sets
                ' visibility and formatting by index.
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings()


                ' Moves to the second tab once data is bound.
                TabShopRepReport.SelectedIndex = 1
                EndProgressBar(Me)

            Else
                ' The progress bar is closed before the message box so it doesn't stay up behind
                ' it.
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))

                dtpFromDate.Focus()
            End If

        Catch ex As Exception
            ' Closing the progress bar here keeps a failed query from leaving it on screen.
            EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
