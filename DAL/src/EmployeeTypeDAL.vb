Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model

Public Class EmployeeTypeDAL

#Region "IsValiD"

    ''' <summary>
    ''' Returns True only when no other employee type has the same name or code; otherwise it
    ''' throws, so callers never get False. Excluding the record's own employee_type_id lets an
    ''' edited record keep its name and code without clashing with itself.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objEmployeeType As EmployeeType) As Boolean
        Try
            ' Single quotes in the name are doubled to keep the literal intact, but the name is
            ' not trimmed here, while Add and Update store it trimmed. A typed value such as 'Cook
            ' ' is therefore compared as typed, with its trailing space.
            Dim StrSQL As String = "SELECT     employee_type_id, field_name,field_code,sort_order,comments,readonly FROM         tblDefEmployeeType  WHERE field_name = N'" & objEmployeeType.EmployeeTypeName.Replace("'", "''") & "' AND employee_type_id <> '" & objEmployeeType.EmployeeTypeID & "'"

            ' HasRows is enough: any matching row means the name is taken, whatever its contents.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, StrSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDuplicateName)
                End If

                ' The code check runs only after the name check passes, so when both name and code
                ' are duplicated, only the duplicate-name message is raised.
                Dim StrSQL01 As String = "SELECT     employee_type_id, field_name,field_code,sort_order,comments,readonly FROM         tblDefEmployeeType  WHERE field_code = N'" & objEmployeeType.EmployeeTypeCode.Replace("'", "''") & "'  AND employee_type_id <> '" & objEmployeeType.EmployeeTypeID & "'"
                Using dr01 As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, StrSQL01, Nothing)
                    If dr01.HasRows Then
                        Throw New Exception(gstrMsgDuplicateCode)
                    End If
                End Using
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletion is refused while any tblDefShopEmployees row still points at this employee type.
    ''' The message names that table so the user knows where the dependent data lives. Returns True
    ''' or throws.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objEmployeeType As EmployeeType) As Boolean
        Try
            Dim StrSQL As String = "SELECT     *   FROM      tblDefShopEmployees  WHERE employee_type_id = '" & objEmployeeType.EmployeeTypeID & "'"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, StrSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefShopEmployees)")
                End If
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " ADD "
    ''' <summary>
    ''' Inserts the row and writes the SQL log and the activity log in one transaction, so the new
    ''' record and its log entries are committed or rolled back together.
    ''' </summary>
    Public Function Add(ByVal objEmployeeType As EmployeeType) As Boolean
        Dim cnnSQL As New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction = Nothing
        cnnSQL.Open()
        tran = cnnSQL.BeginTransaction

        Try
            ' The INSERT and SELECT SCOPE_IDENTITY() go in one batch, so the same call returns the
            ' identity generated by this insert. The readonly column stores the text 'ReadOnly' or
            ' an empty string, not a bit. sort_order is sent as a quoted literal and left to SQL
            ' Server to convert.
            Dim strSql As String = "INSERT INTO tblDefEmployeeType " & _
                "( field_name, field_code, sort_order, comments, readonly) " & _
                " VALUES ( N'" & objEmployeeType.EmployeeTypeName.Trim.Replace("'", "''") & "', N'" & objEmployeeType.EmployeeTypeCode.Trim.Replace("'", "''") & "', '" & objEmployeeType.SortOrder & "', N'" & _
                objEmployeeType.Comments.Trim.Replace("'", "''") & "', '" & IIf(objEmployeeType.Isreadonly, "ReadOnly", "") & "') " & _
                " Select SCOPE_IDENTITY()"

            ' The new ID is written back onto the object so the caller and the activity log below
            ' see it. LogRef depends on this assignment, so the logging lines must stay after it.
            objEmployeeType.EmployeeTypeID = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSql, Nothing))

            'logs
            objEmployeeType.ActivityLog.SQLType = "INSERT"
            objEmployeeType.ActivityLog.TableName = "tblDefEmployeeType"
            objEmployeeType.ActivityLog.SQL = strSql
            ' The SQL log receives the exact statement text and runs on the same transaction, so a
            ' logging failure rolls back the insert.
            UtilityDAL.BuildSQLLog(objEmployeeType.ActivityLog, tran)

            ' The same ActivityLog object is reused for the activity log. Its SQLType, TableName
            ' and SQL values set above are still present when BuildActivityLog is called.
            objEmployeeType.ActivityLog.FormAction = "Save"
            objEmployeeType.ActivityLog.LogRef = CStr(objEmployeeType.EmployeeTypeID)
            objEmployeeType.ActivityLog.RefType = "Employee Type ID"
            UtilityDAL.BuildActivityLog(objEmployeeType.ActivityLog, tran)

            ' Commit happens only after the insert and both logs have succeeded. Any exception in
            ' between rolls all three back before being rethrown.
            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            cnnSQL.Close()
        End Try
    End Function
