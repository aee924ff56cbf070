' Reads and writes rows of tblDefPackagingCodes for the ProductVariable2 model, with checks that
' callers can run before saving. The pre-save check and the dependency check only query the
' database, and they either return True or throw with a message from Utility.Utility. Add, Update
' and Deleted each open their own connection and transaction and run the change. Each then writes
' a SQL log and an activity log through UtilityDAL on that same transaction, so a failure rolls
' back everything. The model's ActivityLog object carries fields from the first log call into the
' second. GetAll returns rows with column names taken from the configured "Packaging Type" label
' and can be narrowed by caller-supplied SQL.
Imports System.Data.SqlClient

Public Class ProductVariable2DAL
    
    Public Function IsValidateForSave(ByVal objProductVariable2 As Model.ProductVariable2) As Boolean

        Try
            Dim strSql As String = "SELECT  Packaging_Code_Id, line_item_id, field_name, field_code, sort_order, comments, readonly AS [Read Only] " _
                                    & "FROM tblDefPackagingCodes  WHERE field_name = @FieldName" _
                                    & " AND line_item_id = @LineItemID" _
                                    & " AND Packaging_Code_Id <> @ID"
            Dim dr As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, New SqlParameter() { _
                                    New SqlParameter("@FieldName", objProductVariable2.ProductVariable2Name), _
                                    New SqlParameter("@LineItemID", objProductVariable2.LineItemID), _
                                    New SqlParameter("@ID", objProductVariable2.ProductVariable2ID)})
            Using dr

                ' The second query runs only when the name is free, so a double clash reports the
                ' name message.
                If Not dr.HasRows Then

                    strSql = "SELECT  Packaging_Code_Id, line_item_id, field_name, field_code, sort_order, comments, readonly AS [Read Only] " _
                                        & "FROM tblDefPackagingCodes  WHERE field_code = @FieldCode" _
                                        & " AND line_item_id = @LineItemID" _
                                        & " AND Packaging_Code_Id <> @ID"
                    Dim drCode As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, New SqlParameter() { _
                                        New SqlParameter("@FieldCode", objProductVariable2.ProductVariable2Code), _
                                        New SqlParameter("@LineItemID", objProductVariable2.LineItemID), _
                                        New SqlParameter("@ID", objProductVariable2.ProductVariable2ID)})
                    Using drCode
                        If drCode.HasRows Then
                            Throw New Exception(Utility.Utility.gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    Throw New Exception(Utility.Utility.gstrMsgDuplicateName)
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes a Model.Area rather than a ProductVariable2. It throws the dependent-record message
    ''' when tblMemberInfo has any row whose city_area_id equals objArea.CityAreaID, and otherwise
    ''' returns True.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objArea As Model.Area) As Boolean
        Try
            Dim strSQL As String = "SELECT     *  " _
                                    & " FROM         tblMemberInfo " _
                                    & " WHERE city_area_id = @CityAreaID"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() { _
                                    New SqlParameter("@CityAreaID", objArea.CityAreaID)})
                If dr.HasRows Then
                    Throw New Exception(Utility.Utility.gstrMsgDependentRecordExist + " (tblMemberInfo)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts the model as a new row and writes the new identity into ProductVariable2ID. Name,
    ''' code and comments are trimmed, and readonly becomes the text ReadOnly or an empty string.
    ''' </summary>
    Public Function Add(ByVal objProductVariable2 As Model.ProductVariable2) As Boolean
        Dim connection As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim tran As SqlClient.SqlTransaction = connection.BeginTransaction()
        Try
            Dim strSQL As String = "INSERT INTO tblDefPackagingCodes (line_item_id, field_name, field_code, sort_order, comments, readonly) " _
                                   & " VALUES (@LineItemID, @FieldName, @FieldCode, @SortOrder, @Comments, @ReadOnly) " _
                                   & " Select SCOPE_IDENTITY()"
            ' Builds a literal copy of the insert with single quotes doubled, for example
            ' N'Box''s' for Box's. It is stored only as the logged SQL; the insert runs from
            ' strSQL.
            Dim strLogSQL As String = "INSERT INTO tblDefPackagingCodes (line_item_id, field_name, field_code, sort_order, comments, readonly) " _
                                   & " VALUES ( " & objProductVariable2.LineItemID _
                                   & ", N'" & objProductVariable2.ProductVariable2Name.Trim().Replace("'", "''") _
                                   & "', N'" & objProductVariable2.ProductVariable2Code.Trim().Replace("'", "''") _
                                   & "', '" & objProductVariable2.SortOrder _
                                   & "', N'" & objProductVariable2.Comments.Trim().Replace("'", "''") _
                                   & "', '" & IIf(objProductVariable2.IsReadOnly, "ReadOnly", "") & "') " _
                                   & " Select SCOPE_IDENTITY()"
            ' The insert and SCOPE_IDENTITY share one batch, so the scalar is this insert's
            ' identity, converted from decimal to Integer. It must be set before the log calls
            ' because LogRef reads it.
            objProductVariable2.ProductVariable2ID = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, New SqlParameter() { _
                                   New SqlParameter("@LineItemID", objProductVariable2.LineItemID), _
                                   New SqlParameter("@FieldName", objProductVariable2.ProductVariable2Name.Trim()), _
                                   New SqlParameter("@FieldCode", objProductVariable2.ProductVariable2Code.Trim()), _
                                   New SqlParameter("@SortOrder", objProductVariable2.SortOrder), _
                                   New SqlParameter("@Comments", objProductVariable2.Comments.Trim()), _
                                   New SqlParameter("@ReadOnly", If(objProductVariable2.IsReadOnly, "ReadOnly", ""))}))

            ' The SQL log uses SQLType, TableName and SQL. The activity log then reuses the same
            ' object with FormAction, LogRef and RefType added, so these fields stay set for the
            ' second call.
            objProductVariable2.ActivityLog.SQLType = "INSERT"
            objProductVariable2.ActivityLog.TableName = "tblDefPackagingCodes"
            objProductVariable2.ActivityLog.SQL = strLogSQL
            UtilityDAL.BuildSQLLog(objProductVariable2.ActivityLog, tran)

            objProductVariable2.ActivityLog.FormAction = "Save"
            objProductVariable2.ActivityLog.LogRef = objProductVariable2.ProductVariable2ID
            ' Uses the Packaging Type label, so a label of Carton Type gives RefType Carton Type
            ' ID.
            objProductVariable2.ActivityLog.RefType = Utility.Utility.GetSystemConfigurationValue("Packaging Type") + " ID"
            UtilityDAL.BuildActivityLog(objProductVariable2.ActivityLog, tran)

            tran.Commit()
            Return True
        Catch ep As SqlException
            tran.Rollback()
            Throw ep
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Replaces every column of the row whose Packaging_Code_Id is the model's ID with the model's
    ''' trimmed values, then logs the change in the same transaction.
    ''' </summary>
    Public Function Update(ByVal objProductVariable2 As Model.ProductVariable2) As Boolean
        Dim connection As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim tran As SqlClient.SqlTransaction = connection.BeginTransaction()
        Try
            Dim strSQL As String = "UPDATE tblDefPackagingCodes SET  line_item_id = @LineItemID, " _
                                    & " field_name = @FieldName, " _
                                    & " field_code = @FieldCode, " _
                                    & " sort_order = @SortOrder,  " _
                                    & " comments = @Comments,  " _
                                    & " readonly = @ReadOnly " _
                                    & " WHERE Packaging_Code_Id = @ID"
            ' Builds a literal copy of the update for the log, with quotes doubled and the ID
            ' appended in the WHERE clause.
            Dim strLogSQL As String = "UPDATE tblDefPackagingCodes SET  line_item_id = " & objProductVariable2.LineItemID & ", " _
                                    & " field_name = N'" & objProductVariable2.ProductVariable2Name.Trim().Replace("'", "''") & "', " _
                                    & " field_code = N'" & objProductVariable2.ProductVariable2Code.Trim().Replace("'", "''") & "', " _
                                    & " sort_order = '" & objProductVariable2.SortOrder & "',  " _
                                    & " comments = N'" & objProductVariable2.Comments.Trim().Replace("'", "''") & "',  " _
                                    & " readonly = '" & IIf(objProductVariable2.IsReadOnly, "ReadOnly", "") & "' " _
                                    & " WHERE Packaging_Code_Id = " & objProductVariable2.ProductVariable2ID
            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, New SqlParameter() { _
                                    New SqlParameter("@LineItemID", objProductVariable2.LineItemID), _
                                    New SqlParameter("@FieldName", objProductVariable2.ProductVariable2Name.Trim()), _
                                    New SqlParameter("@FieldCode", objProductVariable2.ProductVariable2Code.Trim()), _
                                    New SqlParameter("@SortOrder", objProductVariable2.SortOrder), _
                                    New SqlParameter("@Comments", objProductVariable2.Comments.Trim()), _
                                    New SqlParameter("@ReadOnly", If(objProductVariable2.IsReadOnly, "ReadOnly", "")), _
                                    New SqlParameter("@ID", objProductVariable2.ProductVariable2ID)}, 0L)

            objProductVariable2.ActivityLog.SQLType = "UPDATE"
            objProductVariable2.ActivityLog.TableName = "tblDefPackagingCodes"
            objProductVariable2.ActivityLog.SQL = strLogSQL
            UtilityDAL.BuildSQLLog(objProductVariable2.ActivityLog, tran)

            ' FormAction Update sets this entry apart from the Save action written by Add.
            objProductVariable2.ActivityLog.FormAction = "Update"
            objProductVariable2.ActivityLog.LogRef = objProductVariable2.ProductVariable2ID
            objProductVariable2.ActivityLog.RefType = Utility.Utility.GetSystemConfigurationValue("Packaging Type") + " ID"
            UtilityDAL.BuildActivityLog(objProductVariable2.ActivityLog, tran)

            tran.Commit()
            Return True
        Catch exp As SqlException
            tran.Rollback()
            Throw exp
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row by ID, then logs the same statement text it ran, all within one transaction.
    ''' </summary>
    Public Function Deleted(ByVal objProductVariable2 As Model.ProductVariable2) As Boolean

        Dim connection As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim tran As SqlTransaction = connection.BeginTransaction()
        Try
            Dim strSQL As String = "DELETE FROM tblDefPackagingCodes  WHERE Packaging_Code_Id = " & objProductVariable2.ProductVariable2ID
            ' No parameters are needed because the ID is already written into the statement text.
            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0L)

            objProductVariable2.ActivityLog.SQLType = "DELETE"
            objProductVariable2.ActivityLog.TableName = "tblDefPackagingCodes"
            objProductVariable2.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVariable2.ActivityLog, tran)

            objProductVariable2.ActivityLog.FormAction = "Delete"
            objProductVariable2.ActivityLog.LogRef = objProductVariable2.ProductVariable2ID
            objProductVariable2.ActivityLog.RefType = Utility.Utility.GetSystemConfigurationValue("Packaging Type") + " ID"
            UtilityDAL.BuildActivityLog(objProductVariable2.ActivityLog, tran)

            tran.Commit()
            Return True
        Catch exp As SqlException
            tran.Rollback()
            Throw exp
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function


    ''' <summary>
    ''' Returns the rows of tblDefPackagingCodes ordered by sort order, then by name, with the name
    ''' and code columns titled from the Packaging Type label.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim daContent As SqlDataAdapter
        Try
            Dim dtContent As DataTable

            ' strCondition goes verbatim between FROM and ORDER BY, so it must be empty or a whole
            ' clause with a leading space, such as " WHERE line_item_id = 3". The empty default
            ' returns every row.
            Dim strSQl As String = "SELECT     packaging_code_id AS [ProductVariable2 ID]," _
                                 & " line_item_id AS [Line Item ID]," _
                                 & " field_name AS [" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & " Name]," _
                                 & " field_code AS [" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & " Code]," _
                                 & " sort_order AS [Sort Order]," _
                                 & " comments AS Comments," _
                                 & " readonly AS [Read Only] " _
                                 & " FROM         tblDefPackagingCodes " & strCondition _
                                 & " ORDER BY [Sort Order], [" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & " Name]"

            ' The adapter is built from a connection string, so Fill opens and closes its own
            ' connection.
            daContent = New SqlDataAdapter(strSQl, SQLHelper.CON_STR)
            ' The table is named after the enum member, ProductVariable2DALGetAll.
            dtContent = New DataTable(Utility.Utility.EnumHashTableKeyConstants.ProductVariable2DALGetAll.ToString)
            daContent.Fill(dtContent)
            Return dtContent
        Catch ep As SqlException
            Throw ep
        Catch ex As Exception
            Throw ex
        Finally
            daContent = Nothing
        End Try
    End Function
End Class
