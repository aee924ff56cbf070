Imports Model
Imports System.Data.SqlClient
Imports Utility.Utility


''' <summary>
''' Stores and checks combination rows in tblDefCombinitions, each tied to a line_item_id, with
''' validation queries, a full read, and insert, update and delete writes. The three IsValidate
''' functions run separate read-only queries and report a problem by throwing an exception carrying
''' a message, so they return True or throw and never return False. Add, Update and Deleted do not
''' repeat those checks. Each write opens its own connection and transaction, runs its SQL, fills in
''' the passed object's ActivityLog, and calls BuildSQLLog and BuildActivityLog on that same
''' transaction, so the data change and its log entries commit or roll back together. Add writes the
''' new identity back into CombinationID before logging.
''' </summary>
Public Class CombinationDAL

#Region "Validation Method"

    ''' <summary>
    ''' Checks the name first and the code only if the name is free, both scoped to the same
    ''' line_item_id, so an equal name under a different line item passes. Example: name taken, code
    ''' free → throws gstrMsgDuplicateName; name free, code taken → throws gstrMsgDuplicateCode.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objCombinations As Combinations) As Boolean
        Try

            '------------------------------------------------------------------------------
            ' For checking for Duplicate Combinition Name
            '------------------------------------------------------------------------------         
            Dim rdr As SqlDataReader
            Dim strSQL As String
            ' Replace doubles each single quote so a value like Bob's Kit stays inside the N'...'
            ' Unicode literal. The column list is never read; only whether any row comes back
            ' matters.
            strSQL = "SELECT     combinition_id AS [Combinition ID], line_item_id AS [Line Item ID], field_name AS [Combinition Name], field_code AS [Combinition Code], " & _
                 "sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                 " FROM         tblDefCombinitions  " & _
                 " WHERE field_name = N'" & objCombinations.CombinationName.Replace("'", "''") & "' AND line_item_id = " & objCombinations.LineItemID

            rdr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, _
                                   CommandType.Text, _
                                  strSQL, Nothing)
            ' Using disposes the first reader on the Return path and on both Throw paths.
            Using rdr
                If rdr.HasRows = False Then
                    strSQL = "SELECT     combinition_id AS [Combinition ID], line_item_id AS [Line Item ID], field_name AS [Combinition Name], field_code AS [Combinition Code], " & _
                 "sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                 " FROM         tblDefCombinitions  " & _
                 " WHERE field_code = N'" & objCombinations.CombinationCode.Replace("'", "''") & "' AND line_item_id = " & objCombinations.LineItemID

                    ' The inner reader is disposed at its End Using, before the outer reader is.
                    Using rdr1 As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, _
                                      CommandType.Text, _
                                     strSQL, Nothing)
                        If rdr1.HasRows = True Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    ' Reached when the name already exists; the code query is then skipped, so
                    ' when both clash only the name message is raised.
                    Throw New Exception(gstrMsgDuplicateName)
                End If

                Return True
            End Using
        Catch exp As Exception
            Throw exp
        End Try
    End Function
    ''' <summary>
    ''' Same two checks as IsValidateForSave, but each query excludes the row being edited, so
    ''' keeping its own unchanged name or code is not a duplicate. Example: row 5 named X, saving
    ''' row 5 as X → no other row → passes; row 6 already named X → throws.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objCombinations As Combinations) As Boolean
        Try


            '------------------------------------------------------------------------------
            ' For checking for Duplicate Combinition Name
            '------------------------------------------------------------------------------         
            Dim rdr As SqlDataReader
            Dim strSQL As String
            ' CombinationID is placed inside quotes here, whereas Update and Deleted put it into
            ' their WHERE clauses without quotes.
            strSQL = "SELECT     combinition_id AS [Combinition ID], line_item_id AS [Line Item ID], field_name AS [Combinition Name], field_code AS [Combinition Code], " & _
                 "sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                 " FROM         tblDefCombinitions  " & _
                 " WHERE field_name = N'" & objCombinations.CombinationName.Replace("'", "''") & "' AND line_item_id = " & objCombinations.LineItemID & " AND combinition_id <> '" & objCombinations.CombinationID & "'"

            rdr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, _
                                   CommandType.Text, _
                                  strSQL, Nothing)
            Using rdr
                If rdr.HasRows = False Then

                    strSQL = "SELECT     combinition_id AS [Combinition ID], line_item_id AS [Line Item ID], field_name AS [Combinition Name], field_code AS [Combinition Code], " & _
                         "sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                         " FROM         tblDefCombinitions  " & _
                         " WHERE field_code = N'" & objCombinations.CombinationCode.Replace("'", "''") & "' AND line_item_id = " & objCombinations.LineItemID & " AND combinition_id <> '" & objCombinations.CombinationID & "'"

                    Using rdr1 As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, _
                                                       CommandType.Text, _
                                                      strSQL, Nothing)
                        If rdr1.HasRows = True Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If

                    End Using

                Else
                    Throw New Exception(gstrMsgDuplicateName)
                End If

                Return True
            End Using
        Catch exp As Exception
            Throw exp
        End Try

    End Function
    ''' <summary>
    ''' Blocks deletion when any tblProductItem row still references this combinition_id; only that
    ''' one table is checked here.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objCombinations As Combinations) As Boolean
        Try

            Dim rdr As SqlDataReader
            Dim strSQL As String
            strSQL = "SELECT     combinition_id  FROM        tblProductItem  " & _
                 " WHERE  Combinition_ID = '" & objCombinations.CombinationID & "'"

            rdr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, _
                                   CommandType.Text, _
                                  strSQL, Nothing)
            Using rdr
                If rdr.HasRows = True Then
                    ' The table name is appended to the message so the user can see which table
                    ' holds the dependent rows.
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblProductItem)")
                End If

            End Using


            ' Reached only when the dependency query returned no rows.
            Return True
        Catch exp As Exception
            Throw exp
        End Try
    End Function
#End Region

#Region "Get Data Method"

    ''' <summary>
    ''' 'To get the data from the tblDefCombinations  table
    ''' </summary>
    ''' <returns>DataTable </returns>
    ''' <remarks>DataTable </remarks>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            ' Rows with a null sort_order are mapped to 999999999 so they sort after numbered
            ' rows, with the display name breaking ties. Example: sort orders 2, null, 1 → order
            ' 1, 2, null.
            strSQL = "SELECT     combinition_id AS [Combinition ID], line_item_id AS [Line Item ID], field_name AS [Combinition Name], field_code AS [Combinition Code], " & _
                    "sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                    " FROM         tblDefCombinitions  " &
                    " ORDER BY Case when (sort_order is null) then 999999999 else sort_order end, [Combinition Name]"

            ' The adapter is built from the connection string, and Fill opens and closes its
            ' connection itself, so no connection is managed here.
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            ' The table is named after the enum member's name, which callers can use as its key.
            Dim ds As New DataTable(EnumHashTableKeyConstants.DispalyAllCombinitions.ToString)
            da.Fill(ds)

            Return (ds)

        Catch sqlExp As SqlException
            Throw sqlExp
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
        End Try
    End Function

