Imports Model
Imports System.Data.SqlClient
Imports Utility.Utility
''' <summary>
''' Maintains which account heads are linked to a shop through tblAccountShopBAB, and lists every
''' account head with its link state.
''' </summary>
Public Class ShopAccountsDAL

    ''' <summary>
    ''' Refuses an update when the shop already has transactions on an account that is missing from
    ''' the new selection; it returns True or throws.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objShopAccount As ShopAccounts) As Boolean
        'Validate
        Dim strAccountList As String = "0"
        For Each obj As ShopAccounts In objShopAccount.ShopAccountList()
            strAccountList += "," & obj.AccountHead.AccountID
        Next
        ' The subquery picks every account head outside the selection, and DISTINCT lists each
        ' such account with transactions once.
        Dim str As String = "SELECT DISTINCT tblAccountTransactions.shop_id AS [Shop ID], tblAccountTransactions.account_id AS [Account ID], " & _
                                " tblDefAccountHeads.field_name AS [Account Name] " & _
                                " FROM         tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
                                " WHERE Shop_ID = '" & objShopAccount.Shop.ShopID & "' AND tblAccountTransactions.account_ID IN " & _
                                " (SELECT Account_id from tblDefAccountHeads where account_id  not IN (" & strAccountList & "))"

        Try
            Using dr As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, str, Nothing)
                If dr.HasRows Then
                    Dim s As String = String.Empty
                    ' All offending account names go into one message, for example "[Cash] [Bank]
                    ' ", so the user sees every blocking account at once.
                    While dr.Read
                        s += "[" & dr("Account Name").ToString & "] "
                    End While
                    Throw New Exception("Transaction exist against some not selected account:  " & vbNewLine & s)
                End If
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Makes the shop's links match the given list in one transaction: it deletes links that were
    ''' dropped, updates the comments on links that were kept, and inserts new ones.
    ''' </summary>
    Public Function Update(ByVal objShopAccount As ShopAccounts) As Boolean

        Dim strSQL As String
        Dim cnn As New SqlClient.SqlConnection(CON_STR)
        cnn.Open()
        Dim trn As SqlClient.SqlTransaction
        trn = cnn.BeginTransaction
        Try
            ' This list holds link row ids (ShopBABID), not account ids. Items not yet saved add
            ' their id of 0, which matches the seed; for example, kept links 12 and 15 plus one
            ' new item give "0,12,15,0".
            Dim strAccountList As String = "0"
            For Each obj As ShopAccounts In objShopAccount.ShopAccountList()
                strAccountList += "," & obj.ShopBABID
            Next
            ' The delete runs before the loop, so it only sees rows that existed before this call
            ' and cannot remove the links inserted below.
            strSQL = "Delete from tblAccountShopBAB where shop_ID ='" & objShopAccount.Shop.ShopID & "' AND  Account_Shop_BAB_ID NOT IN (" & strAccountList & ") "
            ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing)

            ' One ActivityLog object is reused for every statement, so each BuildSQLLog call must
            ' come right after its fields are set and before the next statement overwrites them.
            objShopAccount.ActivityLog.SQLType = "DELETE"
            objShopAccount.ActivityLog.TableName = "tblAccountShopBAB"
            objShopAccount.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShopAccount.ActivityLog, trn)

            For Each obj As ShopAccounts In objShopAccount.ShopAccountList()
                ' A positive ShopBABID marks an existing link. Only its comments change; its
                ' account is left as it is.
                If obj.ShopBABID > 0 Then   '- update
                    strSQL = "Update tblAccountShopBAB Set " & _
                                " Comments = '" & obj.Comments.Trim.Replace("'", "''") & "' " & _
                                " WHERE Account_Shop_BAB_ID ='" & obj.ShopBABID & "'"

                    ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing)
                    objShopAccount.ActivityLog.SQLType = "UPDATE"
                    objShopAccount.ActivityLog.TableName = "tblAccountShopBAB"
                    objShopAccount.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objShopAccount.ActivityLog, trn)

                Else
                    'insert
                    strSQL = "INSERT INTO tblAccountShopBAB (shop_id, account_id, comments, budget, Account_Balance ) " & _
                            " VALUES ('" & obj.Shop.ShopID & "','" & obj.AccountHead.AccountID & "','" & obj.Comments.Trim.Replace("'", "''") & "',0, 0) "
                    ' New links start with budget and Account_Balance at zero, and the shop id
                    ' comes from each item's own Shop.
                    ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing)

                    objShopAccount.ActivityLog.SQLType = "INSERT"
                    objShopAccount.ActivityLog.TableName = "tblAccountShopBAB"
                    objShopAccount.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objShopAccount.ActivityLog, trn)
                End If
            Next
            ' A single activity entry covers the whole update, with an empty LogRef and RefType.
            objShopAccount.ActivityLog.FormAction = "Update"
            objShopAccount.ActivityLog.LogRef = ""
            objShopAccount.ActivityLog.RefType = ""
            UtilityDAL.BuildActivityLog(objShopAccount.ActivityLog, trn)
            trn.Commit()
            Return True
        Catch sqlEx As SqlException
            trn.Rollback()
            Throw sqlEx
        Catch ex As Exception
            trn.Rollback()
            Throw ex
        Finally
            cnn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Returns every account head, and [Select] is 1 where this shop has a link. The shop filter
    ''' sits inside the derived table, because filtering after the RIGHT OUTER JOIN would drop the
    ''' unlinked heads, whose link columns are NULL.
    ''' </summary>
    Public Function GetAll(ByVal objShop As Shop) As DataTable
        Dim strSQL As String = "SELECT     tblAccountShopBAB.account_shop_BAB_id AS [Account Shop BAB ID], tblAccountShopBAB.shop_id AS [Shop ID], tblDefAccountHeads.account_id," & _
                                " Convert ( bit, Case When tblAccountShopBAB.account_id Is NULL then 0 Else 1 End ) as [Select]," & _
                                " tblDefAccountHeads.field_name [Account Name] , tblAccountShopBAB.Comments," & _
                                " Convert ( bit, CASE When tblDefAccountHeads.ReadOnly='ReadOnly' Then 1 Else 0 END) as [Is ReadOnly] " & _
                                "  FROM      (Select * from    tblAccountShopBAB WHERE Shop_id = " & objShop.ShopID & ") as tblAccountShopBAB RIGHT OUTER JOIN " & _
                                "tblDefAccountHeads ON tblAccountShopBAB.account_id = tblDefAccountHeads.account_id  " & _
                                "  ORDER BY [Account Name] "

        Dim dadp As SqlDataAdapter

        Try
            dadp = New SqlDataAdapter(strSQL, CON_STR)
            Dim dt As New DataTable("GetShopAccountList")
            dadp.Fill(dt)
            Return dt
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            dadp = Nothing
        End Try
    End Function

End Class
