' Reads and writes rows of TblDefAgeGroups for the ProductVariable1 model, with checks that
' callers can run before saving or deleting. IsValidateForSave and IsValidateForDelete only query
' the database, and they either return True or throw with a message from Utility.Utility. Add,
' Update and Deleted each open their own connection and transaction and run the change. Each then
' writes a SQL log and an activity log through UtilityDAL on that same transaction, so the change
' and both logs commit or roll back together. The model's ActivityLog object carries state from
' the first log call into the second, and Add writes the new identity back into the model. GetAll
' returns the rows with column names built from the configured "Age Group" label.
Imports System.Data.SqlClient

Public Class ProductVariable1DAL


    ''' <summary>
    ''' Rejects a name or code that another row already uses under the same line item, and returns
    ''' True or throws, with no False path. The name is tested first, so a record that clashes on
    ''' both reports only the name message. Excluding the model's own ID lets a row keep its own
    ''' values on update. For example, when editing ID 5 under line item 3 with name X, the check
    ''' passes if only row 5 has X and fails if row 7 under line item 3 also has X. A row under line
    ''' item 4 with name X does not count.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objProductVariable1 As Model.ProductVariable1) As Boolean

        Try
            Dim strSql As String = "SELECT  age_group_id, line_item_id, field_name, field_code, sort_order, comments, readonly AS [Read Only] " _
                                    & "FROM TblDefAgeGroups  WHERE field_name = @FieldName" _
                                    & " AND age_group_id <> @ID" _
                                    & " AND line_item_id = @LineItemID"
            Dim dr As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, New SqlParameter() { _
                                    New SqlParameter("@FieldName", objProductVariable1.ProductVariable1Name), _
                                    New SqlParameter("@ID", objProductVariable1.ProductVariable1ID), _
                                    New SqlParameter("@LineItemID", objProductVariable1.LineItemID)})
            Using dr

                ' The code query runs only when no name clash was found.
                If Not dr.HasRows Then

                    strSql = "SELECT  age_group_id, line_item_id, field_name, field_code, sort_order, comments, readonly AS [Read Only] " _
                                        & "FROM TblDefAgeGroups  WHERE field_code = @FieldCode" _
                                        & "  AND age_group_id <> @ID" _
                                        & " AND line_item_id = @LineItemID"
                    Dim drCode As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, New SqlParameter() { _
                                        New SqlParameter("@FieldCode", objProductVariable1.ProductVariable1Code), _
                                        New SqlParameter("@ID", objProductVariable1.ProductVariable1ID), _
                                        New SqlParameter("@LineItemID", objProductVariable1.LineItemID)})
                    Using drCode
                        If drCode.HasRows Then
                            Throw New Exception(Utility.Utility.gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    ' The name clash ends the check here, so the code is never tested in this
                    ' case.
                    Throw New Exception(Utility.Utility.gstrMsgDuplicateName)
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Blocks deletion while any tblDefProducts row still points at this ID through age_groups_id.
    ''' Only the existence of such a row matters, so reading product_id is enough.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objProductVariable1 As Model.ProductVariable1) As Boolean
        Try
            Dim strSQL As String = "SELECT product_id  " _
                                    & " FROM tblDefProducts " _
                                    & " WHERE age_groups_id = @ID"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() { _
                                    New SqlParameter("@ID", objProductVariable1.ProductVariable1ID)})
                If dr.HasRows Then
                    Throw New Exception(Utility.Utility.gstrMsgDependentRecordExist + " (tblDefProducts)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts the model as a new row and sets its ProductVariable1ID to the new identity. Name,
    ''' code and comments are trimmed before they are stored, and readonly is stored as the text
    ''' ReadOnly or an empty string. A failure at any step, including the log writes, rolls back the
    ''' insert.
    ''' </summary>
    Public Function Add(ByVal objProductVariable1 As Model.ProductVariable1) As Boolean
        Dim connection As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        ' Every statement below gets this transaction, including the two log writers, so they all
        ' run on this one connection.
        Dim tran As SqlClient.SqlTransaction = connection.BeginTransaction()
        Try
            Dim strSQL As String = "INSERT INTO TblDefAgeGroups (line_item_id, field_name, field_code, sort_order, comments, readonly) " _
                                   & " VALUES (@LineItemID, @FieldName, @FieldCode, @SortOrder, @Comments, @ReadOnly) " _
                                   & " Select SCOPE_IDENTITY()"
            ' Builds a literal copy of the insert for the SQL log. Doubling single quotes keeps
            ' each N'...' literal closed; for example, O'Neil becomes N'O''Neil'. Here the text
            ' only goes into ActivityLog.SQL, while the insert itself runs from strSQL.
            Dim strLogSQL As String = "INSERT INTO TblDefAgeGroups (line_item_id, field_name, field_code, sort_order, comments, readonly) " _
                                   & " VALUES ( " & objProductVariable1.LineItemID _
                                   & ", N'" & objProductVariable1.ProductVariable1Name.Trim().Replace("'", "''") _
                                   & "', N'" & objProductVariable1.ProductVariable1Code.Trim().Replace("'", "''") _
                                   & "', '" & objProductVariable1.SortOrder _
                                   & "', N'" & objProductVariable1.Comments.Trim().Replace("'", "''") _
                                   & "', '" & IIf(objProductVariable1.IsReadOnly, "ReadOnly", "") & "') " _
                                   & " Select SCOPE_IDENTITY()"
            ' SCOPE_IDENTITY in the same batch returns, as a decimal, the identity this insert
            ' created, and Convert.ToInt32 turns it into the ID. Storing the ID in the model
            ' before logging is what lets LogRef below carry the new ID.
            objProductVariable1.ProductVariable1ID = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, New SqlParameter() { _
                                   New SqlParameter("@LineItemID", objProductVariable1.LineItemID), _
                                   New SqlParameter("@FieldName", objProductVariable1.ProductVariable1Name.Trim()), _
                                   New SqlParameter("@FieldCode", objProductVariable1.ProductVariable1Code.Trim()), _
                                   New SqlParameter("@SortOrder", objProductVariable1.SortOrder), _
                                   New SqlParameter("@Comments", objProductVariable1.Comments.Trim()), _
                                   New SqlParameter("@ReadOnly", If(objProductVariable1.IsReadOnly, "ReadOnly", ""))}))

            ' The SQL log is written first from SQLType, TableName and SQL. FormAction, LogRef and
            ' RefType are then added to the same ActivityLog object, so the fields set here are
            ' still present when BuildActivityLog runs.
            objProductVariable1.ActivityLog.SQLType = "INSERT"
            objProductVariable1.ActivityLog.TableName = "TblDefAgeGroups"
            objProductVariable1.ActivityLog.SQL = strLogSQL
            UtilityDAL.BuildSQLLog(objProductVariable1.ActivityLog, tran)

            objProductVariable1.ActivityLog.FormAction = "Save"
            objProductVariable1.ActivityLog.LogRef = objProductVariable1.ProductVariable1ID
            ' RefType comes from the configured label plus " ID"; if "Age Group" is configured as
            ' Age Band, the result is Age Band ID.
            objProductVariable1.ActivityLog.RefType = Utility.Utility.GetSystemConfigurationValue("Age Group") + " ID"
            UtilityDAL.BuildActivityLog(objProductVariable1.ActivityLog, tran)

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
    ''' Overwrites every column of the row whose Age_Group_Id equals the model's ID, using the
    ''' model's trimmed values, then logs the change in the same transaction. Nothing here checks
    ''' for clashes, because that check is done in IsValidateForSave.
    ''' </summary>
    Public Function Update(ByVal objProductVariable1 As Model.ProductVariable1) As Boolean
        Dim connection As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim tran As SqlClient.SqlTransaction = connection.BeginTransaction()
        Try
            Dim strSQL As String = "UPDATE TblDefAgeGroups SET  line_item_id = @LineItemID, " _
                                    & " field_name = @FieldName, " _
                                    & " field_code = @FieldCode, " _
                                    & " sort_order = @SortOrder,  " _
                                    & " comments = @Comments,  " _
                                    & " readonly = @ReadOnly " _
                                    & " WHERE Age_Group_Id = @ID"
            ' Builds a literal copy of the update for the SQL log, with quotes doubled as in Add.
            ' SortOrder is quoted as text in this copy, while the executed statement passes it as
            ' a parameter.
            Dim strLogSQL As String = "UPDATE TblDefAgeGroups SET  line_item_id = " & objProductVariable1.LineItemID & ", " _
                                    & " field_name = N'" & objProductVariable1.ProductVariable1Name.Trim().Replace("'", "''") & "', " _
                                    & " field_code = N'" & objProductVariable1.ProductVariable1Code.Trim().Replace("'", "''") & "', " _
                                    & " sort_order = '" & objProductVariable1.SortOrder & "',  " _
                                    & " comments = N'" & objProductVariable1.Comments.Trim().Replace("'", "''") & "',  " _
                                    & " readonly = '" & IIf(objProductVariable1.IsReadOnly, "ReadOnly", "") & "' " _
                                    & " WHERE Age_Group_Id = " & objProductVariable1.ProductVariable1ID
            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, New SqlParameter() { _
                                    New SqlParameter("@LineItemID", objProductVariable1.LineItemID), _
                                    New SqlParameter("@FieldName", objProductVariable1.ProductVariable1Name.Trim()), _
                                    New SqlParameter("@FieldCode", objProductVariable1.ProductVariable1Code.Trim()), _
                                    New SqlParameter("@SortOrder", objProductVariable1.SortOrder), _
                                    New SqlParameter("@Comments", objProductVariable1.Comments.Trim()), _
                                    New SqlParameter("@ReadOnly", If(objProductVariable1.IsReadOnly, "ReadOnly", "")), _
                                    New SqlParameter("@ID", objProductVariable1.ProductVariable1ID)}, 0L)

            objProductVariable1.ActivityLog.SQLType = "UPDATE"
            objProductVariable1.ActivityLog.TableName = "TblDefAgeGroups"
            objProductVariable1.ActivityLog.SQL = strLogSQL
            UtilityDAL.BuildSQLLog(objProductVariable1.ActivityLog, tran)

            ' FormAction Update marks this entry apart from Add's Save in the activity log.
            objProductVariable1.ActivityLog.FormAction = "Update"
            objProductVariable1.ActivityLog.LogRef = objProductVariable1.ProductVariable1ID
            objProductVariable1.ActivityLog.RefType = Utility.Utility.GetSystemConfigurationValue("Age Group") + " ID"
            UtilityDAL.BuildActivityLog(objProductVariable1.ActivityLog, tran)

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
    ''' Deletes the row by ID and logs it. The statement text is built once and serves both to run
    ''' the delete and as the logged SQL. Dependencies are checked by IsValidateForDelete, not here.
    ''' </summary>
    Public Function Deleted(ByVal objProductVariable1 As Model.ProductVariable1) As Boolean

        Dim connection As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim tran As SqlTransaction = connection.BeginTransaction()
        Try
            Dim strSQL As String = "DELETE FROM TblDefAgeGroups  WHERE Age_Group_Id = " & objProductVariable1.ProductVariable1ID
            ' Nothing is passed for parameters because the ID is already part of the statement
            ' text.
            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0L)

            objProductVariable1.ActivityLog.SQLType = "DELETE"
            objProductVariable1.ActivityLog.TableName = "TblDefAgeGroups"
            objProductVariable1.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVariable1.ActivityLog, tran)

            objProductVariable1.ActivityLog.FormAction = "Delete"
            objProductVariable1.ActivityLog.LogRef = objProductVariable1.ProductVariable1ID
            objProductVariable1.ActivityLog.RefType = Utility.Utility.GetSystemConfigurationValue("Age Group") + " ID"
            UtilityDAL.BuildActivityLog(objProductVariable1.ActivityLog, tran)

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


    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim daContent As SqlDataAdapter
        Try
            Dim dtContent As DataTable

            ' The configured label is read three times to form column aliases; with the label Age
            ' Group the columns read Age Group Name and Age Group Code. ORDER BY names those
            ' aliases, which SQL Server accepts in a select.
            Dim strSQl As String = "SELECT     age_group_id AS [ProductVariable1 ID]," _
                                 & " line_item_id AS [Line Item ID]," _
                                 & " field_name AS [" & Utility.Utility.GetSystemConfigurationValue("Age Group") & " Name]," _
                                 & " field_code AS [" & Utility.Utility.GetSystemConfigurationValue("Age Group") & " Code]," _
                                 & " sort_order AS [Sort Order]," _
                                 & " comments AS Comments," _
                                 & " readonly AS [Read Only] " _
                                 & " FROM         tblDefAgeGroups  " _
                                 & " ORDER BY [Sort Order], [" & Utility.Utility.GetSystemConfigurationValue("Age Group") & " Name]"

            ' The adapter is given a connection string, so Fill opens and closes its own
            ' connection.
            daContent = New SqlDataAdapter(strSQl, SQLHelper.CON_STR)
            ' The table is named with the enum member's name, ProductVariable1DALGetAll.
            dtContent = New DataTable(Utility.Utility.EnumHashTableKeyConstants.ProductVariable1DALGetAll.ToString)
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