#End Region

#Region "Transactional Methods(CUD)"
    ''' <summary>
    ''' 'To Save the data in the tblDefCombinations  table (Used for Adding a new combination)
    ''' </summary>
    ''' <returns>boolean value, true or false, If success TRUE (1) else FALSE (0)</returns>
    ''' <remarks>boolean value, true or false</remarks>
    Public Function Add(ByVal objCombinations As Combinations) As Boolean
        ' Connection and transaction are shared by the insert and both log calls below, so all
        ' three succeed or fail as a unit.
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tr As SqlClient.SqlTransaction
        tr = con.BeginTransaction

        Try
            Dim strSQL As String

            'Get Scope_Identity for Activity Log / Activity Detail Log
            strSQL = "INSERT INTO tblDefCombinitions " & _
                     "(line_item_id, field_name, field_code, " & _
                     "sort_order, comments, readonly)  " & _
                     "VALUES (  " & objCombinations.LineItemID & _
                     ",N'" & objCombinations.CombinationName.Trim.Replace("'", "''") & _
                     "', N'" & objCombinations.CombinationCode.Trim.Replace("'", "''") & _
                     "', '" & Convert.ToString(objCombinations.SortOrder).Replace("'", "''") & _
                     "', N'" & objCombinations.Comments.Trim.Replace("'", "''") & _
                     "', '" & IIf(objCombinations.IsReadOnly, "ReadOnly", "") & "') " & _
                     " Select Scope_Identity()"

            ' SCOPE_IDENTITY comes back as a numeric value, converted to Int32 and stored on the
            ' object so the caller and LogRef below see the new ID.
            objCombinations.CombinationID = Convert.ToInt32(SQLHelper.ExecuteScaler(tr, _
                                    CommandType.Text, _
                                   strSQL, Nothing))

            'Activity Log / Detail Log
            objCombinations.ActivityLog.SQLType = "INSERT"
            objCombinations.ActivityLog.TableName = "tblDefCombinitions"
            ' The logged SQL is the exact batch sent, including the identity select.
            objCombinations.ActivityLog.SQL = strSQL
            ' BuildSQLLog runs before FormAction, LogRef and RefType are set; BuildActivityLog
            ' runs after, once the new ID is known.
            BuildSQLLog(objCombinations.ActivityLog, tr)
            objCombinations.ActivityLog.FormAction = "Save"
            objCombinations.ActivityLog.LogRef = objCombinations.CombinationID
            objCombinations.ActivityLog.RefType = "Combination ID"
            BuildActivityLog(objCombinations.ActivityLog, tr)

            ' Commit comes only after the insert and both log writes succeed; any exception before
            ' it reaches a Catch that rolls all of them back.
            tr.Commit()
            Return (True)
        Catch sqlExp As SqlException
            tr.Rollback()
            Throw sqlExp
        Catch exp As Exception
            tr.Rollback()
            Throw (exp)
        Finally
            ' Runs on success and failure alike, so the connection opened above is closed either
            ' way.
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' 'To Update the data into the tblDefCombinitions table (Used for Updating an existing combination)
    ''' </summary>
    ''' <returns>boolean value, true or false, If success retun TRUE (1) else FALSE (0)</returns>
    ''' <remarks>boolean value, true or false</remarks>
    Public Function Update(ByVal objCombinations As Combinations) As Boolean
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Dim cmd As System.Data.SqlClient.SqlCommand
        con.Open()
        Dim tr As SqlClient.SqlTransaction
        tr = con.BeginTransaction
        Try

            Dim strSQL As String
            ' Rewrites every editable column for the row whose combinition_id matches;
            ' line_item_id is not changed. Text values are trimmed and quote-doubled the same way
            ' as in Add.
            strSQL = "UPDATE tblDefCombinitions " & _
                     "SET  field_name = N'" & objCombinations.CombinationName.Trim.Replace("'", "''") & _
                     "', " & " field_code = N'" & objCombinations.CombinationCode.Trim.Replace("'", "''") & _
                     "', " & " sort_order = '" & Convert.ToString(objCombinations.SortOrder).Replace("'", "''") & _
                     "',  " & " comments = N'" & objCombinations.Comments.Trim.Replace("'", "''") & _
                     "',  " & " readonly = '" & IIf(objCombinations.IsReadOnly, "ReadOnly", "") & "' " & _
                     " WHERE combinition_id = " & objCombinations.CombinationID

            ' The affected-row count is not checked, so an ID that matches no row still goes on to
            ' log and return True.
            SQLHelper.ExecuteNonQuery(tr, _
            CommandType.Text, _
           strSQL, Nothing)


            'Activity Log / Detail Log
            objCombinations.ActivityLog.SQLType = "UPDATE"
            objCombinations.ActivityLog.TableName = "tblDefCombinitions"
            objCombinations.ActivityLog.SQL = strSQL
            ' Logging uses the same transaction as the update, so a logging failure undoes the
            ' update as well.
            BuildSQLLog(objCombinations.ActivityLog, tr)
            objCombinations.ActivityLog.FormAction = "Update"
            objCombinations.ActivityLog.LogRef = objCombinations.CombinationID
            objCombinations.ActivityLog.RefType = "Combination ID"
            BuildActivityLog(objCombinations.ActivityLog, tr)

            ' Commit comes only after the update and both log writes; the Catch blocks roll back
            ' otherwise and rethrow to the caller.
            tr.Commit()

            Return (True)
        Catch sqlExp As SqlException
            tr.Rollback()
            Throw sqlExp
        Catch exp As Exception
            tr.Rollback()
            Throw (exp)
        Finally
            con.Close()
        End Try
    End Function


    ''' <summary>
    ''' 'To Delete a record from the tblDefCombinitions
    ''' </summary>
    ''' <returns>boolean value, true or false,  if  success return TRUE (1) else  FALSE (0)</returns>
    ''' <remarks>boolean value, true or false</remarks>
    Public Function Deleted(ByVal objCombinations As Combinations) As Boolean
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tr As SqlClient.SqlTransaction
        tr = con.BeginTransaction

        Try
            Dim strSQL As String
            ' Deletes by ID alone; the tblProductItem dependency check lives in
            ' IsValidateForDelete and is not repeated here.
            strSQL = "DELETE FROM tblDefCombinitions " & _
             " WHERE combinition_id = " & objCombinations.CombinationID


            ' As with Update, zero deleted rows is not treated as an error.
            SQLHelper.ExecuteNonQuery(tr, _
            CommandType.Text, _
            strSQL, Nothing)

            'Activity Log / Detail Log
            objCombinations.ActivityLog.SQLType = "DELETE"
            objCombinations.ActivityLog.TableName = "tblDefCombinitions"
            objCombinations.ActivityLog.SQL = strSQL
            BuildSQLLog(objCombinations.ActivityLog, tr)
            objCombinations.ActivityLog.FormAction = "Delete"
            ' The ID is read from the object rather than from the database, since the row no
            ' longer exists once the delete has run.
            objCombinations.ActivityLog.LogRef = objCombinations.CombinationID
            objCombinations.ActivityLog.RefType = "Combination ID"
            BuildActivityLog(objCombinations.ActivityLog, tr)

            ' Delete and both log writes are committed together; any failure rolls back the delete
            ' as well.
            tr.Commit()

            Return (True)
        Catch sqlExp As SqlException
            tr.Rollback()
            Throw sqlExp
        Catch exp As Exception
            tr.Rollback()
            Throw (exp)
        Finally
            con.Close()
        End Try
    End Function
#End Region

End Class
