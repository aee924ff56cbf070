Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports Model
''' <summary>
''' The logs every change writes with it, in the caller's transaction so that they commit or roll
''' back with the change, and the release scripts with their update log.
''' </summary>
Public Module UtilityDAL

    ''' <summary>
    ''' Writes the statement of objLog (SQLType, TableName, SQL) to tblSQLLog with the time, shop
    ''' and user. When ShopIDList names shops, the statement also goes to tblDataLog for them.
    ''' </summary>
    Public Sub BuildSQLLog(ByVal objLog As ActivityLog, ByVal trans As SqlTransaction)
        Dim strSQL As String = "INSERT INTO tblSQLLog (time_stamp, sql_type, table_name, sql_statement, shop_id, user_id) " & _
                               " VALUES (GETDATE(), @SQLType, @TableName, @SQLStatement, @ShopID, @UserID)"
        Dim objParams(4) As SqlParameter
        objParams(0) = SQLHelper.CreateParameter("@SQLType", SqlDbType.VarChar, objLog.SQLType)
        objParams(1) = SQLHelper.CreateParameter("@TableName", SqlDbType.VarChar, objLog.TableName)
        objParams(2) = SQLHelper.CreateParameter("@SQLStatement", SqlDbType.VarChar, objLog.SQL)
        objParams(3) = SQLHelper.CreateParameter("@ShopID", SqlDbType.Decimal, objLog.ShopID)
        objParams(4) = SQLHelper.CreateParameter("@UserID", SqlDbType.Decimal, objLog.UserID)
        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, objParams)

        If objLog.ShopIDList IsNot Nothing AndAlso objLog.ShopIDList.Trim <> "" Then
            strSQL = "INSERT INTO tblDataLog (time_stamp, sql_type, table_name, sql_statement, user_id, Shop_ids) " & _
                     " VALUES (GETDATE(), @SQLType, @TableName, @SQLStatement, @UserID, @ShopIDs)"
            Dim objDataParams(4) As SqlParameter
            objDataParams(0) = SQLHelper.CreateParameter("@SQLType", SqlDbType.VarChar, objLog.SQLType)
            objDataParams(1) = SQLHelper.CreateParameter("@TableName", SqlDbType.VarChar, objLog.TableName)
            objDataParams(2) = SQLHelper.CreateParameter("@SQLStatement", SqlDbType.VarChar, objLog.SQL)
            objDataParams(3) = SQLHelper.CreateParameter("@UserID", SqlDbType.Decimal, objLog.UserID)
            objDataParams(4) = SQLHelper.CreateParameter("@ShopIDs", SqlDbType.VarChar, objLog.ShopIDList.Trim)
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, objDataParams)
        End If
    End Sub

    ''' <summary>
    ''' Writes what the user did (ScreenTitle, FormAction, LogRef, RefType, LogGroup) to
    ''' tblActivityLog with the shop and user; the action date is LogDate when the caller set one,
    ''' else the server's time.
    ''' </summary>
    Public Sub BuildActivityLog(ByVal objLog As ActivityLog, ByVal trans As SqlTransaction)
        Dim strSQL As String = "INSERT INTO tblActivityLog (shop_id, form_caption, form_action, user_id, action_date, log_ref, ref_type, log_group) " & _
                               " VALUES (@ShopID, @FormCaption, @FormAction, @UserID, ISNULL(@ActionDate, GETDATE()), @LogRef, @RefType, @LogGroup)"
        Dim objParams(7) As SqlParameter
        objParams(0) = SQLHelper.CreateParameter("@ShopID", SqlDbType.Decimal, objLog.ShopID)
        objParams(1) = SQLHelper.CreateParameter("@FormCaption", SqlDbType.VarChar, objLog.ScreenTitle)
        objParams(2) = SQLHelper.CreateParameter("@FormAction", SqlDbType.VarChar, objLog.FormAction)
        objParams(3) = SQLHelper.CreateParameter("@UserID", SqlDbType.Decimal, objLog.UserID)
        If objLog.LogDate = Date.MinValue Then
            objParams(4) = SQLHelper.CreateParameter("@ActionDate", SqlDbType.DateTime, Nothing)
        Else
            objParams(4) = SQLHelper.CreateParameter("@ActionDate", SqlDbType.DateTime, objLog.LogDate)
        End If
        objParams(5) = SQLHelper.CreateParameter("@LogRef", SqlDbType.VarChar, objLog.LogRef)
        objParams(6) = SQLHelper.CreateParameter("@RefType", SqlDbType.VarChar, objLog.RefType)
        objParams(7) = SQLHelper.CreateParameter("@LogGroup", SqlDbType.VarChar, objLog.LogGroup)
        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, objParams)
    End Sub

    ''' <summary>
    ''' Appends one line to the update log: strPath is the log folder (created when missing) and
    ''' the line goes to the file of the release VersionNo in it.
    ''' </summary>
    Public Sub funSaveToFile(ByVal strPath As String, ByVal strText As String, ByVal VersionNo As Double)
        If Not Directory.Exists(strPath) Then
            Directory.CreateDirectory(strPath)
        End If
        File.AppendAllText(Path.Combine(strPath, VersionNo.ToString() & ".log"), strText & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' Runs the release scripts named in colScripts (paths under strPath, such as
    ''' Release\6052_1_a_Drop_fnGetSalesOtherIncome.sql) in list order on the database, each
    ''' script batch by batch (batches end at a line holding only GO), and notes each script in the
    ''' update log. A script that is not there (a release shipped without it) is noted in the log as
    ''' not found and left out, so a missing release folder does not stop the program's start. The
    ''' first failing script stops the run with an error naming it. When all have run, the
    ''' database's Schema_Version is VersionNo.
    ''' </summary>
    Public Sub funExecuteScriptFile(ByVal strPath As String, ByVal colScripts As Collection, ByVal VersionNo As Double)
        RunScripts(strPath, colScripts, VersionNo)
    End Sub

    ''' <summary>
    ''' The shop releases' scripts, run the same way as funExecuteScriptFile.
    ''' </summary>
    Public Sub funExecuteScriptFile_ForShopRelease(ByVal strPath As String, ByVal colScripts As Collection, ByVal VersionNo As Double)
        RunScripts(strPath, colScripts, VersionNo)
    End Sub

    Private Sub RunScripts(ByVal strPath As String, ByVal colScripts As Collection, ByVal VersionNo As Double)
        If colScripts Is Nothing Then Exit Sub
        Dim strLogPath As String = strPath & "\UpdateLog"
        For Each objScript As Object In colScripts
            Dim strFile As String = CStr(objScript)
            Dim strScript As String
            If Not File.Exists(strPath & "\" & strFile) Then
                funSaveToFile(strLogPath, "Not found: " & strFile, VersionNo)
                Continue For
            End If
            Try
                strScript = File.ReadAllText(strPath & "\" & strFile)
            Catch ex As Exception
                Throw New Exception("Script " & strFile & " could not be read: " & ex.Message, ex)
            End Try
            Using connection As New SqlConnection(SQLHelper.CON_STR)
                connection.Open()
                For Each strBatch As String In Regex.Split(strScript, "^\s*GO\s*;?\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    If strBatch.Trim = "" Then Continue For
                    Using cmd As New SqlCommand(strBatch, connection)
                        cmd.CommandTimeout = 0
                        Try
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            funSaveToFile(strLogPath, "Failed: " & strFile & " - " & ex.Message, VersionNo)
                            Throw New Exception("Script " & strFile & " failed: " & ex.Message, ex)
                        End Try
                    End Using
                Next
            End Using
            funSaveToFile(strLogPath, "Executed: " & strFile, VersionNo)
        Next
        ' The release is in: the database's schema is of that version now (frmLogin reads
        ' Schema_Version again after the updates; a release may have no scripts at all).
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "UPDATE tblRCMSConfiguration SET config_value = @Version WHERE config_name = 'Schema_Version'", _
                                  New SqlParameter() {New SqlParameter("@Version", VersionNo.ToString())})
    End Sub

End Module
