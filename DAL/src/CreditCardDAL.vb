Imports System.Data.SqlClient
Imports Utility.clsSQLDBUtility
Imports Utility.Utility
Public Class CreditCardDAL
    ''' <summary>
    ''' Returns True when no other card row shares the name or the code, and throws otherwise, so it
    ''' never returns False. Rows with the card's own credit_card_id are excluded, so saving an
    ''' edited card under its unchanged name or code does not count as a duplicate.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objCreditCard As Model.CreditCard) As Boolean


        Try


            ' Single quotes are doubled before the name is embedded, so a name like O'Neil becomes
            ' N'O''Neil' in the query. The N prefix keeps Unicode characters in the comparison.
            Dim strSQL As String = "SELECT     credit_card_id AS [Credit Card ID], field_name AS [Credit Card Name], field_code AS [Credit Card Code], sort_order AS [Sort Order], " & _
                                    " comments AS Comments, readonly AS [Read Only]" & _
                                    "FROM         tblDefCreditCards " & _
                                    " WHERE field_name = N'" & objCreditCard.CreditCardName.Replace("'", "''") & "' AND credit_card_id <> '" & objCreditCard.CreditCardID & "'"

            Using drCreditCardName As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                ' The code is only checked when the name is free. A card that clashes on both name
                ' and code therefore reports only the duplicate-name message.
                If Not drCreditCardName.HasRows Then
                    strSQL = "SELECT     credit_card_id AS [Credit Card ID], field_name AS [Credit Card Name], field_code AS [Credit Card Code], sort_order AS [Sort Order], " & _
                                       " comments AS Comments, readonly AS [Read Only]" & _
                                       "FROM         tblDefCreditCards " & _
                                       " WHERE field_code = N'" & objCreditCard.CreditCardCode.Replace("'", "''") & "'  AND credit_card_id <> '" & objCreditCard.CreditCardID & "'"
                    Using drCreditCardCode As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                        If drCreditCardCode.HasRows Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    Throw New Exception(gstrMsgDuplicateName)
                End If


            End Using
            Return True

        Catch ex As Exception
            ' The Using blocks have already disposed any open reader by the time the exception
            ' reaches this rethrow.
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Checks tblSales first and tblDefShopCreditCards second, and stops at the first table that
    ''' still references this card's ID. The thrown message names that table so the user can see
    ''' what blocks the delete; True means neither table has a row.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objCreditCard As Model.CreditCard) As Boolean


        Try
            'Delete validate into tblSales 
            Dim strSQL As String = "SELECT     *  " & _
                              " FROM         tblSales " & _
                              " WHERE credit_card_id = '" & objCreditCard.CreditCardID & "'"

            Using drDependentID As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)

                If drDependentID.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblSales)")
                End If
            End Using

            strSQL = "SELECT     *  " & _
                          " FROM         tblDefShopCreditCards " & _
                          " WHERE credit_card_id = '" & objCreditCard.CreditCardID & "'"


            Using drDependentID As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)

                If drDependentID.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefShopCreditCards)")
                End If
            End Using

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Opens its own connection and transaction, so the insert and both log writes either commit
    ''' together or are all rolled back.
    ''' </summary>
    Public Function Add(ByVal objCreditCard As Model.CreditCard) As Boolean

        Dim sqlTran As SqlTransaction
        Dim objsqlConn As New SqlConnection(SQLHelper.CON_STR)
        objsqlConn.Open()
        sqlTran = objsqlConn.BeginTransaction
        Try


            ' Name, code and comments are trimmed and quote-escaped. The readonly column gets the
            ' text "ReadOnly" whenever ISReadonly is not Nothing, and an empty string otherwise.
            ' Select Scope_Identity() in the same batch returns the identity value generated by
            ' this insert.
            Dim strSQL As String = "INSERT INTO TblDefCreditCards ( field_name, field_code, sort_order, comments, readonly) " & _
                    " VALUES ( N'" & objCreditCard.CreditCardName.Trim.Replace("'", "''") & "', N'" & objCreditCard.CreditCardCode.Trim.Replace("'", "''") & "', '" & objCreditCard.SortOrder & "', N'" & objCreditCard.Comments.Trim().Replace("'", "''") & "', '" & IIf(objCreditCard.ISReadonly IsNot Nothing, "ReadOnly", "") & "') " & _
                    " Select Scope_Identity()"


            ' The new ID is written back onto the model, so the caller sees it and LogRef below
            ' can use it.
            objCreditCard.CreditCardID = Convert.ToInt32((SQLHelper.ExecuteScaler(sqlTran, CommandType.Text, strSQL)))
            objCreditCard.ActivityLog.SQLType = "INSERT"
            objCreditCard.ActivityLog.TableName = "TblDefCreditCards"
            objCreditCard.ActivityLog.SQL = strSQL
            ' SQLType, TableName and SQL must be set before this call, and FormAction, LogRef and
            ' RefType before BuildActivityLog. Both calls receive sqlTran, so the log rows belong
            ' to the same transaction as the insert.
            UtilityDAL.BuildSQLLog(objCreditCard.ActivityLog, sqlTran)
            objCreditCard.ActivityLog.FormAction = "Save"
            objCreditCard.ActivityLog.LogRef = CStr(objCreditCard.CreditCardID)
            objCreditCard.ActivityLog.RefType = "Credit Card ID"
            UtilityDAL.BuildActivityLog(objCreditCard.ActivityLog, sqlTran)

            sqlTran.Commit()
            Return True

        Catch SqlExcep As SqlException
            ' The rollback runs before rethrowing. The Finally block then closes the connection on
            ' both the success and the failure paths.
            sqlTran.Rollback()
            Throw SqlExcep
        Catch ex As Exception
            sqlTran.Rollback()
            Throw ex
        Finally
            objsqlConn.Close()
        End Try


    End Function

    ''' <summary>
    ''' Rewrites every editable column of the row matched by CreditCardID, using the same trimming,
    ''' escaping and readonly rule as Add. It logs inside the same transaction.
    ''' </summary>
    Public Function Update(ByVal objCreditCard As Model.CreditCard) As Boolean

        Dim sqlTran As SqlTransaction
        Dim objsqlConn As New SqlConnection(SQLHelper.CON_STR)
        objsqlConn.Open()
        sqlTran = objsqlConn.BeginTransaction
        Try

            Dim strSQL As String = "UPDATE TblDefCreditCards SET " & _
                                    " field_name = N'" & objCreditCard.CreditCardName.Trim.Replace("'", "''") & "', " & _
                                    " field_code = N'" & objCreditCard.CreditCardCode.Trim.Replace("'", "''") & "', " & _
                                    " sort_order = '" & objCreditCard.SortOrder & "',  " & _
                                    " comments = N'" & objCreditCard.Comments.Trim().Replace("'", "''") & "',  " & _
                                    " readonly = '" & IIf(objCreditCard.ISReadonly IsNot Nothing, "ReadOnly", "") & "' " & _
                                    " WHERE credit_card_id = " & objCreditCard.CreditCardID

            SQLHelper.ExecuteNonQuery(sqlTran, CommandType.Text, strSQL)
            objCreditCard.ActivityLog.SQLType = "UPDATE"
            objCreditCard.ActivityLog.TableName = "TblDefCreditCards"
            objCreditCard.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCreditCard.ActivityLog, sqlTran)
            objCreditCard.ActivityLog.FormAction = "Update"
            objCreditCard.ActivityLog.LogRef = CStr(objCreditCard.CreditCardID)
            objCreditCard.ActivityLog.RefType = "Credit Card ID"
            UtilityDAL.BuildActivityLog(objCreditCard.ActivityLog, sqlTran)
            sqlTran.Commit()
            Return True


        Catch SqlExcep As SqlException
            sqlTran.Rollback()
            Throw SqlExcep
        Catch ex As Exception
            sqlTran.Rollback()
            Throw ex
        Finally
            objsqlConn.Close()
        End Try


    End Function
    ''' <summary>
    ''' Deletes without checking dependents itself; IsValidateForDelete holds that check. The delete
    ''' and both log entries share one transaction.
    ''' </summary>
    Public Function Deleted(ByVal objCreditCard As Model.CreditCard) As Boolean

        Dim objsqlConn As New SqlConnection(SQLHelper.CON_STR)
        objsqlConn.Open()
        Dim sqlTran As SqlTransaction = objsqlConn.BeginTransaction
        Try

            Dim strSQL As String = "DELETE FROM TblDefCreditCards " & _
                                    " WHERE credit_card_id = " & objCreditCard.CreditCardID

            SQLHelper.ExecuteNonQuery(sqlTran, CommandType.Text, strSQL)
            objCreditCard.ActivityLog.SQLType = "DELETE"
            objCreditCard.ActivityLog.TableName = "TblDefCreditCards"
            objCreditCard.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objCreditCard.ActivityLog, sqlTran)
            objCreditCard.ActivityLog.FormAction = "Delete"
            objCreditCard.ActivityLog.LogRef = CStr(objCreditCard.CreditCardID)
            objCreditCard.ActivityLog.RefType = "Credit Card ID"
            UtilityDAL.BuildActivityLog(objCreditCard.ActivityLog, sqlTran)
            sqlTran.Commit()
            Return True


        Catch SqlExcep As SqlException
            sqlTran.Rollback()
            Throw SqlExcep
        Catch ex As Exception
            sqlTran.Rollback()
            Throw ex
        Finally
            objsqlConn.Close()
        End Try


    End Function
    ''' <summary>
    ''' An empty or blank strCondition, or the value "0", returns all cards. Any other value is
    ''' treated as a shop ID, and only cards linked to that shop through tblDefShopCreditCards are
    ''' returned. Both branches sort by sort order, then name.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable

        Dim adpObj As SqlDataAdapter
        Try


            Dim strSQL As String
            ' Or evaluates both sides, so strCondition.Trim runs even when the value is "0"; a
            ' Nothing argument would fail on Trim.
            If strCondition = "0" Or strCondition.Trim = "" Then
                strSQL = "SELECT     credit_card_id AS [Credit Card ID], field_name AS [Credit Card Name], field_code AS [Credit Card Code], sort_order AS [Sort Order], " & _
                               " comments AS Comments, readonly AS [Read Only] FROM         tblDefCreditCards " & _
                               " ORDER BY [Sort Order], [Credit Card Name]"
            Else
                strSQL = "SELECT     a.credit_card_id AS [Credit Card ID], field_name AS [Credit Card Name], field_code AS [Credit Card Code], a.sort_order AS [Sort Order], " & _
                                " a.comments AS Comments, a.readonly AS [Read Only] FROM         tblDefCreditCards as a INNER JOIN tblDefShopCreditCards  as b on  a.Credit_card_id = b.Credit_card_id  WHERE b.Shop_id = @ShopID ORDER BY [Sort Order], [Credit Card Name]"
            End If
            adpObj = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The parameter is added in both branches. In the all-cards query the text contains no
            ' @ShopID, so the value is simply not referenced.
            adpObj.SelectCommand.Parameters.AddWithValue("@ShopID", strCondition)

            ' The table is named after the CreditCards enum member, so callers can identify it by
            ' that key.
            Dim dtbl As DataTable = New DataTable(EnumHashTableKeyConstants.CreditCards.ToString)

            adpObj.Fill(dtbl)
            Return dtbl

        Catch sqlExcp As SqlException
            Throw sqlExcp
        Catch ex As Exception
            Throw ex
        Finally
            adpObj = Nothing

        End Try
    End Function

End Class
