' Validates, inserts, updates, deletes and lists sub-category rows held in TblDefDefects, keyed by
' Defect_Id and grouped by Line_item_Id. The write methods make no uniqueness or dependency
' checks, so IsValidateForSave and IsValidateForDelete must be called before them. Each write runs
' in its own connection and transaction, together with a SQL log and an activity log through
' UtilityDAL. It commits only if all three succeed. Activity logs identify the row with the
' reference type "Sub Category ID".
Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility

Public Class SubCategoryDAL


    ''' <summary>
    ''' Throws the duplicate-name message if another row under the same Line_item_Id has this
    ''' field_name. Failing that, it throws the duplicate-code message if such a row has this
    ''' field_code. It returns True only when both are free. Rows whose Defect_Id equals the
    ''' object's are excluded, so saving an existing sub-category does not match its own stored row.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objSubCategory As SubCategory) As Boolean
        Try
            Dim strSQL As String
            strSQL = "SELECT     Defect_Id, Line_item_Id, field_name, field_code, sort_order,  comments, readonly FROM         TblDefDefects " & _
                     " WHERE field_name = N'" & objSubCategory.Field_Name.Replace("'", "''") & "' AND Line_item_Id = '" & objSubCategory.Line_item_Id & "'" & _
                     "AND Defect_id <> '" & objSubCategory.Defect_Id & "'"

            Using ObjDr As SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If ObjDr.HasRows Then
                    Throw New Exception(gstrMsgDuplicateName)
                Else
                    ' This query runs only when the name is unique, so a name clash hides any code
                    ' clash.
                    strSQL = "SELECT     Defect_Id, Line_item_Id, field_name, field_code, sort_order,  comments, readonly FROM         TblDefDefects " & _
                            " WHERE field_code = N'" & objSubCategory.Field_Code.Replace("'", "''") & "'  AND Line_item_Id = '" & objSubCategory.Line_item_Id & "'" & _
                             " AND Defect_id <> '" & objSubCategory.Defect_Id & "'"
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
    ''' Blocks deletion while tblDefProducts has rows whose subcategory_id equals this Defect_Id,
    ''' naming the table in the message. Otherwise it returns True. Deleted does not repeat this
    ''' check.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objSubCategory As SubCategory) As Boolean
        Try
            Dim strSql As String
            strSql = "SELECT     *   FROM         tblDefProducts " & _
                     " WHERE subcategory_id = '" & objSubCategory.Defect_Id & "'"
            Using objDR As SqlClient.SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSql, Nothing)
                If objDR.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefProducts)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts the row and stores the generated identity in Defect_Id before logging, since LogRef
    ''' is built from it. Text fields are trimmed and single quotes doubled before being placed in
    ''' N'' literals. On any exception, the insert and any log rows written so far are rolled back.
    ''' Defect_Id keeps its new value if the failure came from a log step.
    ''' </summary>
    Public Function Add(ByVal objSubCategory As SubCategory) As Boolean
        Dim Conn As New SqlClient.SqlConnection(SqlHelper.CON_STR)
        Dim trnEmergency As SqlClient.SqlTransaction
        Conn.Open()
        trnEmergency = Conn.BeginTransaction
        Try
            Dim strSQL As String = "INSERT INTO TblDefDefects ( Line_item_Id, field_name, field_code, sort_order, comments, readonly) " & _
                                   " VALUES ( " & objSubCategory.Line_item_Id & ", N'" & objSubCategory.Field_Name.Trim.Replace("'", "''") & "', N'" & objSubCategory.Field_Code.Trim.Replace("'", "''") & "', '" & objSubCategory.SortOrder & "', N'" & objSubCategory.Comments.Trim.Replace("'", "''") & "', '" & IIf(objSubCategory.IsReadOnly = True, "ReadOnly", "") & "') " _
                                 & " Select SCOPE_IDENTITY()"
            objSubCategory.Defect_Id = Convert.ToInt32(SqlHelper.ExecuteScaler(trnEmergency, CommandType.Text, strSQL, Nothing))
            objSubCategory.ActivityLog.SQLType = "INSERT"
            objSubCategory.ActivityLog.TableName = "TblDefDefects"
            objSubCategory.ActivityLog.SQL = strSQL
            ' BuildSQLLog runs with only SQLType, TableName and SQL filled in. FormAction, LogRef
            ' and RefType are set afterwards, for BuildActivityLog.
            UtilityDAL.BuildSQLLog(objSubCategory.ActivityLog, trnEmergency)
            objSubCategory.ActivityLog.FormAction = "Save"
            objSubCategory.ActivityLog.LogRef = CStr(objSubCategory.Defect_Id)
            objSubCategory.ActivityLog.RefType = "Sub Category ID"
            UtilityDAL.BuildActivityLog(objSubCategory.ActivityLog, trnEmergency)
            trnEmergency.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            ' Both catch branches undo the insert and rethrow, so a caller sees the error and no
            ' partial row remains.
            trnEmergency.Rollback()
            Throw ex
        Catch ex As Exception
            trnEmergency.Rollback()
            Throw ex
        Finally
            ' Runs whether the transaction committed or rolled back.
            Conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites all editable columns of the row matching Defect_Id, including Line_item_Id, so a
    ''' sub-category can be moved under another category. A Defect_Id with no matching row changes
    ''' nothing, yet the method still logs, commits and returns True.
    ''' </summary>
    Public Function Update(ByVal objSubCategory As SubCategory) As Boolean
        Dim Conn As New SqlClient.SqlConnection(SqlHelper.CON_STR)
        Dim trnEmergency As SqlClient.SqlTransaction
        Conn.Open()
        trnEmergency = Conn.BeginTransaction
        Try
            Dim strSQL As String = "UPDATE TblDefDefects SET " & _
                                   " Line_item_Id = " & objSubCategory.Line_item_Id & ", " & _
                                   " field_name = N'" & objSubCategory.Field_Name.Trim.Replace("'", "''") & "', " & _
                                   " field_code = N'" & objSubCategory.Field_Code.Trim.Replace("'", "''") & "', " & _
                                   " sort_order = '" & objSubCategory.SortOrder & "',  " & _
                                   " comments = N'" & objSubCategory.Comments.Trim.Replace("'", "''") & "',  " & _
                                   " readonly = '" & IIf(objSubCategory.IsReadOnly = True, "ReadOnly", "") & "' " & _
                                   " WHERE Defect_Id = " & objSubCategory.Defect_Id
            ' The update and both log writes share trnEmergency, so a failing log rolls back the
            ' update as well.
            SqlHelper.ExecuteNonQuery(trnEmergency, CommandType.Text, strSQL, Nothing, 0)
            objSubCategory.ActivityLog.SQLType = "UPDATE"
            objSubCategory.ActivityLog.TableName = "TblDefDefects"
            objSubCategory.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSubCategory.ActivityLog, trnEmergency)
            objSubCategory.ActivityLog.FormAction = "Update"
            objSubCategory.ActivityLog.LogRef = CStr(objSubCategory.Defect_Id)
            objSubCategory.ActivityLog.RefType = "Sub Category ID"
            UtilityDAL.BuildActivityLog(objSubCategory.ActivityLog, trnEmergency)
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
    ''' Removes the row by Defect_Id and logs the delete in the same transaction, so the delete and
    ''' its log entries stand or fall together. References from tblDefProducts are checked only by
    ''' IsValidateForDelete.
    ''' </summary>
    Public Function Deleted(ByVal objSubCategory As SubCategory) As Boolean
        Dim Conn As New SqlClient.SqlConnection(SqlHelper.CON_STR)
        Dim trnEmergency As SqlClient.SqlTransaction
        Conn.Open()
        trnEmergency = Conn.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM TblDefDefects " & _
                     " WHERE Defect_Id = " & objSubCategory.Defect_Id
            SqlHelper.ExecuteNonQuery(trnEmergency, CommandType.Text, strSQL, Nothing, 0)
            objSubCategory.ActivityLog.SQLType = "DELETE"
            objSubCategory.ActivityLog.TableName = "TblDefDefects"
            objSubCategory.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSubCategory.ActivityLog, trnEmergency)
            objSubCategory.ActivityLog.FormAction = "Delete"
            objSubCategory.ActivityLog.LogRef = CStr(objSubCategory.Defect_Id)
            objSubCategory.ActivityLog.RefType = "Sub Category ID"
            UtilityDAL.BuildActivityLog(objSubCategory.ActivityLog, trnEmergency)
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
    ''' Returns all sub-categories, with display aliases, in a DataTable named after
    ''' EnumHashTableKeyConstants.FrmDefect; line_item_id is shown as [Category ID]. Rows sort by
    ''' sort order, then name. Null sort orders are not remapped as in the size list, and SQL Server
    ''' puts nulls first in ascending order, so sort orders 2, null and 1 come back as null, 1, 2.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim dadList As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT     defect_id AS [SubCategory ID], line_item_id AS [Category ID], field_name AS [SubCategory Name], " & _
                    "field_code AS [SubCategory Code], sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                    " FROM         tblDefDefects " & _
                    " ORDER BY [Sort Order], [SubCategory Name]"
            dadList = New SqlClient.SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            Dim dtList As New DataTable(EnumHashTableKeyConstants.FrmDefect.ToString)
            dadList.Fill(dtList)
            Return dtList
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Fill opened and closed the adapter's own connection, so only the reference is
            ' cleared.
            dadList = Nothing
        End Try
    End Function

End Class
