Imports Utility.Utility

''' <summary>
''' Groups the data access for customer types stored in tblDefMemberTypes. Three validation queries
''' report failure by throwing a message string. Three write methods each open their own connection
''' and transaction. Three reads return DataTables. Add, Update, Deleted and GetAll read the
''' MemberClubPointSystemAvailable setting on every call and choose between two column sets from it,
''' so the stored shape of a row depends on that setting at the moment it was written.
''' </summary>
Public Class CustomerTypeDAL

#Region "Validation Methods"
    ''' <summary>
    ''' Returns True or throws; it never returns False. Checks run in order name, code, percentage
    ''' code, and the first duplicate found throws its own message.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objCustomerType As Model.CustomerType) As Boolean
        ' Every failure, including the three duplicate messages, reaches the caller as an
        ' exception; the Catch only rethrows it.
        Try
            Dim strSQL As String
            ' The member_type_id condition leaves out the row being edited, so saving a type
            ' unchanged does not match itself.
            strSQL = "select member_type_id, field_name, field_code, discount_percentage, percentage_code, comments, " & _
                        " readonly, sort_order, default_type  from tblDefMemberTypes  WHERE field_name = N'" & objCustomerType.customer_type_name.Replace("'", "''") & "' AND member_type_id <> '" & objCustomerType.customer_type_id & "'"
            ' Only HasRows is read, so the selected columns have no effect on the result. The name
            ' is compared as given, while Add and Update store it trimmed, so leading spaces in
            ' the input take part here but are removed before storing.
            Using sdrExist As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If sdrExist.HasRows Then
                    ' All three checks throw a plain Exception, so only the message text tells the
                    ' duplicate cases apart.
                    Throw New Exception(gstrMsgDuplicateName)
                End If


                ' The code query runs inside the first reader's Using block, so it is reached only
                ' when the name check passed, and the first reader stays open until the outer End
                ' Using.
                strSQL = "select member_type_id, field_name, field_code, discount_percentage, percentage_code, comments, " & _
                          " readonly, sort_order, default_type from tblDefMemberTypes  WHERE field_code = N'" & objCustomerType.customer_type_code.Replace("'", "''") & "' AND member_type_id <> '" & objCustomerType.customer_type_id & "'"
                Using sdrExistCode As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                    If sdrExistCode.HasRows Then
                        Throw New Exception(gstrMsgDuplicateCode)
                    End If


                    ' Example: while editing type 5 whose percentage code is "A", a row with id 8
                    ' and code "A" makes HasRows true and throws gstrMsgDuplicateValue; row 5
                    ' itself is excluded by the id condition.
                    strSQL = "select member_type_id, field_name, field_code, discount_percentage, percentage_code, comments, " & _
                              " readonly, sort_order, default_type from tblDefMemberTypes  WHERE percentage_code = N'" & objCustomerType.percentage_code.Replace("'", "''") & "' AND member_type_id <> '" & objCustomerType.customer_type_id & "'"
                    Using sdrExistValue As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                        If sdrExistValue.HasRows Then
                            Throw New Exception(gstrMsgDuplicateValue)
                        End If
                    End Using
                End Using


                ' Reached only after all three readers returned no rows; leaving the outer Using
                ' disposes the first reader on the way out.
                Return True
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Deletion is blocked while any tblMemberInfo row still references this type. The table name
    ''' is added to the message so the user sees where the dependency is.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objCustomerType As Model.CustomerType) As Boolean
        Try
            Dim strSQL As String
            ' Every column is selected only to test HasRows; a single referencing member row is
            ' enough to block the delete.
            strSQL = "SELECT     *   FROM         tblMemberInfo  WHERE member_type_id = '" & objCustomerType.customer_type_id & "'"
            Using sdrExist As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If sdrExist.HasRows Then
                    ' The literal table name is appended to the shared message text, so the caller
                    ' receives both in one string.
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblMemberInfo)")
                End If
            End Using

            ' Reached only when no tblMemberInfo row matched the id.
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Fails with gstrMsgDefaultType when any other row has the same default_type value as this
    ''' type.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objCustomerType As Model.CustomerType) As Boolean
        Try
            Dim strSQL As String

            ' default_type is written into the SQL unquoted, so its text must be a value the
            ' column accepts. The member_type_id exclusion works as in IsValidateForSave and keeps
            ' the edited row from matching itself.
            strSQL = "select member_type_id, field_name, field_code, discount_percentage, percentage_code, comments, " & _
                    " readonly, sort_order, default_type from tblDefMemberTypes  WHERE default_type = " & objCustomerType.default_type & " AND member_type_id <> '" & objCustomerType.customer_type_id & "'"
            Using sdrExist As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If sdrExist.HasRows Then
                    Throw New Exception(gstrMsgDefaultType)
                End If
            End Using

            ' Returns True only when no other row shares the value.
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "Transaction Methods"
    ''' <summary>
    ''' Inserts a new type and its campaign members in one transaction, together with the SQL and
    ''' activity log entries, so a failure at any step rolls back all of them. The connection is
    ''' opened before Try, so an open failure is thrown directly with no rollback.
    ''' </summary>
    Public Function Add(ByVal objCustomerType As Model.CustomerType, Optional ByVal dt As DataTable = Nothing) As Boolean

        ' A new SqlConnection is created per call. The validation readers run through SQLHelper on
        ' CON_STR without myTrans, so they are outside this transaction.
        Dim myConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        myConnection.Open()
        Dim myTrans As SqlClient.SqlTransaction
        ' myTrans is passed to every SQLHelper call and SqlCommand below. SqlClient rejects a
        ' command on this connection that is not enlisted in its pending transaction.
        myTrans = myConnection.BeginTransaction

        Try
            ' Retval holds the point-system flag, not the function's result. It starts False, so a
            ' setting other than "True" or "False" also leaves it False.
            Dim Retval As Boolean = False

            ' The point system counts as on only when the setting is exactly "True"; a missing,
            ' empty or other value leaves Retval False and takes the shorter column list without
            ' IsActive and TypeCategoryID.
            If GetSystemConfigurationValue("MemberClubPointSystemAvailable") IsNot Nothing AndAlso GetSystemConfigurationValue("MemberClubPointSystemAvailable") <> "" Then
                If GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "True" Then
                    Retval = True
                ElseIf GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "False" Then
                    Retval = False
                End If
            Else
                Retval = False
            End If
            Dim strSQL As String
            ' With the point system on, IsActive is written through IIf as 1 or 0, and
            ' TypeCategoryID is written as a bare number.
            If Retval = True Then
                ' The trailing SCOPE_IDENTITY select makes ExecuteScaler return the identity of
                ' this insert into tblDefMemberTypes, which becomes customer_type_id for the
                ' campaign rows and the log reference.
                strSQL = "INSERT INTO tblDefMemberTypes ( field_name, field_code, discount_percentage, percentage_code, comments, " & _
                               " sort_order, default_type, EarningPointsPercentage,IsActive,TypeCategoryID )  VALUES ( N'" & objCustomerType.customer_type_name.Trim.Replace("'", "''") & "', N'" & objCustomerType.customer_type_code.Trim.Replace("'", "''") & _
                            "', " & objCustomerType.discount_percentage & ", '" & (objCustomerType.percentage_code.Trim).Replace("'", "''") & "', N'" & objCustomerType.comments.Trim.Replace("'", "''") & "'," & objCustomerType.sort_order & _
                            ", " & objCustomerType.default_type & ", " & objCustomerType.EarningPointsPercentage & ", " & IIf(objCustomerType.IsActive = True, 1, 0) & "," & objCustomerType.TypeCategoryID & ") " & " Select SCOPE_IDENTITY()"

                ' Convert.ToInt32 turns the numeric SCOPE_IDENTITY value into an Integer and
                ' writes it back into objCustomerType, so the caller sees the new id. If a later
                ' step fails, the rollback removes the row, but the object still holds that id.
                objCustomerType.customer_type_id = Convert.ToInt32(SQLHelper.ExecuteScaler(myTrans, CommandType.Text, strSQL, Nothing))

                ' This statement is not executed; it stays in strSQL and is recorded by
                ' BuildSQLLog, with the new member_type_id written in.
                strSQL = "INSERT INTO tblDefMemberTypes ( member_type_id, field_name, field_code, discount_percentage, percentage_code, comments, " & _
                              " sort_order, default_type, EarningPointsPercentage,IsActive,TypeCategoryID )  VALUES ( " & objCustomerType.customer_type_id & ", N'" & objCustomerType.customer_type_name.Trim.Replace("'", "''") & "', N'" & objCustomerType.customer_type_code.Trim.Replace("'", "''") & _
                           "', " & objCustomerType.discount_percentage & ", '" & (objCustomerType.percentage_code.Trim).Replace("'", "''") & "', N'" & objCustomerType.comments.Trim.Replace("'", "''") & "'," & objCustomerType.sort_order & _
                           ", " & objCustomerType.default_type & ", " & objCustomerType.EarningPointsPercentage & ", " & IIf(objCustomerType.IsActive = True, 1, 0) & "," & objCustomerType.TypeCategoryID & ") "

                ' When dt is Nothing, no campaign rows are written; when dt is empty, the loop
                ' runs zero times with the same result.
                If Not dt Is Nothing Then
                    For Each row As DataRow In dt.Rows
                        ' Each DataRow must hold member_id in column 0 and shop_id in column 1;
                        ' Date is always stored as NULL.
                        Dim strCampaignSQL As String = "INSERT INTO tblCampaignMembers (member_type_id,member_id,Date,shop_id,Creation_date,Modification_date)" & _
                                 "Values (" & objCustomerType.customer_type_id & ",@member_id,NULL,@shop_id, @creation_date, @creation_date )"

                        ' The command is built on myConnection with myTrans, so each campaign row
                        ' commits or rolls back together with the type insert. member_id and
                        ' shop_id go in as parameters, while the new member_type_id is
                        ' concatenated.
                        Using cmd As New SqlClient.SqlCommand(strCampaignSQL, myConnection, myTrans)
                            cmd.Parameters.AddWithValue("@member_id", row.Item(0))
                            cmd.Parameters.AddWithValue("@shop_id", row.Item(1))
                            ' DateTime.Now is read once per row and feeds both Creation_date and
                            ' Modification_date. The two are equal within a row but can differ
                            ' between rows of a long table.
                            cmd.Parameters.AddWithValue("@creation_date", System.DateTime.Now)
                            ' One round trip per DataRow; any row that fails rolls back the type
                            ' insert and every earlier campaign row.
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                End If

            Else

                ' Same insert without IsActive and TypeCategoryID, used when the point system is
                ' off.
                strSQL = "INSERT INTO tblDefMemberTypes ( field_name, field_code, discount_percentage, percentage_code, comments, " & _
                                " sort_order, default_type, EarningPointsPercentage )  VALUES ( N'" & objCustomerType.customer_type_name.Trim.Replace("'", "''") & "', N'" & objCustomerType.customer_type_code.Trim.Replace("'", "''") & _
                             "', " & objCustomerType.discount_percentage & ", '" & (objCustomerType.percentage_code.Trim).Replace("'", "''") & "', N'" & objCustomerType.comments.Trim.Replace("'", "''") & "'," & objCustomerType.sort_order & _
                             ", " & objCustomerType.default_type & ", " & objCustomerType.EarningPointsPercentage & ")  Select SCOPE_IDENTITY()"

                ' This branch ignores dt, so campaign members passed while the point system is off
                ' are not stored.
                objCustomerType.customer_type_id = Convert.ToInt32(SQLHelper.ExecuteScaler(myTrans, CommandType.Text, strSQL, Nothing))

                ' Built only for the SQL log, like the insert in the point-system branch.
                strSQL = "INSERT INTO tblDefMemberTypes ( member_type_id, field_name, field_code, discount_percentage, percentage_code, comments, " & _
                              " sort_order, default_type, EarningPointsPercentage )  VALUES ( " & objCustomerType.customer_type_id & ", N'" & objCustomerType.customer_type_name.Trim.Replace("'", "''") & "', N'" & objCustomerType.customer_type_code.Trim.Replace("'", "''") & _
                           "', " & objCustomerType.discount_percentage & ", '" & (objCustomerType.percentage_code.Trim).Replace("'", "''") & "', N'" & objCustomerType.comments.Trim.Replace("'", "''") & "'," & objCustomerType.sort_order & _
                           ", " & objCustomerType.default_type & ", " & objCustomerType.EarningPointsPercentage & ") "

            End If


            ' The logs are written on myTrans, so a logging error also rolls back the insert.
            objCustomerType.ActivityLog.SQLType = "INSERT"
            ' BuildSQLLog runs before FormAction, LogRef and RefType are set below, so the SQL log
            ' does not receive this call's values for those fields.
            objCustomerType.ActivityLog.TableName = "tblDefMemberTypes"
            objCustomerType.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCustomerType.ActivityLog, myTrans)

            objCustomerType.ActivityLog.FormAction = "Save"
            ' LogRef is the identity read above, so the activity log points at the newly inserted
            ' row.
            objCustomerType.ActivityLog.LogRef = objCustomerType.customer_type_id
            objCustomerType.ActivityLog.RefType = "Member Type ID"
            UtilityDAL.BuildActivityLog(objCustomerType.ActivityLog, myTrans)

            ' Commit happens only after the inserts and both log writes succeed.
            myTrans.Commit()
            Return True
        Catch sqlEx As SqlClient.SqlException
            ' Both Catch blocks roll back and rethrow; they differ only in the exception type they
            ' name.
            myTrans.Rollback()
            Throw sqlEx
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            ' Close in Finally releases the connection after a commit or a rollback alike.
            myConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Updates a type inside one transaction. With the point system on, it also writes IsActive and
    ''' TypeCategoryID and maintains campaign members.
    ''' </summary>
    Public Function Update(ByVal objCustomerType As Model.CustomerType, Optional ByVal dt As DataTable = Nothing) As Boolean

        ' Same connection and transaction pattern as Add. A failure in Open or BeginTransaction is
        ' thrown before Try, with nothing to roll back.
        Dim myConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        myConnection.Open()
        Dim myTrans As SqlClient.SqlTransaction
        myTrans = myConnection.BeginTransaction

        Try
            Dim Retval As Boolean = False
            ' Same setting check as Add: only the exact text "True" turns on the point-system
            ' branch.
            If GetSystemConfigurationValue("MemberClubPointSystemAvailable") IsNot Nothing AndAlso GetSystemConfigurationValue("MemberClubPointSystemAvailable") <> "" Then
                If GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "True" Then
                    Retval = True
                ElseIf GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "False" Then
                    Retval = False
                End If
            Else
                Retval = False
            End If
            Dim strSQL As String
            If Retval = True Then
                ' Unlike in Add, numeric and bit values are written here as quoted literals, which
                ' SQL Server converts to the column types on assignment.
                strSQL = "UPDATE tblDefMemberTypes SET  field_name = N'" & objCustomerType.customer_type_name.Trim.Replace("'", "''") & "', " & _
                            " field_code = N'" & objCustomerType.customer_type_code.Trim.Replace("'", "''") & "', " & _
                            " discount_percentage = '" & objCustomerType.discount_percentage & "',  " & _
                            " percentage_code = '" & (objCustomerType.percentage_code.Trim).Replace("'", "''") & "',  " & _
                            " comments = N'" & objCustomerType.comments.Trim.Replace("'", "''") & "',  " & _
                            " sort_order = '" & objCustomerType.sort_order & "',  " & _
                            " default_type = '" & objCustomerType.default_type & "',  " & _
                            " EarningPointsPercentage = '" & objCustomerType.EarningPointsPercentage & "',  " & _
                            " IsActive = '" & IIf(objCustomerType.IsActive = True, 1, 0) & "',  " & _
                            " TypeCategoryID = '" & objCustomerType.TypeCategoryID & "'" & _
                            " WHERE member_type_id = " & objCustomerType.customer_type_id
                ' An id that matches no row changes nothing, and the method still goes on to log,
                ' commit and return True.
                Dim intResult As Integer = SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strSQL, Nothing, 0)

                ' Given rows are appended to the type's existing campaign members; rows already
                ' stored are not removed first.
                If Not dt Is Nothing Then
                    ' Example: passing an empty DataTable keeps all stored members and adds none.
                    ' Passing Nothing takes the Else branch and deletes them all.
                    For Each row As DataRow In dt.Rows
                        Dim strCampaignSQL As String = "INSERT INTO tblCampaignMembers (member_type_id,member_id,Date,shop_id,Creation_date,Modification_date)" & _
                                 "Values (" & objCustomerType.customer_type_id & ",@member_id,NULL,@shop_id, @creation_date, @creation_date )"

                        ' Same parameterised insert as in Add, on the same transaction, so the
                        ' update and every appended row commit together.
                        Using cmd As New SqlClient.SqlCommand(strCampaignSQL, myConnection, myTrans)
                            cmd.Parameters.AddWithValue("@member_id", row.Item(0))
                            cmd.Parameters.AddWithValue("@shop_id", row.Item(1))
                            cmd.Parameters.AddWithValue("@creation_date", System.DateTime.Now)
                            cmd.ExecuteNonQuery()
                        End Using

                    Next
                Else
                    ' With no DataTable passed, every campaign member of this type is removed.
                    Dim strCampaignSQL As String = "DELETE from tblCampaignMembers where member_type_id = " & objCustomerType.customer_type_id & ""

                    ' The delete runs on myTrans, so a later logging failure restores these rows
                    ' as well.
                    SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strCampaignSQL, Nothing, 0)

                End If
            Else
                ' Point system off: only the base columns change and tblCampaignMembers is left
                ' untouched.
                strSQL = "UPDATE tblDefMemberTypes SET  field_name = N'" & objCustomerType.customer_type_name.Trim.Replace("'", "''") & "', " & _
                            " field_code = N'" & objCustomerType.customer_type_code.Trim.Replace("'", "''") & "', " & _
                            " discount_percentage = '" & objCustomerType.discount_percentage & "',  " & _
                            " percentage_code = '" & (objCustomerType.percentage_code.Trim).Replace("'", "''") & "',  " & _
                            " comments = N'" & objCustomerType.comments.Trim.Replace("'", "''") & "',  " & _
                            " sort_order = '" & objCustomerType.sort_order & "',  " & _
                            " default_type = '" & objCustomerType.default_type & "',  " & _
                            " EarningPointsPercentage = '" & objCustomerType.EarningPointsPercentage & "'" & _
                            " WHERE member_type_id = " & objCustomerType.customer_type_id
                ' In this branch dt is ignored entirely, whether it is Nothing or not.
                Dim intResult As Integer = SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strSQL, Nothing, 0)
            End If


            objCustomerType.ActivityLog.SQLType = "UPDATE"
            objCustomerType.ActivityLog.TableName = "tblDefMemberTypes"
            ' strSQL is the UPDATE that ran. The campaign inserts or delete are not in the SQL
            ' log.
            objCustomerType.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCustomerType.ActivityLog, myTrans)
            objCustomerType.ActivityLog.FormAction = "Update"
            objCustomerType.ActivityLog.LogRef = objCustomerType.customer_type_id
            objCustomerType.ActivityLog.RefType = "Member Type ID"
            UtilityDAL.BuildActivityLog(objCustomerType.ActivityLog, myTrans)

            ' Commit follows the update, the campaign changes and both log writes.
            myTrans.Commit()
            Return True
        Catch sqlEx As SqlClient.SqlException
            myTrans.Rollback()
            Throw sqlEx
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            myConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes a type in one transaction. With the point system on, its campaign member rows are
    ''' removed in the same transaction.
    ''' </summary>
    Public Function Deleted(ByVal objCustomerType As Model.CustomerType) As Boolean

        ' Deleted does not call IsValidateForDelete, so the tblMemberInfo check happens only if
        ' the caller runs it first.
        Dim myConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        myConnection.Open()
        Dim myTrans As SqlClient.SqlTransaction
        myTrans = myConnection.BeginTransaction

        Try
            Dim Retval As Boolean = False

            If GetSystemConfigurationValue("MemberClubPointSystemAvailable") IsNot Nothing AndAlso GetSystemConfigurationValue("MemberClubPointSystemAvailable") <> "" Then
                If GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "True" Then
                    Retval = True
                ElseIf GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "False" Then
                    Retval = False
                End If
            Else
                Retval = False
            End If

            Dim strSQL As String

            If Retval = True Then
                ' The type row is removed first and its campaign rows second. Both run on myTrans,
                ' so either both deletes commit or neither does.
                strSQL = "DELETE FROM tblDefMemberTypes  WHERE member_type_id = " & objCustomerType.customer_type_id
                Dim intResult As Integer = SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strSQL, Nothing, 0)

                ' strSQL keeps only the type delete, so the SQL log records that statement and not
                ' this one.
                Dim strCampaignSQL As String = "DELETE From tblCampaignMembers WHERE member_type_id = " & objCustomerType.customer_type_id
                intResult = SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strCampaignSQL, Nothing, 0)

            Else
                ' With the point system off, tblCampaignMembers rows for this id are left in
                ' place.
                strSQL = "DELETE FROM tblDefMemberTypes  WHERE member_type_id = " & objCustomerType.customer_type_id
                Dim intResult As Integer = SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strSQL, Nothing, 0)

            End If

            objCustomerType.ActivityLog.SQLType = "DELETE"
            objCustomerType.ActivityLog.TableName = "tblDefMemberTypes"
            objCustomerType.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCustomerType.ActivityLog, myTrans)
            objCustomerType.ActivityLog.FormAction = "Delete"
            ' LogRef keeps the deleted id, which the object still carries.
            objCustomerType.ActivityLog.LogRef = objCustomerType.customer_type_id
            objCustomerType.ActivityLog.RefType = "Member Type ID"
            UtilityDAL.BuildActivityLog(objCustomerType.ActivityLog, myTrans)

            ' Commit only after both deletes and both log writes succeed.
            myTrans.Commit()
            Return True
        Catch sqlEx As SqlClient.SqlException
            myTrans.Rollback()
            Throw sqlEx
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            myConnection.Close()
        End Try
    End Function

#End Region

#Region "Data Transfered Object Constructors"

    ''' <summary>
    ''' The column aliases are the column names callers read from the DataTable. The point-system
    ''' branch adds [Active] and [Category Type].
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        ' da is declared outside Try so the Finally block can reach it.
        Dim da As SqlClient.SqlDataAdapter
        Try

            Dim Retval As Boolean = False
            ' Same setting check as the write methods; here it decides whether [Active] and
            ' [Category Type] appear in the result.
            If GetSystemConfigurationValue("MemberClubPointSystemAvailable") IsNot Nothing AndAlso GetSystemConfigurationValue("MemberClubPointSystemAvailable") <> "" Then
                If GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "True" Then
                    Retval = True
                ElseIf GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "False" Then
                    Retval = False
                End If
            Else
                Retval = False
            End If

            Dim strsql As String
            If Retval = True Then
                ' isNull maps a null readonly or default_type to 0, so those two columns never
                ' come back null. [Active] and [Category Type] pass through without that mapping.
                ' Rows are sorted by the aliased name.
                strsql = "SELECT     member_type_id AS [Customer Type ID], field_name AS [Customer Type Name], field_code AS [Customer Type Code]," & _
                         "discount_percentage AS [Discount Percentage], percentage_code AS [Percentage Code], comments AS Comments, " & _
                         "isNull(readonly,0) AS [Read Only], sort_order AS [Sort Order], isnull(default_type, 0) AS [Default Type], " & _
                         "EarningPointsPercentage AS [Earning Points Percentage], IsActive AS [Active], TypeCategoryID as [Category Type]  " & _
                         "FROM         tblDefMemberTypes   ORDER BY [Customer Type Name]"

            Else
                ' With the point system off, the result has ten columns and no [Active] or
                ' [Category Type], so callers must not assume those columns exist.
                strsql = "SELECT     member_type_id AS [Customer Type ID], field_name AS [Customer Type Name], field_code AS [Customer Type Code]," & _
                         "discount_percentage AS [Discount Percentage], percentage_code AS [Percentage Code], comments AS Comments, " & _
                         "isNull(readonly,0) AS [Read Only], sort_order AS [Sort Order], isnull(default_type, 0) AS [Default Type], " & _
                         "EarningPointsPercentage AS [Earning Points Percentage]  " & _
                         "FROM         tblDefMemberTypes   ORDER BY [Customer Type Name]"
            End If

            ' The adapter is built from the connection string, so Fill opens and closes its own
            ' connection.
            da = New SqlClient.SqlDataAdapter(strsql.ToString, SQLHelper.CON_STR)
            ' The DataTable is named with the text of the enum member.
            Dim dt As DataTable = New DataTable(EnumHashTableKeyConstants.HASH_SYS_GET_ALL_MEMBER_TYPE.ToString)
            da.Fill(dt)

            Return dt
        Catch sqlEx As SqlClient.SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            ' Setting da to Nothing runs after the return value is taken, so it does not affect
            ' dt.
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds one row per customer type and line item. The source of the discount depends on the
    ''' Multiple_Customer_Disc setting.
    ''' </summary>
    Public Function GetLineItemDiscount() As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            ' The whole T-SQL batch is built in one StringBuilder and sent through one Fill, so
            ' the temp table, variables and cursor all live in that single session.
            Dim strsql As New Text.StringBuilder
            ' In this mode the comments column holds per-line-item discounts instead of free text.
            If GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                ' Drops any #tblTempCType left in this session, because the CREATE below would
                ' fail if it already existed.
                strsql.AppendLine(" if exists (select * from tempdb.dbo.sysobjects o where o.xtype in ('U') and o.id = object_ID(N'tempdb..[#tblTempCType]') ) ")
                strsql.AppendLine(" Drop table #tblTempCType ")
                ' The discount text taken from comments is converted to numeric(18,2) on insert,
                ' and the column is named [Sort Oder], which is the name callers receive.
                strsql.AppendLine(" create table #tblTempCType ([Customer Type ID] int null ,[Customer Type Name] varchar(250) null,[Customer Type Code] varchar(50) null,[Line Item Id] numeric null," & _
                    "  [Discount Percentage] numeric (18,2) null,[Percentage Code] Varchar(2) null,[Read Only] varchar(50) null,[Sort Oder] numeric(10,0) null,[Default Type] bit not null,[Earning Points Percentage] numeric (18,0) null) ")
                ' The fetches below fill nine variables in the order of the cursor's select, so
                ' the select columns and the INTO list must stay aligned.
                strsql.AppendLine(" Declare @CTypeID int,@Comments varchar(250),@Disc numeric (18,2),@Cname varchar(250),@CCode varchar(50),@PCode varchar(2),@readonly Varchar(50),@sortid Numeric(10,0),@Default_type bit,@Earningpoint numeric(18,0)")
                strsql.AppendLine(" declare cType cursor for ")
                ' discount_percentage is not selected, because in this mode discounts come only
                ' from comments.
                strsql.AppendLine(" select member_Type_id,field_name,field_code, comments,percentage_code,IsNull(readonly,0), sort_order,isnull(default_type, 0),EarningPointsPercentage from tbldefmembertypes ")
                strsql.AppendLine(" open cType ")
                ' The first fetch primes the loop; @@FETCH_STATUS stays 0 while a row was fetched.
                strsql.AppendLine(" fetch next from cType into @CTypeID,@Cname,@CCode,@Comments,@PCode,@readonly,@sortid,@Default_type ,@Earningpoint ")
                strsql.AppendLine(" WHILE @@FETCH_STATUS = 0 ")
                strsql.AppendLine(" BEGIN ")
                ' Types with null or empty comments produce no rows at all in this mode.
                strsql.Append(" if not (@comments = '' or @comments is null) ")
                strsql.Append(" BEGIN ")
                strsql.AppendLine(" insert into #tblTempCType ")
                ' Each piece of comments split on '|' must read "lineItemId,discount". For
                ' example, "3,10|7,5.5" yields line item 3 at 10 and line item 7 at 5.50. A piece
                ' without a comma makes the substring length -1, and SQL Server raises an error.
                strsql.AppendLine(" Select @CTypeID,@Cname,@CCode,substring(items,1,charindex(',',items)-1),substring(items, charindex(',',items)+1,len(items) ),@PCode,@readonly,@sortid,@Default_type,@Earningpoint ")
                ' Split2 is a database function. The select reads its items column, one row per
                ' piece of @comments split on '|'.
                strsql.AppendLine(" from Split2(@comments,'|') ")
                strsql.Append(" End ")
                ' The next fetch sits after the End of the if block, so types with empty comments
                ' still advance the cursor and cannot stall the loop.
                strsql.AppendLine(" fetch next from cType into @CTypeID,@Cname,@CCode,@Comments,@PCode,@readonly,@sortid,@Default_type ,@Earningpoint ")
                strsql.AppendLine(" End ")
                ' Close and Deallocate release the cursor, so a later batch in the same session
                ' can declare the name again.
                strsql.AppendLine(" Close Ctype ")
                strsql.AppendLine(" Deallocate Ctype ")
                ' This is the only statement that returns rows, so it is the result set Fill
                ' loads.
                strsql.AppendLine(" select * from #tblTempCType order by  [Customer Type Name] ")


            Else
                ' Single-discount mode: the type's own discount_percentage is applied to every
                ' line item.
                strsql.AppendLine(" if exists (select * from tempdb.dbo.sysobjects o where o.xtype in ('U') and o.id = object_ID(N'tempdb..[#tblTempCType]') ) ")
                strsql.AppendLine(" Drop table #tblTempCType ")
                ' Only this table has the Comments column, so the two branches return different
                ' column sets.
                strsql.AppendLine(" create table #tblTempCType ([Customer Type ID] int null ,[Customer Type Name] varchar(250) null,[Customer Type Code] varchar(50) null,[Line Item Id] numeric null, " & _
 " [Discount Percentage] numeric (18,2) null,[Percentage Code] varchar(2) null,Comments Varchar(250),[Read Only] varchar(50) null,[Sort Oder] numeric(10,0) null,[Default Type] bit not null,[Earning Points Percentage] numeric (18,0) null) ")

                strsql.AppendLine(" Declare @CTypeID int,@Cname varchar(250),@CCode varchar(50),@Disc numeric (18,2),@PCode varchar(2),@Comments varchar(250),@readonly Varchar(50),@sortid Numeric(10,0),@Default_type bit,@Earningpoint numeric(18,0) ")
                strsql.AppendLine(" declare CType cursor  for")
                ' This cursor yields ten columns, including discount_percentage and comments, one
                ' more than the multi-discount cursor.
                strsql.AppendLine(" SELECT     member_type_id, field_name,field_code,discount_percentage, percentage_code,comments, isNull(readonly,0), sort_order , isnull(default_type, 0), EarningPointsPercentage from tblDefMemberTypes ")
                strsql.AppendLine(" open CType ")
                strsql.AppendLine(" fetch next from CType ")
                ' The INTO list here has @Disc fourth and @Comments sixth, matching this cursor's
                ' select rather than the other branch's.
                strsql.AppendLine(" into @CTypeID,@Cname,@CCode,@Disc,@PCode,@Comments ,@readonly,@sortid ,@Default_type,@Earningpoint ")
                strsql.AppendLine(" WHILE @@FETCH_STATUS = 0 ")
                strsql.AppendLine(" BEGIN ")
                strsql.AppendLine(" insert into #tblTempCType ")
                ' There is no join condition, so every line item gets a row for the current type.
                ' For example, 3 types and 40 line items give 120 rows.
                strsql.AppendLine(" Select @CTypeID,@Cname,@CCode,Line_Item_ID,@Disc,@PCode,@Comments ,@readonly,@sortid ,@Default_type,@Earningpoint from tbldeflineitems ")
                strsql.AppendLine(" fetch next from CType ")
                strsql.AppendLine(" into @CTypeID,@Cname,@CCode,@Disc,@PCode,@Comments ,@readonly,@sortid ,@Default_type,@Earningpoint ")
                strsql.AppendLine(" End ")
                strsql.AppendLine(" Close CType ")

                strsql.AppendLine(" deallocate CType ")
                ' Rows are sorted by type name only, so the order of line items within one type is
                ' whatever the server returns.
                strsql.AppendLine(" select * from #tblTempCType order by [Customer Type Name] ")
            End If

            ' One batch, one Fill. The DataTable's columns are those of #tblTempCType from
            ' whichever branch was built.
            da = New SqlClient.SqlDataAdapter(strsql.ToString, SQLHelper.CON_STR)
            ' The table name comes from a different enum member than the one GetAll uses.
            Dim dt As DataTable = New DataTable(EnumHashTableKeyConstants.HASH_SYS_GET_ALL_MEMBER_TYPE_LINE_ITEM_DISCOUNT.ToString)
            da.Fill(dt)

            Return dt
        Catch sqlEx As SqlClient.SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sets comments to empty on every row whose comments are not null. In Multiple_Customer_Disc
    ''' mode this clears all per-line-item discounts, which GetLineItemDiscount reads from comments.
    ''' No activity log is written for this change.
    ''' </summary>
    Public Function Deletecomments() As Boolean

        ' Even this single statement runs in its own transaction, so a failure leaves every
        ' comments value as it was.
        Dim myConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        myConnection.Open()
        Dim myTrans As SqlClient.SqlTransaction
        myTrans = myConnection.BeginTransaction

        Try
            Dim strSQL As String
            ' comments becomes an empty Unicode string rather than NULL. GetLineItemDiscount
            ' treats both the same way and produces no rows for those types.
            strSQL = "UPDATE tblDefMemberTypes SET comments = N'' where comments is not Null or comments <> '' "
            Dim intResult As Integer = SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strSQL, Nothing, 0)

            myTrans.Commit()
            ' Returns True whether or not any row changed.
            Return True
        Catch sqlEx As SqlClient.SqlException
            myTrans.Rollback()
            Throw sqlEx
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            myConnection.Close()
        End Try
    End Function

#End Region
End Class
