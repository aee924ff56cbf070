' Reads and writes account heads in tblDefAccountHeads through SqlHelper, building each statement
' as text with single quotes doubled inside the literals. IsValidateForSave and
' IsValidateForDelete report problems only by throwing, and the write methods do not repeat those
' checks, so a caller that skips them writes whatever the model holds. Add, Update and Deleted
' each open their own connection and transaction, change the row, then write an SQL log and an
' activity log through UtilityDAL on that same transaction, so the data change and its logs commit
' or roll back together. Add may also link the new head to a shop through AddShopAccount, and
' Deleted removes shop links before the head.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model

''' <summary>
''' Holds no fields; every method takes its connection string from SqlHelper.CON_STR on each call.
''' </summary>
Public Class AccountHeadDAL

#Region "Function Related to Save Account Head"
    ''' <summary>
    ''' Returns True or throws, never False: a name clash raises gstrMsgDuplicateName, and the code
    ''' is checked only when the name is free, so a head clashing on both reports the name.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objAccountHead As Model.AccountHead) As Boolean

        Dim strSQL As String
        Dim reader As SqlDataReader
        Dim readerCode As SqlDataReader
        Try
            ' The account_id <> filter leaves out the head's own row, so an update may keep its
            ' current name and code; a quote is doubled to stay inside the N'' literal, e.g.
            ' Owner's Equity becomes N'Owner''s Equity'.
            strSQL = "SELECT       field_code FROM         tblDefAccountHeads " & _
                        " WHERE field_name = N'" + objAccountHead.AccountName.Replace("'", "''") + _
                        "' AND account_id <> '" & objAccountHead.AccountID & "'"

            reader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL)
            Using (reader)
                If (Not reader.HasRows) Then
                    strSQL = "SELECT     field_code FROM         tblDefAccountHeads " & _
                           " WHERE field_code = N'" + objAccountHead.AccountCode.Replace("'", "''") + _
                           "'  AND account_id <> '" & objAccountHead.AccountID & "'"
                    readerCode = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL)
                    Using (readerCode)
                        If (readerCode.HasRows) Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    ' Always true here, because this branch runs only when the name query returned
                    ' rows.
                    If (reader.HasRows) Then
                        Throw New Exception(gstrMsgDuplicateName)
                    End If
                End If

                Return True
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    'Function is used to check  data integrity
    Public Function IsValidateForDelete(ByVal objAccountHead As AccountHead) As Boolean
        Dim strSQL As String
        Try
            ' Any transaction row for this account blocks the delete, and the message names the
            ' table holding those rows.
            strSQL = "SELECT     *   FROM tblAccountTransactions " & _
                     " WHERE account_id = '" & objAccountHead.AccountID & "'"
            Using objReader As SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL)
                If objReader.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblAccountTransactions)")
                Else
                    Return True
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True after commit; the new identity is written back into objAccountHead.AccountID,
    ''' which AddShopAccount and the activity log both read, so those steps must stay after the
    ''' insert.
    ''' </summary>
    Public Function Add(ByVal objAccountHead As Model.AccountHead) As Boolean
        Dim conNew As New SqlConnection(SqlHelper.CON_STR)
        conNew.Open()
        Dim trans As SqlTransaction = conNew.BeginTransaction
        Dim strSQL As String
        Try
            ' INSERT and SELECT SCOPE_IDENTITY() run as one batch, so ExecuteScaler returns the
            ' identity made by this insert in this scope; name, code and comments are trimmed,
            ' AccountType is not.
            strSQL = "INSERT INTO tblDefAccountHeads ( field_name, field_code, account_type, sort_order, comments) " & _
                " VALUES ( N'" & objAccountHead.AccountName.Trim.Replace("'", "''") & "', N'" & objAccountHead.AccountCode.Trim().Replace("'", "''") & _
                "', '" & Replace(objAccountHead.AccountType, "'", "''") & "', '" & _
                objAccountHead.SortOrder & "', N'" & _
                objAccountHead.Comments.Trim().Replace("'", "''") & "') " & _
                " Select SCOPE_IDENTITY()"
            objAccountHead.AccountID = CType(SqlHelper.ExecuteScaler(trans, CommandType.Text, strSQL), Int32)

            ' The shop link row is written only when the decrypted Version setting equals "1";
            ' otherwise the head is saved with no tblAccountShopBAB row.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                AddShopAccount(trans, objAccountHead)
            End If

            ' ActivityLog is filled in two stages, SQL fields for BuildSQLLog and then form fields
            ' for BuildActivityLog; both get trans, so the log rows commit or roll back with the
            ' insert.
            With objAccountHead.ActivityLog
                .SQLType = "INSERT"
                .TableName = "tblDefAccountHeads"
                .SQL = strSQL
            End With
            UtilityDAL.BuildSQLLog(objAccountHead.ActivityLog, trans)

            With objAccountHead.ActivityLog
                .FormAction = "Save"
                .LogRef = objAccountHead.AccountID
                .RefType = "Account ID"
            End With
            UtilityDAL.BuildActivityLog(objAccountHead.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            ' Rollback undoes the insert, any shop link and both log rows before the exception
            ' goes to the caller.
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            ' Runs on success and failure alike, closing the connection opened before the Try.
            conNew.Close()
        End Try
    End Function

#End Region

#Region "Function Related to Update Account Head"
    ''' <summary>
    ''' Overwrites every editable column of the row with the matching account_id, using the same
    ''' trimming and quote doubling as Add, inside its own transaction with the same two log
    ''' entries.
    ''' </summary>
    Public Function Update(ByVal objAccountHead As Model.AccountHead) As Boolean
        Dim conNew As New SqlConnection(SqlHelper.CON_STR)
        Dim nRecordEffected As Int32
        conNew.Open()
        Dim trans As SqlTransaction = conNew.BeginTransaction
        Dim strSQL As String
        Try
            strSQL = "UPDATE tblDefAccountHeads SET " & _
                    " field_name = N'" & objAccountHead.AccountName.Trim().Replace("'", "''") & "', " & _
                    " field_code = N'" & objAccountHead.AccountCode.Trim().Replace("'", "''") & "', " & _
                    " account_type = '" & Replace(objAccountHead.AccountType, "'", "''") & "',  " & _
                    " sort_order = '" & objAccountHead.SortOrder & "',  " & _
                    " comments = N'" & objAccountHead.Comments.Trim().Replace("'", "''") & "'" & _
                    " WHERE account_id = " & objAccountHead.AccountID
            nRecordEffected = SqlHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            With objAccountHead.ActivityLog
                .SQLType = "UPDATE"
                .TableName = "tblDefAccountHeads"
                .SQL = strSQL
            End With
            UtilityDAL.BuildSQLLog(objAccountHead.ActivityLog, trans)

            With objAccountHead.ActivityLog
                .FormAction = "Update"
                .LogRef = objAccountHead.AccountID
                .RefType = "Account ID"
            End With
            UtilityDAL.BuildActivityLog(objAccountHead.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            conNew.Close()
        End Try
    End Function
#End Region

#Region "Function Related to Delete Account Head"
    ''' <summary>
    ''' Removes shop links, then the head, in one transaction; with ShopID -1 every link of the
    ''' account goes, otherwise only that shop's link, but the head row is deleted in both cases.
    ''' </summary>
    Public Function Deleted(ByVal objAccountHead As Model.AccountHead) As Boolean
        Dim strSQL As String
        Dim nRecordEffected As Int32
        Dim conNew As New SqlConnection(SqlHelper.CON_STR)
        conNew.Open()
        Dim trans As SqlTransaction = conNew.BeginTransaction
        Try
            strSQL = "DELETE FROM tblAccountShopBAB " & _
                      " WHERE account_id = " & objAccountHead.AccountID
            ' Example: AccountID 12 and ShopID 5 give DELETE FROM tblAccountShopBAB WHERE
            ' account_id = 12 AND shop_id = 5; ShopID -1 leaves the shop filter off.
            If objAccountHead.ShopID <> -1 Then
                strSQL = strSQL & " AND shop_id = " & objAccountHead.ShopID
            End If
            nRecordEffected = SqlHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            ' strSQL is reassigned here, so the SQL log below records only the head DELETE, not
            ' the link DELETE.
            strSQL = "DELETE FROM tblDefAccountHeads " & _
               " WHERE account_id = " & objAccountHead.AccountID
            nRecordEffected = SqlHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)


            With objAccountHead.ActivityLog
                .SQLType = "DELETE"
                .TableName = "tblDefAccountHeads"
                .SQL = strSQL
            End With
            UtilityDAL.BuildSQLLog(objAccountHead.ActivityLog, trans)

            With objAccountHead.ActivityLog
                .FormAction = "Delete"
                .LogRef = objAccountHead.AccountID
                .RefType = "Account ID"
            End With
            UtilityDAL.BuildActivityLog(objAccountHead.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            conNew.Close()
        End Try
    End Function
#End Region


#Region "View Account"
    ''' <summary>
    ''' Returns every account head ordered by name, with columns renamed to display captions such as
    ''' [Account Name], in a table named with the text of EnumHashTableKeyConstants.AccountHead.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim sdaAccountHeads As SqlDataAdapter
        Dim dtbAccountHeads As DataTable
        Dim strSQL As String
        Try
            strSQL = "SELECT     account_id AS [Account ID], " & _
                        "field_name AS [Account Name], " & _
                        "field_code AS [Account Code], " & _
                        "account_type AS [Account Type], " & _
                         " sort_order AS [Sort Order]," & _
                        "comments AS Comments, " & _
                        "readonly AS [Read Only] " & _
                        "FROM         tblDefAccountHeads ORDER BY [Account Name]"
            sdaAccountHeads = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            dtbAccountHeads = New DataTable(EnumHashTableKeyConstants.AccountHead.ToString)
            ' Fill opens and closes the adapter's own connection, so none is managed here.
            sdaAccountHeads.Fill(dtbAccountHeads)
            Return dtbAccountHeads
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            sdaAccountHeads = Nothing
        End Try
    End Function
#End Region

#Region "Shop Account"
    ''' <summary>
    ''' Must run after Add has stored the new identity in AccountID, and on Add's transaction, so a
    ''' failed link insert also undoes the head insert.
    ''' </summary>
    Private Function AddShopAccount(ByVal trans As SqlTransaction, ByVal objAccountHead As Model.AccountHead) As Boolean
        Dim strSQL As String
        Try
            strSQL = "INSERT INTO tblAccountShopBAB(shop_id, account_id) VALUES(" & objAccountHead.ShopID & ", " & objAccountHead.AccountID & ")"
            SqlHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
