' Shows the latest merge-replication session for each agent in a read-only grid. On load the form
' first fetches the names of the controls it may enable and applies that security. It then calls
' GetAllRecords, which queries the distribution database, binds the result to grdAllRecords and
' calls ApplyGridSettings to label and format the columns. ApplyGridSettings addresses columns by
' position through EnumGridDetail, so the enum order and the query's select order must stay the
' same.
Imports System.Data.SqlClient
Imports Utility.Utility
Imports System.Configuration
Public Class frmReplicationReport
    Implements IGeneral, IReportsInterface
    ''' <summary>
    ''' Names of the controls that security allows on this form, filled in Load. ApplySecurity reads
    ''' it, so calling ApplySecurity before Load sets it would raise a null reference.
    ''' </summary>
    Dim mobjControlList As Specialized.NameValueCollection

#Region "Enum"
    ''' <summary>
    ''' Ordinal of each grid column, 0 to 13, matching the order of the fourteen columns the query
    ''' in GetAllRecords selects, since RetrieveStructure creates columns in that order. Publisher
    ''' members map to Upload counts and Subscriber members to Download counts; for example
    ''' PublisherInsert (6) is Upload_Inserts.
    ''' </summary>
    Private Enum EnumGridDetail
        Publication
        StartTime
        EndTime
        Duration
        DeliveryTime
        DeliveryRate
        PublisherInsert
        PublisherUpdates
        PublisherDeletes
        PublisherConfiicts
        SubscriberInserts
        SubscriberUpdates
        SubscriberDeletes
        SubscriberConfiicts
    End Enum
#End Region

