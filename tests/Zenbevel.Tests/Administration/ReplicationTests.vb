Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DAL

' Data transfer (frmReplication): the merge agent runs once for the subscription named by the
' configured publisher and the user's shop; without a publisher nothing runs. Data synchronisation
' (frmSychData) makes the same check.
Public Class ReplicationTests

    ''' <summary>Runs strAction with the PublisherName setting the screens read, removed again after.</summary>
    Private Shared Sub WithPublisher(ByVal strPublisher As String, ByVal objAction As Action)
        ' Adds a PublisherName row whose config_no is one above the current highest. The Finally
        ' deletes by name, which also removes any PublisherName row that existed before.
        AdministrationEnv.Scalar("INSERT INTO tblRCMSConfiguration (config_no, config_name, config_value) SELECT MAX(config_no) + 1, 'PublisherName', @Value FROM tblRCMSConfiguration", New SqlParameter("@Value", strPublisher))
        Try
            objAction()
        Finally
            AdministrationEnv.Scalar("DELETE FROM tblRCMSConfiguration WHERE config_name = 'PublisherName'")
        End Try
    End Sub

    <Fact>
    Public Sub DataTransferRunsTheMergeAgentToItsEnd()
        AdministrationEnv.SignIn()
        ' The action runs while the setting exists, so the form reads HEADOFFICE when it loads.
        WithPublisher("HEADOFFICE", Sub()
                                        Using frm As New Zenbevel.frmReplication
                                            frm.Show()
                                            ' The form shows the configured publisher once loaded.
                                            Assert.Equal("HEADOFFICE", TestHelpers.Ctl(Of TextBox)(frm, "txtPublisher").Text)
                                            ' Connect is clicked before Start, the order in which
                                            ' the screen is used.
                                            TestHelpers.Ctl(Of Button)(frm, "cmdConnect").PerformClick()
                                            AdministrationEnv.Messages.Clear()
                                            TestHelpers.Ctl(Of Button)(frm, "cmdStartReplication").PerformClick()
                                            ' Only the completion message appears, with no error
                                            ' shown.
                                            Assert.Equal({AdministrationEnv.Message("gMsgReplicationCompConfirm")}, AdministrationEnv.Messages.ToArray())
                                            ' The status label reports that the merge agent ended,
                                            ' and the start button is enabled again.
                                            Assert.Equal("Status : Merge process terminated", TestHelpers.Ctl(Of Label)(frm, "lblStatus").Text)
                                            Assert.True(TestHelpers.Ctl(Of Button)(frm, "cmdStartReplication").Enabled)
                                        End Using
                                    End Sub)
    End Sub

    <Fact>
    Public Sub DataTransferWithoutPublisherAsksForIt()
        AdministrationEnv.SignIn()
        ' The setting is removed so the screen finds no publisher.
        AdministrationEnv.Scalar("DELETE FROM tblRCMSConfiguration WHERE config_name = 'PublisherName'")
        Using frm As New Zenbevel.frmReplication
            frm.Show()
            TestHelpers.Ctl(Of Button)(frm, "cmdConnect").PerformClick()
            AdministrationEnv.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "cmdStartReplication").PerformClick()
            ' No message box appears; the validation text goes to the status label behind "Status
            ' : ".
            Assert.Empty(AdministrationEnv.Messages)
            Assert.Equal("Status : " & AdministrationEnv.Message("gMsgPublisherNameValidation"), TestHelpers.Ctl(Of Label)(frm, "lblStatus").Text)
        End Using
    End Sub

    <Fact>
    Public Sub DataSynchronisationWithoutPublisherAsksForIt()
        AdministrationEnv.SignIn()
        AdministrationEnv.Scalar("DELETE FROM tblRCMSConfiguration WHERE config_name = 'PublisherName'")
        Using frm As New Zenbevel.frmSychData
            frm.Show()
            TestHelpers.Ctl(Of Button)(frm, "cmdConnect").PerformClick()
            AdministrationEnv.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "cmdStartReplication").PerformClick()
            Assert.Empty(AdministrationEnv.Messages)
            Assert.Equal("Status : " & AdministrationEnv.Message("gMsgPublisherNameValidation"), TestHelpers.Ctl(Of Label)(frm, "lblStatus").Text)
        End Using
    End Sub

    ''' <summary>
    ''' Data synchronisation of the shop with head office connected: the queues are sent and
    ''' received through the publisher (the procedures take it as a quoted string), ending with the
    ''' completion message. The screen reads the one shop that a user is tied to, so the other
    ''' users' shops are set aside meanwhile.
    ''' </summary>
    <Fact>
    Public Sub DataSynchronisationSendsAndReceivesTheQueues()
        AdministrationEnv.SignIn()
        ' The lowest user id that has a shop. This user keeps theirs.
        Dim intUser As Integer = CInt(AdministrationEnv.Scalar("SELECT MIN(user_id) FROM tblSecurityUser WHERE ISNULL(shop_id, 0) <> 0"))
        ' The other users' shops are saved before being blanked so Finally can put them back.
        Dim dtShops As DataTable = New DALReports().GetDataTable("SELECT user_id, shop_id FROM tblSecurityUser WHERE ISNULL(shop_id, 0) <> 0 AND user_id <> " & intUser)
        ' Shop 0 for everyone else leaves a single user tied to a shop, which is the one the
        ' screen reads.
        AdministrationEnv.Scalar("UPDATE tblSecurityUser SET shop_id = 0 WHERE ISNULL(shop_id, 0) <> 0 AND user_id <> " & intUser)
        Try
            WithPublisher("HEADOFFICE", Sub()
                                            Using frm As New Zenbevel.frmSychData
                                                frm.Show()
                                                TestHelpers.Ctl(Of Button)(frm, "cmdConnect").PerformClick()
                                                AdministrationEnv.Messages.Clear()
                                                TestHelpers.Ctl(Of Button)(frm, "cmdStartReplication").PerformClick()
                                                ' Exactly the completion message is shown.
                                                Assert.Equal({AdministrationEnv.Message("gMsgReplicationCompConfirm")}, AdministrationEnv.Messages.ToArray())
                                                ' The status label ends on the merge start text
                                                ' rather than a failure.
                                                Assert.Equal("Status : " & AdministrationEnv.Message("gMsgStartMergReplInfo"), TestHelpers.Ctl(Of Label)(frm, "lblStatus").Text)
                                            End Using
                                        End Sub)
        Finally
            ' Restores each saved shop by user id. Users who had 0 or NULL before were not saved
            ' and are not touched.
            For Each drShop As DataRow In dtShops.Rows
                AdministrationEnv.Scalar("UPDATE tblSecurityUser SET shop_id = @Shop WHERE user_id = @User", New SqlParameter("@Shop", drShop("shop_id")), New SqlParameter("@User", drShop("user_id")))
            Next
        End Try
    End Sub

    ''' <summary>
    ''' A publisher named as server and port, as seeded ("127.0.0.1,1433"), is quoted in the
    ''' procedure names and arguments, so the synchronisation runs to its end as with a plain name.
    ''' </summary>
    <Fact>
    Public Sub DataSynchronisationWithAServerAndPortPublisherEnds()
        AdministrationEnv.SignIn()
        Dim intUser As Integer = CInt(AdministrationEnv.Scalar("SELECT MIN(user_id) FROM tblSecurityUser WHERE ISNULL(shop_id, 0) <> 0"))
        Dim dtShops As DataTable = New DALReports().GetDataTable("SELECT user_id, shop_id FROM tblSecurityUser WHERE ISNULL(shop_id, 0) <> 0 AND user_id <> " & intUser)
        AdministrationEnv.Scalar("UPDATE tblSecurityUser SET shop_id = 0 WHERE ISNULL(shop_id, 0) <> 0 AND user_id <> " & intUser)
        Try
            ' A publisher holding a comma between server and port, run through the same screen as
            ' a plain name.
            WithPublisher("127.0.0.1,1433", Sub()
                                                Using frm As New Zenbevel.frmSychData
                                                    frm.Show()
                                                    TestHelpers.Ctl(Of Button)(frm, "cmdConnect").PerformClick()
                                                    AdministrationEnv.Messages.Clear()
                                                    TestHelpers.Ctl(Of Button)(frm, "cmdStartReplication").PerformClick()
                                                    Assert.Equal({AdministrationEnv.Message("gMsgReplicationCompConfirm")}, AdministrationEnv.Messages.ToArray())
                                                End Using
                                            End Sub)
        Finally
            For Each drShop As DataRow In dtShops.Rows
                AdministrationEnv.Scalar("UPDATE tblSecurityUser SET shop_id = @Shop WHERE user_id = @User", New SqlParameter("@Shop", drShop("shop_id")), New SqlParameter("@User", drShop("user_id")))
            Next
        End Try
    End Sub

    ''' <summary>
    ''' The data transfer report lists each merge agent's latest session from the distributor's
    ''' database.
    ''' </summary>
    <Fact>
    Public Sub DataTransferReportShowsEachAgentsLatestSession()
        AdministrationEnv.SignIn()
        Dim strPublication As String = TestHelpers.Unique("Test publication ")
        ' Connection string for the distribution database on the same server.
        Dim strDistribution As String = AdministrationEnv.ConnectionTo("distribution")
        ' The agent's name and publication are both the unique text, so the report row can be
        ' found by it. SCOPE_IDENTITY returns the agent's id.
        Dim intAgent As Integer = CInt(SQLHelper.ExecuteScaler(strDistribution, CommandType.Text, "INSERT INTO MSmerge_agents (name, publication) VALUES (@Pub, @Pub) SELECT SCOPE_IDENTITY()", New SqlParameter() {New SqlParameter("@Pub", strPublication)}))
        ' Two sessions for the agent with upload_inserts 1 and then 2. The report must give one
        ' row for the agent, taken from the later session, so 2.
        For intInserts As Integer = 1 To 2
            SQLHelper.ExecuteScaler(strDistribution, CommandType.Text, "INSERT INTO MSmerge_sessions (agent_id, start_time, upload_inserts) VALUES (@Agent, GETDATE(), @Inserts)", _
                                    New SqlParameter() {New SqlParameter("@Agent", intAgent), New SqlParameter("@Inserts", intInserts)})
        Next
        Using frm As New Zenbevel.frmReplicationReport
            frm.Show()
            ' The grid's data source is read directly as a DataTable.
            Dim dtReport As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            ' Filtering on the unique publication keeps only this test's agent, whatever else the
            ' distributor holds.
            Dim drRows() As DataRow = dtReport.Select("publication = '" & strPublication & "'")
            Assert.Single(drRows)
            Assert.Equal(2, CInt(drRows(0)("Upload_Inserts")))
        End Using
    End Sub

End Class

' The replication reports: the service broker error log (rptReplicationErrorLog) and the shops'
' replication status (rptShopReplicationStatus) by last synchronisation date and status.
Public Class ReplicationReportTests

    <Fact>
    Public Sub ErrorLogListsTheLoggedErrors()
        AdministrationEnv.SignIn()
        Dim strError As String = TestHelpers.Unique("Test broker error ")
        ' A uniquely worded error, so the grid row can be matched exactly.
        AdministrationEnv.Scalar("INSERT INTO tblSSB_ErrorLog (ErrMsg, TimeStamp, MessageBody, ConversationHandler) VALUES (@Msg, GETDATE(), 'body', 'handler')", New SqlParameter("@Msg", strError))
        Using frm As New Zenbevel.rptReplicationErrorLog
            frm.Show()
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Dim dtLog As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            ' The grid names the message column "Error Message".
            Assert.Single(dtLog.Select("[Error Message] = '" & strError & "'"))
            ' After the report runs, the tab at index 1 is selected.
            Assert.Equal(1, TestHelpers.Ctl(Of TabControl)(frm, "TabShopRepReport").SelectedIndex)
        End Using
    End Sub

    ''' <summary>
    ''' Runs the report for the seeded shop marked replicated, with its broker status and last
    ''' synchronisation (11 May 2031) stored; the shop's rows are put back after.
    ''' </summary>
    Private Shared Function ShopStatusReport(ByVal intStatusIndex As Integer, ByRef dtResult As DataTable) As List(Of String)
        AdministrationEnv.SignIn()
        Dim intShop As Integer = CInt(AdministrationEnv.Scalar("SELECT MIN(shop_id) FROM tblDefShops WHERE shop_id > 0"))
        Dim objShop As New SqlParameter("@Shop", intShop)
        ' The shop's previous flag is kept as Object so a NULL can be put back as it was.
        Dim blnReplicated As Object = AdministrationEnv.Scalar("SELECT IsReplecatedShop FROM tblDefShops WHERE shop_id = " & intShop)
        AdministrationEnv.Scalar("UPDATE tblDefShops SET IsReplecatedShop = 1 WHERE shop_id = " & intShop)
        ' Both configuration rows the report reads for the shop: broker status Ok and last sync at
        ' 11 May 10:00.
        AdministrationEnv.Scalar("INSERT INTO tblShopConfiguration (Config_Name, Config_Value, shop_id) VALUES ('SSB_Status', 'Ok', " & intShop & ")")
        AdministrationEnv.Scalar("INSERT INTO tblShopConfiguration (Config_Name, Config_Value, shop_id) VALUES ('LastSyncDateTime', '2031-05-11 10:00:00', " & intShop & ")")
        Try
            Using frm As New Zenbevel.rptShopReplicationStatus
                frm.Show()
                ' The shop is picked, and the range runs to 11 May, the date of the stored sync.
                TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstShopInfo").SelectItemsByIDs(intShop.ToString)
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = New Date(2031, 5, 10)
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = New Date(2031, 5, 11)
                TestHelpers.Ctl(Of ComboBox)(frm, "cboStatus").SelectedIndex = intStatusIndex
                AdministrationEnv.Messages.Clear()
                TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
                ' TryCast gives Nothing when the grid's source is not a DataTable.
                dtResult = TryCast(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
                ' The messages are copied before returning. The Finally below still runs and
                ' restores the shop.
                Return New List(Of String)(AdministrationEnv.Messages)
            End Using
        Finally
            AdministrationEnv.Scalar("DELETE FROM tblShopConfiguration WHERE shop_id = " & intShop & " AND Config_Name IN ('SSB_Status', 'LastSyncDateTime')")
            ' If() turns a Nothing result into DBNull, so a shop whose flag was absent goes back
            ' to NULL.
            AdministrationEnv.Scalar("UPDATE tblDefShops SET IsReplecatedShop = @Flag WHERE shop_id = " & intShop, New SqlParameter("@Flag", If(blnReplicated, CObj(DBNull.Value))))
        End Try
    End Function

    <Fact>
    Public Sub ShopStatusListsTheReplicatedShopsLastSync()
        Dim dtResult As DataTable = Nothing
        ' Status index 0 gives no messages and a single row for the shop.
        Assert.Empty(ShopStatusReport(0, dtResult))
        Assert.Equal(1, dtResult.Rows.Count)
        Assert.Equal("Ok", CStr(dtResult.Rows(0)("Status")))
        ' The stored text 2031-05-11 10:00:00 comes back as a date in the "Last Sync Date" column.
        Assert.Equal(New Date(2031, 5, 11, 10, 0, 0), CDate(dtResult.Rows(0)("Last Sync Date")))
    End Sub

    <Fact>
    Public Sub ShopStatusOfAnotherStatusFindsNothing()
        Dim dtResult As DataTable = Nothing
        ' Status "Blocked" (index 1) while the shop's status is Ok.
        Assert.Equal({AdministrationEnv.Message("gMsgRecordNoFoundValidatin")}, ShopStatusReport(1, dtResult).ToArray())
    End Sub

End Class
