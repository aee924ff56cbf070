Imports System.Data.SqlClient
Imports Model

''' <summary>
''' Data access for tblDefCalendarSeasons. The two IsValidate functions throw on a conflict instead
''' of returning False. The three writers each open their own connection and run their statement
''' plus two log writes in one transaction. GetAll reads every row for display.
''' </summary>
Public Class CalSeasonDAL

    ''' <summary>
    ''' Name is checked before code. Both queries skip the row whose calendar_season_id equals
    ''' CalSeasonID, so re-saving a record with its own unchanged name and code passes. A clash
    ''' raises an Exception with the shared duplicate-name or duplicate-code message, so True is the
    ''' only value ever returned.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objCalSeason As Model.CalSeason) As Boolean
        Try
            ' Single quotes are doubled, so a name like Winter's becomes Winter''s inside the N''
            ' literal rather than ending it.
            Dim strCheckUniqueSql As String = "SELECT      calendar_season_id , field_name FROM         tblDefCalendarSeasons  WHERE field_name = N'" & objCalSeason.CalSeasonName.Replace("'", "''") & "' AND calendar_season_id <> '" & objCalSeason.CalSeasonID & "'"
            Using rdrChk As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strCheckUniqueSql, Nothing)
                ' The code query runs only when no other row has this name, so a record that
                ' clashes on both name and code reports only the name.
                If Not rdrChk.HasRows Then
                    strCheckUniqueSql = "SELECT     field_name, field_code " & _
                               "FROM         tblDefCalendarSeasons  " & _
                               "WHERE field_code = N'" & objCalSeason.CalSeasonCode.Replace("'", "''") & "'" & _
                               "  AND calendar_season_id <> '" & objCalSeason.CalSeasonID & "'"
                    Using rdrCode As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strCheckUniqueSql, Nothing)
                        If rdrCode.HasRows Then Throw New Exception(Utility.Utility.gstrMsgDuplicateCode)
                    End Using

                ElseIf rdrChk.HasRows Then
                    Throw New Exception(Utility.Utility.gstrMsgDuplicateName)
                End If
            End Using
            Return True
        Catch ex As Exception
            ' Duplicate messages and database errors both leave through here to the caller.
            Throw ex
        End Try
     
    End Function

    ''' <summary>
    ''' Only tblDefProducts is searched. Any product row pointing at this season blocks deletion,
    ''' and the table name is appended to the message so the user sees where the dependents are.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objCalSeason As Model.CalSeason) As Boolean
        Dim strCheckDependentSql As String
        Try
            strCheckDependentSql = "SELECT     *   " & _
            "FROM         tblDefProducts  " & _
            "WHERE " & _
            "calendar_season_id = '" & objCalSeason.CalSeasonID & "'"
            Using rdr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strCheckDependentSql, Nothing)
                If rdr.HasRows Then Throw New Exception(Utility.Utility.gstrMsgDependentRecordExist & " (tblDefProducts)")
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Inserts the season and writes the new identity back into CalSeasonID. It then records the
    ''' SQL log and the activity log on the same transaction, so a failure in either log also undoes
    ''' the insert.
    ''' </summary>
    Public Function Add(ByVal objCalSeason As Model.CalSeason) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String

        conn.Open()

        Dim tran As SqlTransaction = conn.BeginTransaction()
        Try
            strSQL = "INSERT INTO [tblDefCalendarSeasons]" & _
                        "([field_name],[field_code],[start_season],[end_season],[sort_order] ,[comments], [readonly]) " & _
                        "VALUES " & _
                            "( N'" & objCalSeason.CalSeasonName.Trim.Replace("'", "''") & "', N'" & objCalSeason.CalSeasonCode.Trim.Replace("'", "''") & "', " & _
                                            Microsoft.VisualBasic.IIf(objCalSeason.StartSeason <> CDate(Nothing), "'" & CStr(objCalSeason.StartSeason.Date) & "'", "Null") & ", " & _
                                            Microsoft.VisualBasic.IIf(objCalSeason.EndSeason <> CDate(Nothing), "'" & CStr(objCalSeason.EndSeason.Date) & "'", "Null") & ", " & _
            objCalSeason.SortOrder & ",  " & _
            "N'" & objCalSeason.Comments.Trim.Replace("'", "''") & "' ,  " & _
            "'" & IIf(objCalSeason.IsReadOnly = True, "ReadOnly", "") & "') " & _
            " Select SCOPE_IDENTITY()"
            ' SELECT SCOPE_IDENTITY() in the same batch returns the identity produced by this
            ' INSERT as a numeric value, which Convert.ToInt32 turns into the new ID. It must be
            ' assigned here, before LogRef below reads it.
            objCalSeason.CalSeasonID = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing))
            'VB-26
            objCalSeason.ActivityLog.SQLType = "INSERT"
            objCalSeason.ActivityLog.TableName = "tblDefCalendarSeasons"
            objCalSeason.ActivityLog.SQL = strSQL
            ' The SQL log stores the exact statement text that ran, including the doubled quotes.
            UtilityDAL.BuildSQLLog(objCalSeason.ActivityLog, tran)

            objCalSeason.ActivityLog.FormAction = "Save"
            objCalSeason.ActivityLog.LogRef = objCalSeason.CalSeasonID
            objCalSeason.ActivityLog.RefType = "Calendar Season ID"
            UtilityDAL.BuildActivityLog(objCalSeason.ActivityLog, tran)

            ' Commit happens only after both log writes succeed. The rollbacks below discard the
            ' insert and any log rows together.
            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            ' This runs after either commit or rollback, so the connection opened at the top is
            ' released on every path.
            conn.Close()
        End Try

    End Function


    ''' <summary>
    ''' Overwrites every column of the row matching CalSeasonID inside one transaction, with the
    ''' same two log writes as Add. The affected-row count is not checked, so an ID with no row
    ''' still returns True and is logged.
    ''' </summary>
    Public Function Update(ByVal objCalSeason As Model.CalSeason) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String
        conn.Open()

        Dim tran As SqlTransaction = conn.BeginTransaction()

        Try
            strSQL = "UPDATE tblDefCalendarSeasons SET " & _
            " field_name = N'" & objCalSeason.CalSeasonName.Trim.Replace("'", "''") & "', " & _
            " field_code = N'" & objCalSeason.CalSeasonCode.Trim.Replace("'", "''") & "', " & _
            " start_season = " & Microsoft.VisualBasic.IIf(objCalSeason.StartSeason <> CDate(Nothing), "'" & CStr(objCalSeason.StartSeason.Date) & "'", "Null") & "," & _
            " end_season = " & Microsoft.VisualBasic.IIf(objCalSeason.EndSeason <> CDate(Nothing), "'" & CStr(objCalSeason.EndSeason.Date) & "'", "Null") & "," & _
            " sort_order = " & objCalSeason.SortOrder & ",  " & _
            " comments = N'" & objCalSeason.Comments.Trim.Replace("'", "''") & "',  " & _
            " readonly = '" & IIf(objCalSeason.IsReadOnly = True, "ReadOnly", "") & "' " & _
            " WHERE calendar_season_id = " & objCalSeason.CalSeasonID

            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing)
            'VB-26
            objCalSeason.ActivityLog.SQLType = "UPDATE"
            objCalSeason.ActivityLog.TableName = "tblDefCalendarSeasons"
            objCalSeason.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCalSeason.ActivityLog, tran)

            objCalSeason.ActivityLog.FormAction = "Update"
            objCalSeason.ActivityLog.LogRef = objCalSeason.CalSeasonID
            objCalSeason.ActivityLog.RefType = "Calendar Season ID"
            UtilityDAL.BuildActivityLog(objCalSeason.ActivityLog, tran)

            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try

    End Function


    ''' <summary>
    ''' Removes the row and logs it in one transaction. The product-dependency check lives in
    ''' IsValidateForDelete and is not called here, so it applies only when the caller runs it
    ''' first.
    ''' </summary>
    Public Function Deleted(ByVal objCalSeason As Model.CalSeason) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String
        conn.Open()

        Dim tran As SqlTransaction = conn.BeginTransaction()
        Try
            strSQL = "DELETE FROM tblDefCalendarSeasons  WHERE calendar_season_id = " & objCalSeason.CalSeasonID
            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing)
            'VB-26
            objCalSeason.ActivityLog.SQLType = "DELETE"
            objCalSeason.ActivityLog.TableName = "tblDefCalendarSeasons"
            objCalSeason.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCalSeason.ActivityLog, tran)

            objCalSeason.ActivityLog.FormAction = "Delete"
            objCalSeason.ActivityLog.LogRef = objCalSeason.CalSeasonID
            objCalSeason.ActivityLog.RefType = "Calendar Season ID"
            UtilityDAL.BuildActivityLog(objCalSeason.ActivityLog, tran)

            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try


    End Function

    ''' <summary>
    ''' Returns every season with columns renamed to display captions, sorted by Sort Order and then
    ''' by name. The table is named after the tblDefCalendarSeasons member of
    ''' EnumHashTableKeyConstants.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim adp As SqlDataAdapter
        Try
            Dim strSQL As String

            strSQL = "SELECT     calendar_season_id AS [Calendar Season ID], field_name AS [Calendar Season Name], field_code AS [Calendar Season Code], start_season AS [Start Season], end_season AS [End Season], sort_order AS [Sort Order], comments AS Comments, readonly AS ReadOnly FROM         tblDefCalendarSeasons ORDER BY [Sort Order],  [Calendar Season Name]"

            adp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtReturnTable As New DataTable(Utility.Utility.EnumHashTableKeyConstants.tblDefCalendarSeasons.ToString)
            ' Fill opens and closes the connection itself, because the adapter was given only a
            ' connection string.
            adp.Fill(dtReturnTable)
            Return dtReturnTable
        Catch ex As SqlException

            Throw ex
        Catch ex As Exception

            Throw ex
        Finally
            adp = Nothing
        End Try
    End Function


End Class
