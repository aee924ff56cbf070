Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports DAL

' The database administration screens: the automatic backup schedule (frmAutoBackup), setting a
' table's identity value (frmSetIdentityValue), the web store deployment scripts
' (frmWebstoreDeployment) and the shop release update (ModShopReleaseUpdate, from its item on the
' main window's database menu).
Public Class AdministrationTests

    ''' <summary>
    ''' Reads the setting straight from tblRCMSConfiguration, so the asserts check what the screen
    ''' actually stored. A missing row or a NULL value comes back as "", because Convert.ToString
    ''' gives an empty string for Nothing and DBNull.
    ''' </summary>
    Private Shared Function Setting(ByVal strName As String) As String
        Return Convert.ToString(AdministrationEnv.Scalar("SELECT config_value FROM tblRCMSConfiguration WHERE config_name = @Name", New SqlParameter("@Name", strName)))
    End Function

    <Fact>
    Public Sub AutoBackupStoresItsTimesAndInterval()
        AdministrationEnv.SignIn()
        ' These are the four settings the screen writes. Their current values are saved so the
        ' Finally block can put each one back.
        Dim strKeys() As String = {"BackupTime1", "BackupTime2", "BackupTime3", "ReplicationInterval"}
        Dim colOld As New Dictionary(Of String, String)
        For Each strKey As String In strKeys
            colOld(strKey) = Setting(strKey)
        Next
        ' Only the short time string of this value is ever compared, so the date part has no
        ' effect. The result reads like "21:30" or "9:30 PM", depending on the thread culture.
        Dim dtBackup As Date = Date.Today.AddHours(21).AddMinutes(30)
        Try
            Using frm As New Zenbevel.frmAutoBackup
                frm.Show()
                Dim dtpTime1 As DateTimePicker = TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpTime1")
                dtpTime1.Value = dtBackup
                ' Only slot 1 is ticked. Unticked slots are expected to be stored as "", which is
                ' checked below for slot 2.
                dtpTime1.Checked = True
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpTime2").Checked = False
                TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpTime3").Checked = False
                ' The interval goes in as 45 and is expected to be stored as the text "45".
                TestHelpers.Ctl(Of NumericUpDown)(frm, "txtMins").Value = 45
                TestHelpers.Ctl(Of Button)(frm, "btnUpdate").PerformClick()
            End Using
            Assert.Equal(dtBackup.ToShortTimeString, Setting("BackupTime1"))
            Assert.Equal("", Setting("BackupTime2"))
            Assert.Equal("45", Setting("ReplicationInterval"))

            ' Opened again, the screen shows the stored time and leaves the empty slots unticked.
            Using frm As New Zenbevel.frmAutoBackup
                frm.Show()
                Assert.True(TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpTime1").Checked)
                Assert.Equal(dtBackup.ToShortTimeString, TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpTime1").Value.ToShortTimeString)
                Assert.False(TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpTime2").Checked)
                ' NumericUpDown.Value is a Decimal, so the expected value is written as the
                ' Decimal literal 45D.
                Assert.Equal(45D, TestHelpers.Ctl(Of NumericUpDown)(frm, "txtMins").Value)
            End Using
        Finally
            ' The old values are restored inside Finally, so the database is put back even when an
            ' assert above fails.
            For Each strKey As String In strKeys
                Call New SystemConfigurationDAL().UpdateRCMSKey(strKey, colOld(strKey))
            Next
            ' Runs after the restore so the shared configuration list, which SignIn loads, is
            ' rebuilt from the restored rows.
            Zenbevel.ModUtlGlobalFunctions.AddSystemConfigurationListToHashTable()
        End Try
    End Sub

    ''' <summary>Chooses strTable on the set identity screen and sets its identity.</summary>
    Private Shared Sub SetIdentity(ByVal strTable As String)
        Using frm As New Zenbevel.frmSetIdentityValue
            frm.Show()
            ' The combo is chosen by value, so this relies on the table name being its value
            ' member.
            TestHelpers.Ctl(Of ComboBox)(frm, "cboTables").SelectedValue = strTable
            ' Messages is cleared just before the click. Any boxes shown while the form opened are
            ' dropped, and only those from Set Identity are compared.
            AdministrationEnv.Messages.Clear()
            TestHelpers.Ctl(Of Button)(frm, "btnSetIdentity").PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub SetIdentityMovesTheCounterPastTheHighestRow()
        AdministrationEnv.SignIn()
        ' A row written with its own identity value leaves the table's counter behind it.
        Dim intHigh As Integer = CInt(AdministrationEnv.Scalar("SELECT ISNULL(MAX(Message_Log_ID), 0) + 50 FROM tblAlertMessages"))
        ' IDENTITY_INSERT lets this row carry its own Message_Log_ID of MAX+50, for example 170
        ' when MAX is 120. The identity counter stays below that row. The statements run through
        ' Scalar only because it executes a batch; their result is not used.
        AdministrationEnv.Scalar("SET IDENTITY_INSERT tblAlertMessages ON INSERT INTO tblAlertMessages (Message_Log_ID, Message_Title) VALUES (@ID, 'Test identity') SET IDENTITY_INSERT tblAlertMessages OFF", New SqlParameter("@ID", intHigh))
        SetIdentity("tblAlertMessages")
        Assert.Equal({"Identity column reseed completed successfully."}, AdministrationEnv.Messages.ToArray())
        ' The counter is set to the highest value, so the next row comes right after it.
        Dim intNext As Integer = CInt(AdministrationEnv.Scalar("INSERT INTO tblAlertMessages (Message_Title) VALUES ('Test identity') SELECT SCOPE_IDENTITY()"))
        ' Continuing the example, after the reseed to 170 the next row must get 171.
        Assert.Equal(intHigh + 1, intNext)
    End Sub

    <Fact>
    Public Sub SetIdentityOfATableWithoutIdentitySaysSo()
        AdministrationEnv.SignIn()
        ' The test relies on tblSSB_ErrorLog having no identity column.
        SetIdentity("tblSSB_ErrorLog")
        Assert.Equal({"No Identity column is defined in selected table."}, AdministrationEnv.Messages.ToArray())
    End Sub

    ''' <summary>
    ''' Runs the web store deployment with its script list (..\..\Utilities\Webstore from the
    ''' working folder) naming strScripts, of which strPresent are in the scripts folder.
    ''' </summary>
    Private Shared Function Deploy(ByVal strScripts() As String, ByVal colPresent As Dictionary(Of String, String)) As DataTable
        ' A unique folder under the temp path keeps each run apart. The working folder is
        ' root\bin\Debug, so the screen's ..\..\Utilities\Webstore resolves to
        ' root\Utilities\Webstore, where the list is written.
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("p10webstore"))
        Dim strWork As String = Path.Combine(strRoot, "bin", "Debug")
        Dim strFolder As String = Path.Combine(strRoot, "scripts")
        Directory.CreateDirectory(strWork)
        Directory.CreateDirectory(Path.Combine(strRoot, "Utilities", "Webstore"))
        Directory.CreateDirectory(strFolder)
        Dim sbList As New System.Text.StringBuilder("<Scripts>")
        For Each strScript As String In strScripts
            ' Script names go into the XML unescaped, so they must not contain markup characters.
            ' Checked, Status and Detail start empty for the screen to fill in.
            sbList.Append("<File><Name>" & strScript & "</Name><Checked></Checked><Status></Status><Detail></Detail></File>")
        Next
        sbList.Append("</Scripts>")
        File.WriteAllText(Path.Combine(strRoot, "Utilities", "Webstore", "webstoreDeploymentScriptsList.xml"), sbList.ToString)
        ' Only the scripts named in colPresent are written to the folder. A listed name with no
        ' entry here stays missing.
        For Each objScript As KeyValuePair(Of String, String) In colPresent
            File.WriteAllText(Path.Combine(strFolder, objScript.Key), objScript.Value)
        Next
        Dim strOldFolder As String = Environment.CurrentDirectory
        ' CurrentDirectory is shared by the whole process. It is set back in Finally before the
        ' temp folder is deleted.
        Environment.CurrentDirectory = strWork
        Try
            Using frm As New Zenbevel.frmWebstoreDeployment
                frm.Show()
                TestHelpers.Ctl(Of TextBox)(frm, "TextBox1").Text = strFolder
                AdministrationEnv.Messages.Clear()
                TestHelpers.Ctl(Of Button)(frm, "btnUpdate").PerformClick()
                ' The grid is bound to a DataSet built from the list. Its "File" table has one row
                ' per File element, in list order.
                Dim dsList As DataSet = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdEmail").DataSource, DataSet)
                Return dsList.Tables("File")
            End Using
        Finally
            Environment.CurrentDirectory = strOldFolder
            Directory.Delete(strRoot, True)
        End Try
    End Function

    <Fact>
    Public Sub WebstoreDeploymentRunsItsScriptsInOrder()
        AdministrationEnv.SignIn()
        Dim strMark As String = TestHelpers.Unique("Test webstore ")
        Dim colScripts As New Dictionary(Of String, String)
        colScripts("1_log.sql") = "INSERT INTO tblSSB_ErrorLog (ErrMsg, MessageBody) VALUES ('" & strMark & "', '1')"
        ' Script 2 appends "2" to the row that script 1 inserts. The body ends as "12" only when
        ' the scripts run in list order; if script 2 ran first it would update nothing, and the
        ' body would be "1".
        colScripts("2_log.sql") = "UPDATE tblSSB_ErrorLog SET MessageBody = MessageBody + '2' WHERE ErrMsg = '" & strMark & "'"
        Dim dtList As DataTable = Deploy({"1_log.sql", "2_log.sql"}, colScripts)
        Assert.Equal({"Database updated successfully."}, AdministrationEnv.Messages.ToArray())
        Assert.Equal("12", CStr(AdministrationEnv.Scalar("SELECT MessageBody FROM tblSSB_ErrorLog WHERE ErrMsg = @Mark", New SqlParameter("@Mark", strMark))))
        Assert.Equal({"Complete", "Complete"}, dtList.Rows.Cast(Of DataRow).Select(Function(dr) CStr(dr("Status"))).ToArray())
    End Sub

    <Fact>
    Public Sub WebstoreDeploymentRunsNothingWhenAScriptIsMissing()
        AdministrationEnv.SignIn()
        Dim strMark As String = TestHelpers.Unique("Test webstore ")
        Dim colScripts As New Dictionary(Of String, String)
        colScripts("1_log.sql") = "INSERT INTO tblSSB_ErrorLog (ErrMsg, MessageBody) VALUES ('" & strMark & "', '1')"
        ' 2_missing.sql is listed but never written. The expected result is that no script runs (a
        ' count of 0), and that the second row, index 1, is marked "Not Found.".
        Dim dtList As DataTable = Deploy({"1_log.sql", "2_missing.sql"}, colScripts)
        Assert.Equal({"Some files not found please make sure the availability."}, AdministrationEnv.Messages.ToArray())
        Assert.Equal(0, CInt(AdministrationEnv.Scalar("SELECT COUNT(*) FROM tblSSB_ErrorLog WHERE ErrMsg = @Mark", New SqlParameter("@Mark", strMark))))
        Assert.Equal("Not Found.", CStr(dtList.Rows(1)("Checked")))
    End Sub

    <Fact>
    Public Sub ShopReleaseUpdateGoesThroughReleasesWithoutTheirFiles()
        AdministrationEnv.SignIn()
        Dim strLog As String = Path.Combine(Application.StartupPath, "UpdateLog", "6015.log")
        ' Counts the log lines that already exist, so the later check looks only at lines added by
        ' this run.
        Dim intLines As Integer = If(File.Exists(strLog), File.ReadAllLines(strLog).Length, 0)
        AdministrationEnv.Messages.Clear()
        Using frmMain As New Zenbevel.MDIParent1
            ' The update is started by clicking the item on the main window's database menu. The
            ' main window itself is never shown.
            TestHelpers.Ctl(Of ToolStripMenuItem)(frmMain, "mnuDatabase").DropDownItems("mnuShopReleaseUpdate").PerformClick()
        End Using
        Assert.Equal({AdministrationEnv.Message("gMsgSuccessfullyCompleted")}, AdministrationEnv.Messages.ToArray())
        ' The release file is absent, so the run is expected to log it as not found and still end
        ' with the success message.
        Assert.Contains("Not found: Release\6015_5_sp_Stock.sql", File.ReadAllLines(strLog).Skip(intLines))
    End Sub

End Class
