Imports Model
Imports Utility

''' <summary>
''' Reads and writes shop priority templates stored in tblDefShopPriorityTemplate as one row per
''' template name and shop. A template has no key of its own, so every write, delete and lookup
''' below selects its rows by template_name.
''' </summary>
Public Class ShopPriorityTemplateDAL
    ''' <summary>
    ''' Returns True as soon as the reader opens and never looks at the rows. A failure while
    ''' running the query reaches the caller through the rethrow, so the result is either True or an
    ''' exception.
    ''' </summary>
    Function IsValidateForSave(ByVal objArea As Area) As Boolean
        Dim strSQL As String
        Try
            Using dtrDataReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                Return True
            End Using

        Catch eSql As Exception
            Throw eSql
        End Try
    End Function
    ''' <summary>
    ''' Passes only when the query returns no rows. If any row comes back, the check throws with the
    ''' shared dependent-record message instead of returning False, so callers must treat an
    ''' exception as a failed check.
    ''' </summary>
    Function IsValidateForDelete(ByVal objArea As Area) As Boolean
        Try
            Dim strSQL As String = ""
            Using dtrDataReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If dtrDataReader.HasRows Then
                    Throw New Exception(Utility.gstrMsgDependentRecordExist & "")
                End If
            End Using
            Return True
        Catch eSql As Exception
            Throw eSql
        End Try
    End Function

    ''' <summary>
    ''' Replaces a whole template. It deletes every row under OldTemplateName and then inserts one
    ''' row per list item under that item's own TemplateName. The delete, the inserts and both logs
    ''' share one transaction, so a failure partway through leaves the old rows in place.
    ''' </summary>
    Public Function Add(ByVal lstPriority As List(Of ShopPriorityTemplate), ByVal OldTemplateName As String) As Boolean
        'Start database transaction
        Dim sqlConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        ' Open and BeginTransaction are outside the Try, so a failure here reaches the caller
        ' directly, with no rollback and no Finally close.
        sqlConnection.Open()
        Dim objTran As SqlClient.SqlTransaction = sqlConnection.BeginTransaction
        Try
            Dim intShopPriorityTemplateID As Integer
            Dim objShopPriorityTemplate As ShopPriorityTemplate
            ' Single quotes are doubled so a name such as Shop's becomes N'Shop''s', and the N
            ' prefix keeps non-ASCII names intact. Deleting by the old name first lets a rename
            ' plus new priorities be saved as a fresh set of rows. If no row matches, nothing is
            ' removed and the inserts still run.
            Dim strSQL As String = "DELETE FROM tblDefShopPriorityTemplate  WHERE template_name = N'" & Replace(OldTemplateName, "'", "''") & "'"
            intShopPriorityTemplateID = SQLHelper.ExecuteNonQuery(objTran, CommandType.Text, strSQL)

            ' ShopID and ShopPriority are joined unquoted as numbers. For example, name A, shop 5
            ' and priority 2 produce VALUES (N'A', 5, 2). Each row takes the item's TemplateName,
            ' so the list should carry the new name on every item.
            For Each objShopPriorityTemplate In lstPriority
                strSQL = "INSERT INTO tblDefShopPriorityTemplate (template_name, shop_id, shop_priority) " & _
                         " VALUES (N'" & Replace(objShopPriorityTemplate.TemplateName, "'", "''") & "', " & _
                         objShopPriorityTemplate.ShopID & ", " & _
                         objShopPriorityTemplate.ShopPriority & ")"
                ' The scalar returned through SQLHelper is converted and stored back on the
                ' caller's object. Convert.ToInt32 turns a null result into 0.
                objShopPriorityTemplate.ShopPriorityTemplateID = Convert.ToInt32(SQLHelper.ExecuteScaler(objTran, CommandType.Text, strSQL))

                'update log table
                objShopPriorityTemplate.ActivityLog.SQLType = "INSERT"
                objShopPriorityTemplate.ActivityLog.TableName = "tblDefShopPriorityTemplate"
                objShopPriorityTemplate.ActivityLog.SQL = strSQL
                ' Each insert gets its own SQL log entry on the same transaction, so the log rows
                ' commit or roll back together with the data.
                UtilityDAL.BuildSQLLog(objShopPriorityTemplate.ActivityLog, objTran)
            Next

            ' After the loop the variable still holds the last list item, so one activity log
            ' entry is written for the whole save from that item's log object. An empty
            ' OldTemplateName marks the action as Save; any other value marks it as Update.
            objShopPriorityTemplate.ActivityLog.FormAction = IIf(OldTemplateName = String.Empty, "Save", "Update")
            objShopPriorityTemplate.ActivityLog.LogRef = objShopPriorityTemplate.TemplateName
            objShopPriorityTemplate.ActivityLog.RefType = "Template Name"
            UtilityDAL.BuildActivityLog(objShopPriorityTemplate.ActivityLog, objTran)

            ' Commit happens only after every insert and both kinds of log have succeeded.
            objTran.Commit()
            Return True
        Catch eSqlDb As SqlClient.SqlException
            ' Both catch branches roll back the transaction and then rethrow, so the caller sees
            ' the original exception and nothing written in this call remains.
            objTran.Rollback()
            Throw eSqlDb
        Catch eOther As Exception
            objTran.Rollback()
            Throw eOther
        Finally
            ' Runs after a commit or a rollback, so the connection opened above is always closed
            ' once the Try has been entered.
            sqlConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Updates existing rows one item at a time, matching on the item's old template name and its
    ''' shop. A shop with no row under the old name matches nothing and gets no new row, unlike Add.
    ''' Every item writes both a SQL log entry and an activity log entry.
    ''' </summary>
    Public Function Update(ByVal lstPriority As List(Of ShopPriorityTemplate)) As Boolean
        'Start database transaction
        Dim sqlConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        sqlConnection.Open()
        Dim objTran As SqlClient.SqlTransaction = sqlConnection.BeginTransaction
        Try
            Dim intShopPriorityTemplateID As Integer
            For Each objShopPriorityTemplate As ShopPriorityTemplate In lstPriority

                ' Renaming happens row by row. For example, TemplateOldName T1, TemplateName T2,
                ' shop 7 and priority 3 give SET template_name = N'T2', shop_priority = 3 WHERE
                ' template_name = N'T1' and shop_id = 7.
                Dim strSQL As String = "UPDATE tblDefShopPriorityTemplate" & _
                                        " SET " & _
                                        " template_name = N'" & Replace(objShopPriorityTemplate.TemplateName, "'", "''") & "', " & _
                                        " shop_priority = " & objShopPriorityTemplate.ShopPriority & _
                    " WHERE template_name = N'" & Replace(objShopPriorityTemplate.TemplateOldName, "'", "''") & "'" & _
                    " and shop_id = " & objShopPriorityTemplate.ShopID & _
                                        ""
                ' The affected-row count is not checked, so an item that matches no row passes
                ' silently and is still logged.
                SQLHelper.ExecuteNonQuery(objTran, CommandType.Text, strSQL)

                'update log table
                objShopPriorityTemplate.ActivityLog.SQLType = "UPDATE"
                objShopPriorityTemplate.ActivityLog.TableName = "tblDefShopPriorityTemplate"
                objShopPriorityTemplate.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objShopPriorityTemplate.ActivityLog, objTran)

                ' FormAction is always Update here, whether or not the name changed.
                objShopPriorityTemplate.ActivityLog.FormAction = "Update"
                objShopPriorityTemplate.ActivityLog.LogRef = objShopPriorityTemplate.TemplateName
                objShopPriorityTemplate.ActivityLog.RefType = "Template Name"
                UtilityDAL.BuildActivityLog(objShopPriorityTemplate.ActivityLog, objTran)
            Next
            objTran.Commit()
            Return True
        Catch eSqlDb As SqlClient.SqlException
            objTran.Rollback()
            Throw eSqlDb
        Catch eOther As Exception
            objTran.Rollback()
            Throw eOther
        Finally
            sqlConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Removes every row of the template in a single statement, matched by TemplateName, then
    ''' writes one SQL log entry and one activity log entry inside the same transaction.
    ''' </summary>
    Public Function Deleted(ByVal objShopPriorityTemplate As ShopPriorityTemplate) As Boolean
        'Start database transaction
        Dim sqlConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        sqlConnection.Open()
        Dim objTran As SqlClient.SqlTransaction = sqlConnection.BeginTransaction
        Try
            Dim intShopPriorityTemplateID As Integer = 0
            Dim strSQL As String = "DELETE FROM tblDefShopPriorityTemplate  WHERE template_name = N'" & Replace(objShopPriorityTemplate.TemplateName, "'", "''") & "'"
            ' The number of deleted rows is not checked, so deleting a name with no rows still
            ' commits and logs a Delete.
            intShopPriorityTemplateID = SQLHelper.ExecuteNonQuery(objTran, CommandType.Text, strSQL)

            'updating log table
            objShopPriorityTemplate.ActivityLog.SQLType = "DELETE"
            objShopPriorityTemplate.ActivityLog.TableName = "tblDefShopPriorityTemplate"
            objShopPriorityTemplate.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShopPriorityTemplate.ActivityLog, objTran)

            objShopPriorityTemplate.ActivityLog.FormAction = "Delete"
            objShopPriorityTemplate.ActivityLog.LogRef = objShopPriorityTemplate.TemplateName
            objShopPriorityTemplate.ActivityLog.RefType = "Template Name"
            UtilityDAL.BuildActivityLog(objShopPriorityTemplate.ActivityLog, objTran)
            objTran.Commit()
            Return True
        Catch eSqlDb As SqlClient.SqlException
            objTran.Rollback()
            Throw eSqlDb
        Catch eOther As Exception
            objTran.Rollback()
            Throw eOther
        Finally
            sqlConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns each template name once, sorted, in a column aliased for display. The query text is
    ''' fixed and does not change with strCondition.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim daShopPriorityTemplate As SqlClient.SqlDataAdapter
        Try
            Dim dtbShopPriorityTemplate As New DataTable
            Dim strSQL As String = "SELECT DISTINCT template_name AS [Template Name] " & _
                                    " FROM tblDefShopPriorityTemplate ORDER BY template_name"
            daShopPriorityTemplate = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' Because the adapter was built from a connection string, Fill opens and closes its
            ' own connection.
            daShopPriorityTemplate.Fill(dtbShopPriorityTemplate)
            Return dtbShopPriorityTemplate
        Catch eSqlDb As SqlClient.SqlException
            Throw eSqlDb
        Catch eOther As Exception
            Throw eOther
        Finally
            daShopPriorityTemplate = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the shop grid for the template editor, covering only shops in the Sales Shop and
    ''' Packing Shop groups. When blnIsTemplateSelected is True, it returns the shops already in the
    ''' named template with their priorities, followed by the remaining shops at priority 0. When it
    ''' is False, it returns every shop with an empty name and priority 0. A group type of 2 limits
    ''' shops to the security group of intUserId; 1 and any other value show all shops.
    ''' </summary>
    Public Function GetExistingTemplates(ByVal intGroupType As Integer, ByVal strTemplateName As String, ByVal intUserId As Integer, ByVal blnIsTemplateSelected As Boolean) As DataTable
        Dim daShopPriorityTemplate As SqlClient.SqlDataAdapter
        Try
            Dim dtbShopPriorityTemplate As New DataTable
            Dim strSQL As String
            ' Escaped once here because the name is placed into the SQL text several times below.
            strTemplateName = Replace(strTemplateName, "'", "''")
            If blnIsTemplateSelected = True Then
                If intGroupType = 1 Then
                    ' The WHERE filter on template_name discards the LEFT JOIN's unmatched rows,
                    ' so the first SELECT returns only shops that have a row in this template. The
                    ' second SELECT adds the other shops with id 0, the requested name and
                    ' priority 0. For example, with shops A, B and C where only B has priority 2,
                    ' the result is B at 2 and A and C at 0, ordered by sort_order and then
                    ' shop_code. Column names come from the first SELECT.
                    strSQL = "SELECT  tblDefShopPriorityTemplate.shop_priority_template_id, tblDefShopPriorityTemplate.template_name AS Name, " & _
                              "tblDefShops.shop_id, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS [Shop Name], " & _
                                "ISNULL(tblDefShopPriorityTemplate.shop_priority, 0) AS Priority, tblDefShops.sort_order , tblDefShops.shop_code FROM  tblDefShops LEFT OUTER JOIN tblDefShopPriorityTemplate ON " & _
                                "tblDefShops.shop_id = tblDefShopPriorityTemplate.shop_id INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id WHERE " & _
                                "(tblDefShopGroups.field_name IN ('Sales Shop', " & _
                                "'Packing Shop')) AND (tblDefShopPriorityTemplate.template_name = N'" & strTemplateName & "')" & _
                                " Union All " & _
                                "SELECT 0 AS shop_priority_template_id, N'" & strTemplateName & "' AS template_name, tblDefShops.shop_id, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name, 0 AS shop_priority, tblDefShops.sort_order, tblDefShops.shop_code " & _
                                "FROM  tblDefShops INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                                " WHERE (tblDefShops.shop_id NOT IN (SELECT shop_id From tblDefShopPriorityTemplate" & _
                                " WHERE (template_name = N'" & strTemplateName & "'))) AND (tblDefShopGroups.field_name IN" & _
                                " ('Sales Shop', 'Packing Shop')) ORDER BY tblDefShops.sort_order, tblDefShops.shop_code "
                ElseIf intGroupType = 2 Then
                    ' Same two-part union as the first branch, with both halves joined to
                    ' tblSecurityGroupShops on the group of intUserId. The user id is written as a
                    ' quoted literal. The = subquery fails if that user id matches more than one
                    ' TblSecurityUser row.
                    strSQL = " SELECT     tblDefShopPriorityTemplate.shop_priority_template_id, tblDefShopPriorityTemplate.template_name AS Name, " & _
                             " tblDefShops.shop_id,  " & _
                             "            '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS [Shop Name], " & _
                             "ISNULL(tblDefShopPriorityTemplate.shop_priority, 0) AS Priority, " & _
                             "                tblDefShops.sort_order , tblDefShops.shop_code FROM         tblDefShops LEFT OUTER JOIN " & _
                             "                    tblDefShopPriorityTemplate ON tblDefShops.shop_id = tblDefShopPriorityTemplate.shop_id INNER JOIN  " & _
                             "                    tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN  " & _
                             "                    tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id WHERE     (tblDefShopGroups.field_name IN ('Sales Shop', " & _
                             "                    'Packing Shop')) AND (tblDefShopPriorityTemplate.template_name = N'" & strTemplateName & "') AND  " & _
                             "                    (tblSecurityGroupShops.Group_Id = " & _
                             "                        (SELECT     TblSecurityUser.group_id  " & _
                             "        From TblSecurityUser  " & _
                             "         WHERE      User_id = '" & intUserId & "'))" & _
                      " Union All" & _
                             " SELECT     0 AS shop_priority_template_id, N'" & strTemplateName & "' AS Name, tblDefShops.shop_id, " & _
                             "            '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS [Shop Name], 0 AS Priority, tblDefShops.sort_order, tblDefShops.shop_code FROM         tblDefShops INNER JOIN " & _
                             "                    tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN " & _
                             "                    tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id WHERE     (tblDefShops.shop_id NOT IN " & _
                             "                        (SELECT     shop_id  " & _
                             "         From tblDefShopPriorityTemplate " & _
                             "        WHERE      (template_name = N'" & strTemplateName & "'))) AND (tblDefShopGroups.field_name IN ('Sales Shop', " & _
                             "                    'Packing Shop')) AND  " & _
                             "                    (tblSecurityGroupShops.Group_Id = " & _
                             "                        (SELECT     TblSecurityUser.group_id " & _
                             "        From TblSecurityUser " & _
                             "         WHERE      User_id = '" & intUserId & "')) ORDER BY tblDefShops.sort_order, tblDefShops.shop_code"

                Else
                    ' Identical to the group type 1 query, so any group type other than 1 or 2
                    ' behaves like type 1.
                    strSQL = "SELECT  tblDefShopPriorityTemplate.shop_priority_template_id, tblDefShopPriorityTemplate.template_name AS Name, " & _
                            "tblDefShops.shop_id, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS [Shop Name], " & _
                                "ISNULL(tblDefShopPriorityTemplate.shop_priority, 0) AS Priority, tblDefShops.sort_order , tblDefShops.shop_code FROM  tblDefShops LEFT OUTER JOIN tblDefShopPriorityTemplate ON " & _
                                "tblDefShops.shop_id = tblDefShopPriorityTemplate.shop_id INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id WHERE " & _
                                "(tblDefShopGroups.field_name IN ('Sales Shop', " & _
                                "'Packing Shop')) AND (tblDefShopPriorityTemplate.template_name = N'" & strTemplateName & "')" & _
                                " Union All " & _
                                "SELECT 0 AS shop_priority_template_id, N'" & strTemplateName & "' AS template_name, tblDefShops.shop_id, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name, 0 AS shop_priority, tblDefShops.sort_order, tblDefShops.shop_code " & _
                                "FROM  tblDefShops INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                                " WHERE (tblDefShops.shop_id NOT IN (SELECT shop_id From tblDefShopPriorityTemplate" & _
                                " WHERE (template_name = N'" & strTemplateName & "'))) AND (tblDefShopGroups.field_name IN" & _
                                " ('Sales Shop', 'Packing Shop')) ORDER BY tblDefShops.sort_order, tblDefShops.shop_code "
                End If
            Else
                ' No template rows are read in this branch. These queries return only four
                ' columns, with no sort_order or shop_code, compared with seven when a template is
                ' selected.
                If intGroupType = 1 Then
                    strSQL = "SELECT 0 AS shop_priority_template_id, '' AS Name, tblDefShops.shop_id," & _
                                " '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS [Shop Name]," & _
                                " 0 AS Priority FROM tblDefShops INNER JOIN tblDefShopGroups ON" & _
                                " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id WHERE" & _
                                " (tblDefShopGroups.field_name IN ('Sales Shop', 'Packing Shop')) ORDER BY tblDefShops.sort_order, tblDefShops.shop_code"
                ElseIf intGroupType = 2 Then
                    ' Limits shops to those whose security group is the group of intUserId,
                    ' through tblSecurityGroup, with the same single-row rule on the subquery.
                    strSQL = " SELECT     0 AS shop_priority_template_id, '' AS Name, tblDefShops.shop_id, " & _
                            "'(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS [Shop Name], " & _
                            "         0 AS Priority " & _
                            "  FROM         tblDefShops INNER JOIN " & _
                            "                   tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN " & _
                            "                   tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id INNER JOIN " & _
                            "                   tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID" & _
                            " WHERE     (tblSecurityGroup.GROUP_ID = " & _
                            "                    (SELECT     TblSecurityUser.group_id  " & _
                            "        From TblSecurityUser  " & _
                            "         WHERE      User_id = '" & intUserId & "')and tblDefShopGroups.field_name IN ('Sales Shop', 'Packing Shop'))" & _
                            " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name"
                Else

                    ' The shop label column is named Shop here rather than Shop Name, so code that
                    ' reads columns by name gets a different header in this case.
                    strSQL = "SELECT 0 AS shop_priority_template_id, '' AS Name, tblDefShops.shop_id," & _
                              " '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS Shop," & _
                              " 0 AS Priority FROM tblDefShops INNER JOIN tblDefShopGroups ON" & _
                              " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id WHERE" & _
                              " (tblDefShopGroups.field_name IN ('Sales Shop', 'Packing Shop')) ORDER BY tblDefShops.sort_order, tblDefShops.shop_code"
                End If
            End If
            ' The adapter creates its own connection from the connection string, and Fill opens
            ' and closes it.
            daShopPriorityTemplate = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            daShopPriorityTemplate.Fill(dtbShopPriorityTemplate)
            Return dtbShopPriorityTemplate
        Catch eOther As Exception
            Throw eOther
        Finally
            daShopPriorityTemplate = Nothing
        End Try
    End Function

End Class