#Region "General"
    ''' <summary>
    ''' Runs after each bind because RetrieveStructure rebuilds the columns. Local captions and
    ''' blank format strings are set first, then ApplyGridCaptions is given the form and grid name.
    ''' The two date formats are set last, so they hold whatever that call sets. Any error is shown
    ''' as a message rather than thrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGridDetail.Publication).Caption = "Publication"
            grdAllRecords.RootTable.Columns(EnumGridDetail.StartTime).Caption = "Start Date/Time"
            grdAllRecords.RootTable.Columns(EnumGridDetail.EndTime).Caption = "End Date/Time"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Duration).Caption = "Duration"
            grdAllRecords.RootTable.Columns(EnumGridDetail.DeliveryTime).Caption = "Delivery Time"
            grdAllRecords.RootTable.Columns(EnumGridDetail.DeliveryRate).Caption = "Delivery Rate"
            grdAllRecords.RootTable.Columns(EnumGridDetail.PublisherInsert).Caption = "Publisher-Inserts-Count"
            grdAllRecords.RootTable.Columns(EnumGridDetail.PublisherUpdates).Caption = "Publisher-Updates-Count"
            grdAllRecords.RootTable.Columns(EnumGridDetail.PublisherDeletes).Caption = "Publisher-Deletes-Count"
            grdAllRecords.RootTable.Columns(EnumGridDetail.PublisherConfiicts).Caption = "Publisher-Conflicts-Count"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SubscriberInserts).Caption = "Subscriber-Inserts-Count"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SubscriberUpdates).Caption = "Subscriber-Updates-Count"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SubscriberDeletes).Caption = "Subscriber-Deletes-Count"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SubscriberConfiicts).Caption = "Subscriber-Conflicts-Count"

            grdAllRecords.RootTable.Columns(EnumGridDetail.Publication).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.StartTime).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.EndTime).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.Duration).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.DeliveryTime).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.DeliveryRate).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.PublisherInsert).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.PublisherUpdates).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.PublisherDeletes).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.PublisherConfiicts).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.SubscriberInserts).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.SubscriberUpdates).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.SubscriberDeletes).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.SubscriberConfiicts).FormatString = ""

            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            ' Appends 12-hour time with AM/PM to the display date format, so with a format of
            ' dd/MM/yyyy a start of 14:05:09 shows as 02:05:09 PM after the date.
            grdAllRecords.RootTable.Columns(EnumGridDetail.StartTime).FormatString = Utility.gstrDisplayDateFormat & " hh:mm:ss tt"
            grdAllRecords.RootTable.Columns(EnumGridDetail.EndTime).FormatString = Utility.gstrDisplayDateFormat & " hh:mm:ss tt"
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Editing and navigation buttons are disabled on every call regardless of Mode, since the form
    ''' only displays the report. Export and print stay as they are when their names appear in the
    ''' control list and are disabled otherwise.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        ''Pls define the form's specific control security here

        btnNew.Enabled = False
        btnSave.Enabled = False
        btnUpdate.Enabled = False
        btnDelete.Enabled = False
        btnCancel.Enabled = False

        btnFirst.Enabled = False
        btnLast.Enabled = False
        btnNext.Enabled = False
        btnPrevious.Enabled = False

        If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False

        If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
    End Sub
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    End Sub
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub
    ''' <summary>
    ''' Loads all rows into a new DataTable on each call, replacing the grid source, and rethrows
    ''' any failure to the caller; Load does not catch it.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim strUserName As String = ConfigurationManager.AppSettings("StrUserName")
        Dim strPassword As String = ConfigurationManager.AppSettings("StrPassword")
        ' A configured value that does not contain the shown substring is taken as encrypted and
        ' decrypted before use; the password below is handled the same way.
        If strUserName.Contains("sa") = False Then
            strUserName = Utility.SymmetricEncryption.Decrypt(strUserName, "f")
        End If
        If strPassword.Contains("selrotor") = False Then
            strPassword = Utility.SymmetricEncryption.Decrypt(strPassword, "f")
        End If
        ' Always connects to the distribution catalog on the server named in configuration,
        ' whatever database the rest of the application uses.
        Dim Cn As SqlConnection = New SqlConnection("Password=" & strPassword & ";Persist Security Info=True;User ID=" & strUserName & ";Initial Catalog=distribution;Data Source=" & ConfigurationManager.AppSettings("StrDBServerName"))
        Dim sQry As String
        ' The inner select keeps one session per agent, the one with the highest session_id. For
        ' example, agent 3 with sessions 10, 12 and 15 contributes only session 15, joined to its
        ' agent row for the publication name. Agents with no session give no row.
        sQry = " SELECT msmerge_agents.publication, " & _
               "   MSmerge_sessions.start_time, " & _
               "MSmerge_sessions.end_time, " & _
               "MSmerge_sessions.duration, " & _
               "MSmerge_sessions.delivery_time, " & _
           "MSmerge_sessions.delivery_rate, " & _
           "MSmerge_sessions.Upload_Inserts, " & _
           "MSmerge_sessions.Upload_Updates, " & _
           "MSmerge_sessions.Upload_Deletes, " & _
           "MSmerge_sessions.Upload_Conflicts, " & _
           "MSmerge_sessions.Download_Inserts," & _
           "MSmerge_sessions.Download_Updates, " & _
           "MSmerge_sessions.DownLoad_Deletes, " & _
           "MSmerge_sessions.DownLoad_Conflicts " & _
    "From msmerge_agents, ( Select MsMerge_Sessions.* From MsMerge_Sessions, ( Select Max(session_id) maxi, agent_id From MsMerge_Sessions Group by agent_id  ) MM Where MsMerge_Sessions.agent_id = MM.agent_id and MsMerge_Sessions.session_id = MM.maxi ) MsMerge_sessions " & _
    "Where msmerge_agents.ID = MSmerge_sessions.agent_ID "

        Dim Cm As SqlCommand = New SqlCommand(sQry)
        Dim Dt As DataTable = New DataTable

        Try
            ' Allows up to 300 seconds for the query before timing out.
            Cm.CommandTimeout = 300
            Cm.Connection = Cn
            Dim Da As SqlDataAdapter = New SqlDataAdapter
            Da.SelectCommand = Cm
            ' Fill opens the closed connection itself and closes it again after reading.
            Da.Fill(Dt)
            grdAllRecords.DataSource = Dt
            ' Builds the grid columns from the table, so ApplyGridSettings must follow to reset
            ' captions and formats.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch sqlExp As SqlException
            Throw sqlExp
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the connection only if it is open, then disposes it whether or not the query
            ' succeeded.
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
            Cn.Dispose()
        End Try
    End Sub
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
    End Function
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

#End Region

#Region "IReportFactory Functions"
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

    End Sub
#End Region

    ''' <summary>
    ''' Order matters here: the security list must be fetched before ApplySecurity reads it, and
    ''' data is loaded last.
    ''' </summary>
    Private Sub frmReplicationReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' A failure to build the icon from the shared image list is ignored so the form still
            ' loads.
            Me.Icon = Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images("Zenbevel2"), Bitmap).GetHicon)
        Catch ex As Exception

        End Try
        ''Get the list Of controls To which security needs To be applied
        mobjControlList = GetFormSecurityControls(Me.Name)
        ''Pls define a procedure for applying security on this form's control
        ApplySecurity(Utility.EnumDataMode.CurrentPosition, "")

        GetAllRecords()
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
