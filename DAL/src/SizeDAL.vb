' Validates, inserts, updates, deletes and lists size definitions stored in tblDefSizes. The write
' methods make no checks of their own, so IsValidateForSave must run before Add or Update, and
' IsValidateForDelete before Deleted. Each write opens its own connection and transaction. It runs
' its statement, then writes a SQL log and an activity log through UtilityDAL on that same
' transaction. If either log fails, the data change is rolled back with it. The Size object's
' ActivityLog is filled in step by step and shared by both log calls.
Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility

Public Class SizeDAL
    ''' <summary>
    ''' Returns True or throws; it never returns False. The name is checked first, and the code only
    ''' if the name is free, so a size with both a duplicate name and a duplicate code reports only
    ''' the name. Both checks are limited to the same line_item_id, so the same name under another
    ''' line item is accepted. Both also skip the row whose Size_Id equals the object's, so saving
    ''' an existing size does not clash with its own stored row.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objSize As Size) As Boolean
        Try
            Dim strSQL As String
            strSQL = "SELECT Size_Id, line_item_id, field_name, field_code, sort_order, comments, readonly AS [Read Only] FROM tblDefSizes " & _
                     " WHERE field_name = N'" & objSize.SizeName.Replace("'", "''") & "' AND line_item_id = " & objSize.LineItemID & " AND Size_Id <> '" & objSize.SizeID & "'"

            Using ObjDr As SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If ObjDr.HasRows Then
                    Throw New Exception(gstrMsgDuplicateName)
                Else
                    strSQL = "SELECT  Size_Id, line_item_id, field_name, field_code, sort_order, comments, readonly AS [Read Only] FROM tblDefSizes " & _
                             " WHERE field_code = N'" & objSize.SizeCode.Replace("'", "''") & "' AND line_item_id = " & objSize.LineItemID & " AND Size_Id <> '" & objSize.SizeID & "'"
                    Using ObjDrCode As SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                        If ObjDrCode.HasRows Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                End If
            End Using
            Return True
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Blocks deletion while any tblProductItem row still references this size. It throws the
    ''' dependent-record message with the table name appended, and otherwise returns True.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objSize As Size) As Boolean
        Try
            Dim strSql As String
            strSql = "SELECT     *   FROM         tblProductItem " & _
                     " WHERE size_id = '" & objSize.SizeID & "'"
            Using objDR As SqlClient.SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSql, Nothing)
                If objDR.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblProductItem)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts the size, stores the new identity in SizeID, then logs the insert. All steps share
    ''' one transaction, so if BuildSQLLog or BuildActivityLog throws, the inserted row is rolled
    ''' back too.
    ''' </summary>
    Public Function Add(ByVal objSize As Size) As Boolean
        Dim Conn As New SqlClient.SqlConnection(SqlHelper.CON_STR)
        Dim trnEmergency As SqlClient.SqlTransaction
        Conn.Open()
        trnEmergency = Conn.BeginTransaction
        Try
            ' The readonly column holds the text "ReadOnly" when flagged and an empty string
            ' otherwise. The SELECT appended to the batch makes it return this insert's identity
            ' value.
            Dim strSQL As String = "INSERT INTO tblDefSizes (line_item_id, field_name, field_code, sort_order, comments, readonly) " & _
                                   " VALUES ( " & objSize.LineItemID & ", N'" & objSize.SizeName.Trim.Replace("'", "''") & "', N'" & objSize.SizeCode.Trim.Replace("'", "''") & "', '" & objSize.SortOrder & "', N'" & objSize.Comments.Trim.Replace("'", "''") & "', '" & IIf(objSize.IsReadOnly = True, "ReadOnly", "") & "') " _
                                 & " Select SCOPE_IDENTITY()"
            ' SizeID must be set here because LogRef is built from it below. Convert.ToInt32 turns
            ' the decimal from SCOPE_IDENTITY into an integer. The object keeps this ID even if a
            ' later log step fails and the transaction rolls back.
            objSize.SizeID = Convert.ToInt32(SqlHelper.ExecuteScaler(trnEmergency, CommandType.Text, strSQL, Nothing))
            objSize.ActivityLog.SQLType = "INSERT"
            objSize.ActivityLog.TableName = "tblDefSizes"
            objSize.ActivityLog.SQL = strSQL
            ' BuildSQLLog runs with only SQLType, TableName and SQL filled in. FormAction, LogRef
            ' and RefType are assigned afterwards, for BuildActivityLog.
            UtilityDAL.BuildSQLLog(objSize.ActivityLog, trnEmergency)
            objSize.ActivityLog.FormAction = "Save"
            objSize.ActivityLog.LogRef = CStr(objSize.SizeID)
            objSize.ActivityLog.RefType = "Size ID"
            UtilityDAL.BuildActivityLog(objSize.ActivityLog, trnEmergency)
            trnEmergency.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            ' Both catch branches roll back and rethrow. Finally closes the connection after
            ' either commit or rollback.
            trnEmergency.Rollback()
            Throw ex
        Catch ex As Exception
            trnEmergency.Rollback()
            Throw ex
        Finally
            Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every editable column of the row matching Size_Id, trimming text as Add does. If
    ''' no row matches, nothing changes, but both logs are still written, the transaction commits
    ''' and True is returned.
    ''' </summary>
    Public Function Update(ByVal objSize As Size) As Boolean
        Dim Conn As New SqlClient.SqlConnection(SqlHelper.CON_STR)
        Dim trnEmergency As SqlClient.SqlTransaction
        Conn.Open()
        trnEmergency = Conn.BeginTransaction
        Try
            Dim strSQL As String = "UPDATE tblDefSizes SET " & _
                                   " line_item_id = " & objSize.LineItemID & ", " & _
                                   " field_name = N'" & objSize.SizeName.Trim.Replace("'", "''") & "', " & _
                                   " field_code = N'" & objSize.SizeCode.Trim.Replace("'", "''") & "', " & _
                                   " sort_order = '" & objSize.SortOrder & "',  " & _
                                   " comments = N'" & objSize.Comments.Trim.Replace("'", "''") & "',  " & _
                                   " readonly = '" & IIf(objSize.IsReadOnly = True, "ReadOnly", "") & "' " & _
                                   " WHERE Size_Id = " & objSize.SizeID
            SqlHelper.ExecuteNonQuery(trnEmergency, CommandType.Text, strSQL, Nothing, 0)
            objSize.ActivityLog.SQLType = "UPDATE"
            objSize.ActivityLog.TableName = "tblDefSizes"
            objSize.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSize.ActivityLog, trnEmergency)
            objSize.ActivityLog.FormAction = "Update"
            objSize.ActivityLog.LogRef = CStr(objSize.SizeID)
            objSize.ActivityLog.RefType = "Size ID"
            UtilityDAL.BuildActivityLog(objSize.ActivityLog, trnEmergency)
            trnEmergency.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            trnEmergency.Rollback()
            Throw ex
        Catch ex As Exception
            trnEmergency.Rollback()
            Throw ex
        Finally
            Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row by Size_Id and logs it in the same transaction, so the delete and its log
    ''' entries succeed or fail together. References from tblProductItem are checked only by
    ''' IsValidateForDelete.
    ''' </summary>
    Public Function Deleted(ByVal objSize As Size) As Boolean
        Dim Conn As New SqlClient.SqlConnection(SqlHelper.CON_STR)
        Dim trnEmergency As SqlClient.SqlTransaction
        Conn.Open()
        trnEmergency = Conn.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM tblDefSizes " & _
                     " WHERE Size_Id = " & objSize.SizeID
            SqlHelper.ExecuteNonQuery(trnEmergency, CommandType.Text, strSQL, Nothing, 0)
            objSize.ActivityLog.SQLType = "DELETE"
            objSize.ActivityLog.TableName = "tblDefSizes"
            objSize.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSize.ActivityLog, trnEmergency)
            objSize.ActivityLog.FormAction = "Delete"
            objSize.ActivityLog.LogRef = CStr(objSize.SizeID)
            objSize.ActivityLog.RefType = "Size ID"
            UtilityDAL.BuildActivityLog(objSize.ActivityLog, trnEmergency)
            trnEmergency.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            trnEmergency.Rollback()
            Throw ex
        Catch ex As Exception
            trnEmergency.Rollback()
            Throw ex
        Finally
            Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns every size row, with display aliases, in a DataTable named after
    ''' EnumHashTableKeyConstants.FrmSize. A null sort_order ranks as 999999999, so unnumbered rows
    ''' come last: sort orders 2, null and 1 come back as 1, 2, null. Ties are ordered by [Size
    ''' Name].
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim dadList As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT     size_id AS [Size ID]," & _
                    " line_item_id AS [Line Item ID], " & _
                    "field_name AS [Size Name], " & _
                    "field_code AS [Size Code], " & _
                    "sort_order AS [Sort Order], " & _
                    "comments AS Comments, " & _
                    "readonly AS [Read Only] " & _
                    "FROM         tblDefSizes ORDER BY Case when (sort_order is null) then 999999999 else sort_order end, [Size Name]"
            dadList = New SqlClient.SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            Dim dtList As New DataTable(EnumHashTableKeyConstants.FrmSize.ToString)
            dadList.Fill(dtList)
            Return dtList
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Fill opened and closed the adapter's own connection, so only the reference is
            ' cleared here.
            dadList = Nothing
        End Try
    End Function

End Class
