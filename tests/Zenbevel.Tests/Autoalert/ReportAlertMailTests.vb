Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports DAL
Imports Model

' Autoalert's mailer (SendE_Mails): the report alerts defined in Zenbevel (frmDefReportAlerts) are
' generated as messages with their report attached ("Generate Messages Now", the DAL call it makes)
' and mailed through the local SMTP sink ("Send Messages Now").
Public Class ReportAlertMailTests

    <Fact>
    Public Sub DueAlertIsMailedWithItsReport()
        MessageBoxes.Start()
        AutoalertEnv.StartMailSink()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
        ' A recipient, and a report template of the shop wise sales report (its advanced criterion a
        ' condition, as the report joins it with AND), of this test's own.
        Dim strName As String = TestHelpers.Unique("alert")
        Dim strEmail As String = strName & "@example.com"
        Dim intUser As Integer = CInt(AutoalertEnv.Scalar("INSERT INTO TblSecurityUser (User_name, user_log_id, USER_EMAIL) VALUES (@Name, @Name, @Email) SELECT SCOPE_IDENTITY()", New SqlParameter("@Name", strName), New SqlParameter("@Email", strEmail)))
        Dim intTemplate As Integer = CInt(AutoalertEnv.Scalar("INSERT INTO tblReportTemplateMain (REPORT_REFERENCE, TEMPLATE_NAME, FROM_DATE, TO_DATE, SHOPS, ADVANCE_QUERY) VALUES ('rptShopWiseSalesReport', @Name, @From, @To, '1', '1=1') SELECT SCOPE_IDENTITY()", New SqlParameter("@Name", strName), New SqlParameter("@From", Today.AddDays(-30)), New SqlParameter("@To", Today)))
        ' Message rows no alert writes (no type or recipient, left by other tests) can't be sent.
        AutoalertEnv.Scalar("DELETE FROM tblAlertMessages WHERE Message_Type IS NULL OR Message_To IS NULL")

        ' The alert as frmDefReportAlerts saves it: daily, to the user, with the template.
        Dim objAlert As New ReportAlerts
        objAlert.AlertName = strName
        objAlert.AlertType = "E-Mail"
        objAlert.Daily = True
        objAlert.UserList = intUser.ToString
        objAlert.Report_Template_List = intTemplate.ToString
        objAlert.ActivityLog.ShopID = -1
        objAlert.ActivityLog.ScreenTitle = "Report Alerts Configuration"
        objAlert.ActivityLog.LogGroup = "Configuration"
        objAlert.ActivityLog.UserID = 1
        Assert.True(New ReportAlertsDal().Add(objAlert))
        Try
            Dim strFolder As String = Path.Combine(Path.GetTempPath(), strName)
            Assert.Equal("Reports generated sucessfully", New GenerateReportAlertsDal().AutoGnerateAlerts(strFolder))
            Dim intMessage As Integer = CInt(AutoalertEnv.Scalar("SELECT MAX(Message_Log_ID) FROM tblAlertMessages WHERE Message_To LIKE @To", New SqlParameter("@To", strEmail & "%")))
            Assert.True(New ReportAlertsDal().IsReportsGenerated())

            Using frm As New Autoalert.SendE_Mails
                frm.Show()
                ' From the tray: Show Report Engine, then Send Messages Now.
                TestHelpers.Ctl(Of ToolStripMenuItem)(frm, "ShowReportEngineToolStripMenuItem").PerformClick()
                TestHelpers.Ctl(Of Button)(frm, "Button1").PerformClick()
                Application.DoEvents()
                TestHelpers.Ctl(Of NotifyIcon)(frm, "NotifyIcon1").Visible = False
            End Using
            ' Sent messages leave the queue.
            Assert.Equal(0, CInt(AutoalertEnv.Scalar("SELECT COUNT(*) FROM tblAlertMessages WHERE Message_Log_ID = @ID", New SqlParameter("@ID", intMessage))))

            Dim strMail As String = Nothing
            For Each strFile As String In Directory.GetFiles(AutoalertEnv.MailDir(), "*.eml")
                If File.ReadAllText(strFile).Contains(strEmail) Then strMail = File.ReadAllText(strFile)
            Next
            Assert.NotNull(strMail)
            Assert.Contains("Daily Shop Wise Sales Report", strMail)
            Assert.Contains("content-disposition: attachment; filename=" & intMessage & ".csv", strMail.ToLower())
        Finally
            Call New ReportAlertsDal().Deleted(objAlert)
        End Try
    End Sub

    <Fact>
    Public Sub SendTimerRunsOnAfterATickWithNothingToSend()
        MessageBoxes.Start()
        AutoalertEnv.Scalar("DELETE FROM tblAlertMessages")
        Using frm As New Autoalert.SendE_Mails
            frm.Show()
            AutoalertEnv.Raise(frm, "timerSendMessages_Tick", EventArgs.Empty)
            Assert.True(TestHelpers.Ctl(Of Timer)(frm, "timerSendMessages").Enabled)
            Assert.True(TestHelpers.Ctl(Of Button)(frm, "Button1").Enabled)
            TestHelpers.Ctl(Of NotifyIcon)(frm, "NotifyIcon1").Visible = False
        End Using
    End Sub

End Class
