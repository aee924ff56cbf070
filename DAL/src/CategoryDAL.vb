Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model

''' <summary>
''' Data access for category rows in tblDefCategory: duplicate checks before saving or deleting,
''' transactional insert, update and delete with audit logging, and a filtered listing.
''' </summary>
Public Class CategoryDAL

    ''' <summary>
    ''' Returns True or throws; it never returns False. A duplicate name is checked before a
    ''' duplicate code, so when both clash the caller sees only the name message. Both checks are
    ''' scoped to the same line item.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objCategory As Category) As Boolean
        Try
            Dim strSQL As String
            Dim objResult As SqlDataReader
            ' The category_id <> filter leaves out the row being edited, so re-saving category 5
            ' under its own name passes. If another row in the same line item already has that
            ' name, the check throws.
            strSQL = "SELECT     category_id, line_item_id, field_name, field_code, sort_order,  comments, readonly" & _
                       " FROM         tblDefCategory " & _
                       " WHERE field_name = N'" & objCategory.CategoryName.Replace("'", "''") & "' AND category_id <> " & objCategory.CategoryID & _
                       " AND line_item_id = " & objCategory.LineItemID
            objResult = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            ' Using keeps the reader it was given at entry, so the first reader is still disposed
            ' at the outer End Using even though objResult is reassigned inside.
            Using objResult
                If objResult.HasRows = True Then
                    Throw New Exception(gstrMsgDuplicateName)
                End If

                strSQL = "SELECT     category_id, line_item_id, field_name, field_code, sort_order,  comments, readonly" & _
                       " FROM         tblDefCategory " & _
                       " WHERE field_code = N'" & objCategory.CategoryCode.Replace("'", "''") & "' " & _
                       " AND category_id <> " & objCategory.CategoryID & _
                       " AND line_item_id = " & objCategory.LineItemID
                objResult = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                Using objResult
                    If objResult.HasRows = True Then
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
    ''' Blocks deletion when any tblDefDefects row has a line_item_id equal to this category's id.
    ''' It returns True or throws with the dependent-table name appended.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objCategory As Category) As Boolean
        Try
            Dim strSQL As String
            Dim objResult As SqlDataReader

            strSQL = "SELECT     *   FROM         tblDefDefects  WHERE line_item_id = '" & objCategory.CategoryID & "'"
            objResult = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Using objResult
                If objResult.HasRows = True Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefDefects)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The insert, the SQL log and the activity log share one transaction on a private connection,
    ''' so a failure in any logging call also undoes the insert.
    ''' </summary>
    Public Function Add(ByVal objCategory As Category) As Boolean
        Dim sqlConnection As New SqlConnection(SQLHelper.CON_STR)
        Dim tmpTrans As SqlTransaction
        sqlConnection.Open()
        tmpTrans = sqlConnection.BeginTransaction
        Try
            Dim strSQL As String
            ' SCOPE_IDENTITY is appended to the same batch so it reads the identity value
            ' generated by this INSERT. The readonly column stores either "ReadOnly" or an empty
            ' string.
            strSQL = "INSERT INTO tblDefCategory ( line_item_id, field_name, field_code, sort_order, comments, readonly)  " & _
                    "VALUES ( " & objCategory.LineItemID & ", " & _
                              "N'" & objCategory.CategoryName.Trim.Replace("'", "''") & "', " & _
                              "N'" & objCategory.CategoryCode.Trim.Replace("'", "''") & "', " & _
                              "'" & CStr(objCategory.SortOrder).Replace("'", "''") & "', " & _
                              "N'" & objCategory.Comments.Trim.Replace("'", "''") & "', " & _
                              "'" & IIf(objCategory.IsReadOnly = True, "ReadOnly", "") & "') " & _
                     " Select SCOPE_IDENTITY()"
            ' The identity comes back as a numeric scalar and is converted to Int32. It is written
            ' back onto the caller's object, so CategoryID is set after a successful Add.
            objCategory.CategoryID = Convert.ToInt32(SQLHelper.ExecuteScaler(tmpTrans, CommandType.Text, strSQL))

            ' This second statement includes the new category_id and is not executed. It is only
            ' stored as the SQL text of the log entry.
            strSQL = "INSERT INTO tblDefCategory (category_id, line_item_id, field_name, field_code, sort_order, comments, readonly)  " & _
                    "VALUES (" & objCategory.CategoryID & ", " & objCategory.LineItemID & ", " & _
                              "N'" & objCategory.CategoryName.Trim.Replace("'", "''") & "', " & _
                              "N'" & objCategory.CategoryCode.Trim.Replace("'", "''") & "', " & _
                              "'" & CStr(objCategory.SortOrder).Replace("'", "''") & "', " & _
                              "N'" & objCategory.Comments.Trim.Replace("'", "''") & "', " & _
                              "'" & IIf(objCategory.IsReadOnly = True, "ReadOnly", "") & "') "

            objCategory.ActivityLog.SQLType = "INSERT"
            objCategory.ActivityLog.TableName = "tblDefCategory"
            objCategory.ActivityLog.SQL = strSQL
            ' The SQL log entry is written before FormAction, LogRef and RefType are filled in.
            ' The same ActivityLog object is then reused for the activity entry.
            UtilityDAL.BuildSQLLog(objCategory.ActivityLog, tmpTrans)

            objCategory.ActivityLog.FormAction = "Save"
            objCategory.ActivityLog.LogRef = objCategory.CategoryID
            objCategory.ActivityLog.RefType = "Category ID"
            UtilityDAL.BuildActivityLog(objCategory.ActivityLog, tmpTrans)

            ' Commit happens only after both log writes succeed. Otherwise one of the Catch blocks
            ' rolls back, and Finally closes the connection in every case.
            tmpTrans.Commit()
            Return True
        Catch objSQLEx As SqlException
            tmpTrans.Rollback()
            Throw objSQLEx
        Catch ex As Exception
            tmpTrans.Rollback()
            Throw ex
        Finally
            sqlConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every editable column of the row matching CategoryID, including line_item_id,
    ''' inside one transaction with the same two log entries as Add. Text fields are trimmed and
    ''' their quotes doubled before being embedded.
    ''' </summary>
    Public Function Update(ByVal objCategory As Category) As Boolean
        Dim SQLConnection As New SqlConnection(SQLHelper.CON_STR)
        SQLConnection.Open()
        Dim ttrans As SqlTransaction = SQLConnection.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "UPDATE tblDefCategory SET " & _
                               " line_item_id = " & objCategory.LineItemID & ", " & _
                               " field_name = N'" & objCategory.CategoryName.Trim.Replace("'", "''") & "', " & _
                               " field_code = N'" & objCategory.CategoryCode.Trim.Replace("'", "''") & "', " & _
                               " sort_order = '" & CStr(objCategory.SortOrder).Replace("'", "''") & "',  " & _
                               " comments = N'" & objCategory.Comments.Trim.Replace("'", "''") & "',  " & _
                               " readonly = '" & IIf(objCategory.IsReadOnly = True, "ReadOnly", "") & "' " & _
                             " WHERE category_id = " & objCategory.CategoryID
            ' No affected-row count is checked, so an id that matches no row still commits and is
            ' logged as an update.
            SQLHelper.ExecuteNonQuery(ttrans, CommandType.Text, strSQL)
            objCategory.ActivityLog.SQLType = "UPDATE"
            objCategory.ActivityLog.TableName = "tblDefCategory"
            objCategory.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCategory.ActivityLog, ttrans)

            objCategory.ActivityLog.FormAction = "Update"
            objCategory.ActivityLog.LogRef = objCategory.CategoryID
            objCategory.ActivityLog.RefType = "Category ID"
            UtilityDAL.BuildActivityLog(objCategory.ActivityLog, ttrans)

            ttrans.Commit()
            Return True
        Catch objSQLEx As SqlException
            ttrans.Rollback()
            Throw objSQLEx
        Catch ex As Exception
            ttrans.Rollback()
            Throw ex
        Finally
            SQLConnection.Close()

        End Try
    End Function

    ''' <summary>
    ''' Deletes by id only, with no dependency check of its own. IsValidateForDelete is expected to
    ''' run first. The delete and both log entries commit or roll back together.
    ''' </summary>
    Public Function Deleted(ByVal objCategory As Category) As Boolean
        Dim sqlconnection As New SqlConnection(SQLHelper.CON_STR)
        sqlconnection.Open()
        Dim tmpTrans As SqlTransaction = sqlconnection.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM tblDefCategory " & _
                            " WHERE category_id = " & objCategory.CategoryID
            SQLHelper.ExecuteNonQuery(tmpTrans, CommandType.Text, strSQL)
            objCategory.ActivityLog.SQLType = "DELETE"
            objCategory.ActivityLog.TableName = "tblDefCategory"
            objCategory.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCategory.ActivityLog, tmpTrans)

            objCategory.ActivityLog.FormAction = "Delete"
            objCategory.ActivityLog.LogRef = objCategory.CategoryID
            objCategory.ActivityLog.RefType = "Category ID"
            UtilityDAL.BuildActivityLog(objCategory.ActivityLog, tmpTrans)

            tmpTrans.Commit()
            Return True
        Catch objSQLEx As SqlException
            tmpTrans.Rollback()
            Throw objSQLEx
        Catch ex As Exception
            tmpTrans.Rollback()
            Throw ex
        Finally
            sqlconnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' strCondition is raw SQL placed after WHERE. It must use the underlying column names, not the
    ''' aliases, because WHERE is evaluated before the select list. For example,
    ''' GetAll("line_item_id = 3") returns that line item's categories ordered by sort order, then
    ''' name.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As System.Data.DataTable
        Dim objDA As SqlDataAdapter
        Try
            Dim strSQL As String
            Dim objDT As DataTable
            strSQL = "SELECT     category_id AS [Category ID], " & _
                                "line_item_id AS [Line Item ID], " & _
                                "field_name AS [Category Name], " & _
                                "field_code AS [Category Code], " & _
                                "sort_order AS [Sort Order], " & _
                                " comments AS Comments, " & _
                                "readonly AS [Read Only] " & _
                    " FROM         tblDefCategory  " & _
                    If(String.IsNullOrEmpty(strCondition), "", " WHERE " & strCondition & " ") & _
                    " ORDER BY [Sort Order], [Category Name]"
            objDA = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The table is named from an enum value, presumably so callers can find it under that
            ' key. The adapter opens and closes its own connection during Fill.
            objDT = New DataTable(EnumHashTableKeyConstants.ModelHashTable.ToString())
            objDA.Fill(objDT)
            Return objDT
        Catch objSQLEx As SqlException
            Throw objSQLEx
        Catch ex As Exception
            Throw ex
        Finally
            objDA = Nothing
        End Try
    End Function

End Class
