''' <summary>
''' Shows the replication error log as a read-only grid report. On load, the form fetches its
''' security control list, runs the configuration and security hooks (which switch off the editing
''' and navigation buttons) and applies its style sheet. Clicking Generate Report runs
''' GetAllRecords, which reads every error log row into a DataTable and binds it to grdAllRecords.
''' It then calls ApplyGridSettings for captions and column visibility and switches to the results
''' tab.
''' </summary>
Public Class rptReplicationErrorLog
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Filled on load with the security control list looked up by this form's Name.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
#Region "Enums"
    ''' <summary>
    ''' Values are column positions 0 to 3 and follow the SELECT's column order, so ErrorMsg indexes
    ''' Error Message and ConvHandler indexes Conversation Handler; reordering either side breaks
    ''' the mapping.
    ''' </summary>
    Private Enum EnumAllGrid
        ErrorMsg
        ErrDate
        MsgBody
        ConvHandler
    End Enum
#End Region

#Region "Application Events"
    Private Sub rptReplicationErrorLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.EnumDataMode.View, "")

            ModUtlGlobalFunctions.ApplyStyleSheet(Me, "rptReplicationErrorLog", "Form")
            SetButtonImages()

        Catch ex As Exception
            Call ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
#End Region

#Region " Interface Interface implemented "

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Captions are applied from settings keyed by form and grid name before the four
            ' columns are made visible.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, Me.grdAllRecords, "")
            grdAllRecords.RootTable.Columns(EnumAllGrid.ErrorMsg).Visible = True
            grdAllRecords.RootTable.Columns(EnumAllGrid.ErrDate).Visible = True
            grdAllRecords.RootTable.Columns(EnumAllGrid.MsgBody).Visible = True
            grdAllRecords.RootTable.Columns(EnumAllGrid.ConvHandler).Visible = True
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            ' Passes View whatever Mode was given, so navigation stays disabled in every mode.
            SetNavigationButtons(Utility.EnumDataMode.View, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            ' The progress bar started here is ended on each path below, including the Catch,
            ' before any message box appears.
            ModUtlGlobalFunctions.ShowProgressBar("", Me)
            Dim strSelectCommand As String = ""
            Dim dtData As DataTable

            ' No WHERE clause, so every row of tblSSB_ErrorLog is returned; the aliases become the
            ' grid's column captions once the structure is retrieved.
            strSelectCommand = "SELECT ErrMsg AS [Error Message], TimeStamp AS [Date], MessageBody AS [Message Body], ConversationHandler AS [Conversation Handler] " & _
                         "FROM tblSSB_ErrorLog"

            ' Nothing is passed for parameters because the text query has no placeholders.
            dtData = New DAL.DALReports().GetDataTable(strSelectCommand, Nothing, CommandType.Text)
            ' Count converts to Boolean: 0 rows gives False and shows the not-found message, while
            ' any positive count binds the data.
            If dtData.Rows.Count Then
                grdAllRecords.DataSource = dtData
                ' RetrieveStructure rebuilds the columns from the DataTable, so ApplyGridSettings
                ' runs after it, once the columns indexed by EnumAllGrid exist.
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings("")
                ' Index 1 is the second tab, which holds the result grid.
                TabShopRepReport.SelectedIndex = 1
                ModUtlGlobalFunctions.EndProgressBar(Me)
            Else
                ModUtlGlobalFunctions.EndProgressBar(Me)
                ModUtlGlobalFunctions.ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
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
        Try
            btnFirst.Enabled = False
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            btnLast.Enabled = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region "Reports Related Functions "

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria


    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
    End Sub

#End Region

#Region " Buttons Click and Grid events "
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' GetAllRecords catches and reports its own errors, so this Catch only sees exceptions
            ' raised outside that method.
            GetAllRecords("")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub grdAllRecords_RowDoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles grdAllRecords.RowDoubleClick
    End Sub

End Class