#End Region

#Region " GetAll "
    ''' <summary>
    ''' Returns every employee type ordered by sort_order and then name, with columns aliased to
    ''' display captions. The DataTable is named from the EnumHashTableKeyConstants key.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim dtb As DataTable
        Dim dad As SqlDataAdapter
        Try
            Dim StrSQL As String = "SELECT     employee_type_id AS [Employee Type ID], field_name AS [Employee Type Name], " & _
                                     "field_code AS [Employee Type Code], sort_order AS [Sort Order],  " & _
                                     " comments AS Comments, readonly AS [Read Only] " & _
                                     "FROM         tblDefEmployeeType ORDER BY sort_order,[Employee Type Name]"

            ' The adapter is given a connection string, so Fill opens and closes its own
            ' connection.
            dad = New SqlDataAdapter(StrSQL, SQLHelper.CON_STR)
            dtb = New DataTable(EnumHashTableKeyConstants.tblDefEmployeeType.ToString)
            dad.Fill(dtb)
            Return dtb
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dad = Nothing
        End Try
    End Function
#End Region

#Region " UPDATE "
    ''' <summary>
    ''' Follows the same pattern as Add: update, SQL log, activity log, commit, all in one
    ''' transaction. If no row has this ID, the UPDATE affects zero rows, yet the logs are still
    ''' written and True is returned.
    ''' </summary>
    Public Function Update(ByVal objEmployeeType As EmployeeType) As Boolean
        Dim cnnSQL As New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction = Nothing
        cnnSQL.Open()
        tran = cnnSQL.BeginTransaction

        Try

            ' employee_type_id is concatenated unquoted as a number, unlike IsValidateForSave,
            ' which quotes it.
            Dim strSql As String = "UPDATE tblDefEmployeeType SET " & _
                " field_name = N'" & objEmployeeType.EmployeeTypeName.Trim.Replace("'", "''") & "', " & _
                " field_code = N'" & objEmployeeType.EmployeeTypeCode.Trim.Replace("'", "''") & "', " & _
                " sort_order = '" & objEmployeeType.SortOrder & "',  " & _
                " comments = N'" & objEmployeeType.Comments.Trim.Replace("'", "''") & "',  " & _
                " readonly = '" & IIf(objEmployeeType.Isreadonly, "ReadOnly", "") & "' " & _
                " WHERE employee_type_id = " & objEmployeeType.EmployeeTypeID

            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql, Nothing, 0)

            'logs
            objEmployeeType.ActivityLog.SQLType = "UPDATE"
            objEmployeeType.ActivityLog.TableName = "tblDefEmployeeType"
            objEmployeeType.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objEmployeeType.ActivityLog, tran)

            objEmployeeType.ActivityLog.FormAction = "Update"
            objEmployeeType.ActivityLog.LogRef = CStr(objEmployeeType.EmployeeTypeID)
            objEmployeeType.ActivityLog.RefType = "Employee Type ID"
            UtilityDAL.BuildActivityLog(objEmployeeType.ActivityLog, tran)

            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            cnnSQL.Close()
        End Try
    End Function
#End Region

#Region " Deleted "
    ''' <summary>
    ''' Does not check dependent rows itself. IsValidateForDelete is a separate call that must be
    ''' made first to get the dependent-record message instead of whatever the database raises.
    ''' </summary>
    Public Function Deleted(ByVal objEmployeeType As EmployeeType) As Boolean
        Dim cnnSQL As New SqlConnection(SQLHelper.CON_STR)
        cnnSQL.Open()

        Dim tran As SqlTransaction = cnnSQL.BeginTransaction
        Try
            Dim strSql As String = "DELETE FROM tblDefEmployeeType " & _
                " WHERE employee_type_id = " & objEmployeeType.EmployeeTypeID

            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql, Nothing, 0)

            'logs
            objEmployeeType.ActivityLog.SQLType = "DELETE"
            objEmployeeType.ActivityLog.TableName = "tblDefEmployeeType"
            objEmployeeType.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objEmployeeType.ActivityLog, tran)

            objEmployeeType.ActivityLog.FormAction = "Delete"
            objEmployeeType.ActivityLog.LogRef = CStr(objEmployeeType.EmployeeTypeID)
            objEmployeeType.ActivityLog.RefType = "Employee Type ID"
            UtilityDAL.BuildActivityLog(objEmployeeType.ActivityLog, tran)

            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            cnnSQL.Close()
        End Try
    End Function
#End Region

End Class
