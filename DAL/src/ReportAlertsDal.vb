' Reads and writes alert definitions in tblAlertsMaster, reads settings from tblRCMSConfiguration,
' and drains the queued messages in tblAlertMessages by sending each one as e-mail or SMS. The
' validation methods are called before the write methods, and a duplicate name surfaces as an
' exception rather than as a False result. Add, Update and Deleted each open their own connection
' and transaction, run the statement, then record it through UtilityDAL in that same transaction,
' so the change and its log commit or roll back together. SendLogMessages reads the queue once,
' sends row by row, then removes only the rows that went out through DeleteAlertMessages.
Imports System.Data.SqlClient
Imports Model
Imports Utility
Imports Utility.Utility
Public Class ReportAlertsDal

    ''' <summary>
    ''' Looks for another alert with the same name, excluding the row whose Alert_Id equals
    ''' LineItemID so an alert being updated does not clash with itself. A match throws with
    ''' gstrMsgDuplicateName; otherwise the result is True, so this method never returns False.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objReportAlerts As ReportAlerts) As Boolean
        Try
            'Check for name duplication
            Dim strSQL As String = "  SELECT     Alert_Id, Alert_Name [Alert Name], Daily, Weekly, Monthly " & _
                                   "FROM         dbo.tblAlertsMaster  WHERE Alert_Name = '" & objReportAlerts.AlertName.Replace("'", "''") & "' AND Alert_id <> '" & objReportAlerts.LineItemID & "'"
            Using sccounter As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If (sccounter.HasRows) Then
                    Throw New Exception(gstrMsgDuplicateName)
                Else
                    Return True
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns True in every case, so deletion has no precondition checked here.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objReportAlerts As ReportAlerts) As Boolean
        Try
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Updates use the same duplicate-name rule as saves and rely on the LineItemID exclusion to
    ''' skip the record itself.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objReportAlerts As ReportAlerts) As Boolean
        Try
            'Check for name duplication
            Return IsValidateForSave(objReportAlerts)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Add(ByVal objReportAlerts As ReportAlerts) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim Trans As SqlTransaction = Conn.BeginTransaction()
        Try
            Dim strSQLInsert As String = "INSERT INTO tblAlertsMaster ( alert_name, Daily, Weekly, Monthly, user_list, report_template_list, alert_type, creation_date) " & _
                                         " VALUES ( '" & objReportAlerts.AlertName.Trim.Replace("'", "''") & "', '" & SqlText(objReportAlerts.Daily) & "', '" & SqlText(objReportAlerts.Weekly) & _
                                         "', '" & SqlText(objReportAlerts.Monthly) & "', '" & SqlText(objReportAlerts.UserList) & "', '" & SqlText(objReportAlerts.Report_Template_List) & "', '" & SqlText(objReportAlerts.AlertType) & _
                                         "', getdate() )  Select SCOPE_IDENTITY()"
            ' The insert and SCOPE_IDENTITY run in one batch inside the transaction; the new ID is
            ' written back to the object.
            objReportAlerts.LineItemID = Convert.ToInt32(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQLInsert, Nothing))
            'Insert into Log Table
            objReportAlerts.ActivityLog.SQLType = "INSERT"
            ' The SQL log receives the exact INSERT text, so the logged statement matches what
            ' ran.
            objReportAlerts.ActivityLog.TableName = "tblAlertsMaster"
            objReportAlerts.ActivityLog.SQL = strSQLInsert
            ' BuildSQLLog shares the transaction, so a failure there rolls back the insert too,
            ' while LineItemID on the object already holds the ID from the rolled-back insert.
            UtilityDAL.BuildSQLLog(objReportAlerts.ActivityLog, Trans)
            Trans.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            ' The connection is closed on both paths, after either the commit or the rollback.
            Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every editable column of the row whose alert_id equals LineItemID; creation_date
    ''' keeps the value set when Add ran.
    ''' </summary>
    Public Function Update(ByVal objReportAlerts As ReportAlerts) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim Trans As SqlTransaction = Conn.BeginTransaction()
        Try
            Dim strSQLUpdate As String = "update tblAlertsMaster set alert_name='" & objReportAlerts.AlertName.Trim.Replace("'", "''") & "', Daily='" & SqlText(objReportAlerts.Daily) & "', Weekly='" & SqlText(objReportAlerts.Weekly) & _
                                         "', Monthly='" & SqlText(objReportAlerts.Monthly) & "', user_list='" & SqlText(objReportAlerts.UserList) & "', report_template_list='" & SqlText(objReportAlerts.Report_Template_List) & _
                                         "', alert_type='" & SqlText(objReportAlerts.AlertType) & "' where alert_id=" & objReportAlerts.LineItemID & " "
            Dim lngRowsAffected As Long = 0
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQLUpdate, Nothing, lngRowsAffected)
            'Insert into Log Table
            objReportAlerts.ActivityLog.SQLType = "UPDATE"
            objReportAlerts.ActivityLog.TableName = "tblAlertsMaster"
            objReportAlerts.ActivityLog.SQL = strSQLUpdate
            UtilityDAL.BuildSQLLog(objReportAlerts.ActivityLog, Trans)

            'Audit Trail
            objReportAlerts.ActivityLog.FormAction = "Update"
            ' Update writes two entries, the SQL log and then the activity log with FormAction set
            ' to Update, both inside the transaction before the commit.
            UtilityDAL.BuildActivityLog(objReportAlerts.ActivityLog, Trans)
            Trans.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Conn.Close()
        End Try
    End Function

    Public Function Deleted(ByVal objReportAlerts As ReportAlerts) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim Trans As SqlTransaction = Conn.BeginTransaction()
        Try
            ' Removes the alert by numeric ID, then logs in the same SQL-log-then-activity-log
            ' order as Update.
            Dim strSQLDelete As String = "DELETE FROM tblAlertsMaster  WHERE alert_id = " & objReportAlerts.LineItemID
            Dim lngRowsAffected As Long = 0
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQLDelete, Nothing, lngRowsAffected)

            'Insert into Log Table
            objReportAlerts.ActivityLog.SQLType = "DELETE"
            objReportAlerts.ActivityLog.TableName = "tblAlertsMaster"
            objReportAlerts.ActivityLog.SQL = strSQLDelete
            UtilityDAL.BuildSQLLog(objReportAlerts.ActivityLog, Trans)

            'Audit Trail
            objReportAlerts.ActivityLog.FormAction = "Delete"
            UtilityDAL.BuildActivityLog(objReportAlerts.ActivityLog, Trans)

            Trans.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Expects a comma-separated ID list such as "12,15", which SqlTextList turns into '12','15'
    ''' for the IN clause. It runs in its own transaction and writes no log entry.
    ''' </summary>
    Public Function DeleteAlertMessages(ByVal strDelteIDs As String) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim Trans As SqlTransaction = Conn.BeginTransaction()
        Try
            Dim strSQLDelete As String
            ' Only the listed IDs are deleted.
            strSQLDelete = " delete from   tblAlertMessages where Message_Log_Id in( " & SqlTextList(strDelteIDs) & ")"

            Dim lngRowsAffected As Long = 0
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQLDelete, Nothing, lngRowsAffected)

            Trans.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Conn.Close()
        End Try
    End Function


    ''' <summary>
    ''' With an empty condition every alert is returned; otherwise the condition is matched exactly
    ''' against alert_type.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim sqlAdp As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT     Alert_Id, Alert_Name [Alert Name], Daily, Weekly, Monthly, user_list, report_template_list " & _
                        "FROM         dbo.tblAlertsMaster "
            If strCondition.Length > 0 Then
                strSQL = strSQL & " where alert_type='" & strCondition.Replace("'", "''") & "'"
            End If
            sqlAdp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtbBank As New DataTable(EnumHashTableKeyConstants.GridList.ToString)
            sqlAdp.Fill(dtbBank)
            Return dtbBank
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            sqlAdp = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the config_value rows for the given config_name, and an empty condition falls back
    ''' to MobilePort. The result may hold zero rows, in which case callers that index Rows(0) raise
    ''' an exception.
    ''' </summary>
    Public Function GetConfigValue(Optional ByVal strCondition As String = "") As DataTable
        Dim sqlAdp As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT      config_value FROM tblRCMSConfiguration "
            If strCondition > "" Then
                strSQL = strSQL & " WHERE     (config_name = '" & strCondition.Replace("'", "''") & "') "
            Else
                strSQL = strSQL & " WHERE     (config_name = 'MobilePort') "
            End If

            sqlAdp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtbBank As New DataTable(EnumHashTableKeyConstants.GridList.ToString)
            sqlAdp.Fill(dtbBank)
            Return dtbBank
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            sqlAdp = Nothing
        End Try
    End Function


    ''' <summary>
    ''' True when today is on or before the stored Alert_Generated_Date: a stored date of today
    ''' gives True, yesterday gives False. A value of two characters or fewer ends the function
    ''' without a Return, so it yields False. A missing row or a date that CDate cannot parse raises
    ''' an exception that is not a SqlException, and that exception propagates.
    ''' </summary>
    Public Function IsReportsGenerated() As Boolean
        Try
            Dim strLastExecutionDate As String = GetConfigValue("Alert_Generated_Date").Rows(0).Item(0).ToString()

            'If configuration value is found
            If strLastExecutionDate.Length > 2 Then
                'If current date is not after the last execution date
                If Date.Now.Date <= CDate(strLastExecutionDate).Date Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As SqlClient.SqlException
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Only the time of day in Alert_daily_time is compared with the clock; the last-generated date
    ''' merely has to be present. With 08:00 stored and the clock at 09:15, 08:00 &gt;= 09:15 is
    ''' False and Not makes the result True. If either value has two characters or fewer, the
    ''' function yields False.
    ''' </summary>
    Public Function IsTimeToGenerateReports() As Boolean
        Try
            Dim strLastExecutionDate As String = GetConfigValue("Alert_Generated_Date").Rows(0).Item(0).ToString()
            Dim strGenerationTime As String = GetConfigValue("Alert_daily_time").Rows(0).Item(0).ToString()

            'If configuration value is found
            If strLastExecutionDate.Length > 2 Then

                'If generation time is found
                If strGenerationTime.Length > 2 Then

                    'If current time is later than the generation time
                    If Not (CDate(strGenerationTime).TimeOfDay >= Date.Now.TimeOfDay) Then
                        Return True
                    Else
                        Return False
                    End If

                End If

            End If

        Catch ex As SqlClient.SqlException
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Sends every queued row, with e-mail rows going through SendMail and all others through SMS.
    ''' It counts outcomes and builds the success and error texts, then deletes the rows that were
    ''' sent.
    ''' </summary>
    Public Function SendLogMessages(Optional ByVal MsgList As List(Of String) = Nothing, Optional ByVal strCondition As String = "") As Boolean
        Dim strSentID As String = String.Empty
        Try
            ' Reads the mail settings from the application configuration on every call, so a
            ' changed SmtpServer, MailSender or PopPassword applies on the next send.
            Utility.Utility.SmtpServer = System.Configuration.ConfigurationManager.AppSettings("SmtpServer")
            Utility.Utility.MailSender = System.Configuration.ConfigurationManager.AppSettings("MailSender")
            Utility.Utility.PopPassword = System.Configuration.ConfigurationManager.AppSettings("PopPassword")

            ' Called without a condition, so this reads the MobilePort setting whatever the
            ' variable name suggests. It later becomes the port argument, so a value of 3 gives
            ' "COM3".
            Dim strLastExecutionDate As String = GetConfigValue().Rows(0).Item(0).ToString()

            Dim ErrMessages As String
            Dim CheckMessages As String

            'Getting The Message Log to be send
            Dim strSQL As String = "SELECT     * FROM         tblAlertMessages "
            Dim sqlAdp As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtbList As New DataTable(EnumHashTableKeyConstants.GridList.ToString)
            sqlAdp.Fill(dtbList)

            If dtbList.Rows.Count > 0 Then

                Dim iSMSErrCount, iSMSSentCount, iRow As Integer
                ' One SMS object is reused for every SMS row, and the sent and error counters
                ' cover e-mail and SMS together.
                Dim objSMS As New SMSUtility.ClassSMS

                iRow = 0

                CheckMessages = String.Empty
                ErrMessages = String.Empty

                'Try to send the pending sms's
                For Each dtr As DataRow In dtbList.Rows

                    'IF E-MAIL
                    If dtr("Message_type") = "E-Mail" Then
                        ' A failed e-mail adds a line with the exception text to ErrMessages and
                        ' the loop goes on, so one bad address does not stop the batch. Continue
                        ' For keeps e-mail rows out of the SMS code below.
                        Try
                            Utility.Utility.SendMail(Utility.Utility.MailSender, "", dtr("Message_to"), dtr("Message_title"), dtr("Message_body"), dtr("Attachment_Path"), False)
                            CheckMessages &= "Email sent successfully to:" & dtr("Message_to") & ControlChars.Lf
                            iSMSSentCount += 1
                            ' Appends the row's first column to the comma list of sent IDs: empty
                            ' becomes "12", then "12,15".
                            strSentID = If(strSentID.Length = 0, "", strSentID & ",") & dtr(0).ToString()
                        Catch ex As Exception
                            ErrMessages &= "Error occured while sending email to: " & dtr("Message_to") & " (" & ex.Message & ")" & ControlChars.Lf
                            iSMSErrCount = iSMSErrCount + 1
                        End Try
                        Continue For
                    End If

                    'SMS TRANSACTION STARTS
                    Dim strSMSNumber As String = dtr("Message_to")
                    Dim strSMSTextMessage As String = dtr("Message_body")

                    ' For SMS, a success or failure only changes the counters; unlike e-mail, no
                    ' per-recipient line is added to either text.
                    Try
                        ' Surrounding spaces and hyphens are stripped from the number, so "
                        ' 555-0100 " becomes "5550100".
                        objSMS.SendSMS(strSMSNumber.Trim().Replace("-", ""), strSMSTextMessage, "COM" & strLastExecutionDate.ToString)
                        iSMSSentCount += 1
                        strSentID = If(strSentID.Length = 0, "", strSentID & ",") & dtr(0).ToString()
                    Catch ex As Exception
                        'If error during sending
                        iSMSErrCount = iSMSErrCount + 1
                    End Try
                    'SMS TRANSACTION ENDS

                Next

                ' The summary lines are prepended, so each text starts with its count and is
                ' followed by the per-recipient lines.
                If iSMSSentCount > 0 Then
                    CheckMessages = "Message sent to " & iSMSSentCount & " Contacts" & vbCrLf & CheckMessages
                End If

                If iSMSErrCount > 0 Then
                    ErrMessages = "Message could not send to " & iSMSErrCount & " Contacts " & vbCrLf & ErrMessages
                End If

                'Delete only the messages that were sent; the failed ones and those queued since
                'the read stay
                If strSentID.Length > 0 Then DeleteAlertMessages(strSentID)

                ' A supplied list receives two entries, the success text and then the error text.
                ' An empty queue returns False before this point and leaves the list untouched.
                If Not MsgList Is Nothing Then
                    MsgList.Add(CheckMessages)
                    MsgList.Add(ErrMessages)
                    MsgList.TrimExcess()
                End If

                ' True means the queue held rows, not that any send succeeded.
                Return True
            Else
                Return False
            End If
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal. Nothing is returned
    ''' as it is, and VB's &amp; operator then contributes an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal strValue As String) As String
        If strValue Is Nothing Then
            Return strValue
        End If
        Return strValue.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Splits on commas, trims each piece and wraps it in quotes. An empty input yields a single ''
    ''' entry.
    ''' </summary>
    Private Shared Function SqlTextList(ByVal strValues As String) As String
        Dim arrValues As String() = strValues.Split(","c)
        For i As Integer = 0 To arrValues.Length - 1
            arrValues(i) = "'" & SqlText(arrValues(i).Trim()) & "'"
        Next
        Return String.Join(",", arrValues)
    End Function

End Class
