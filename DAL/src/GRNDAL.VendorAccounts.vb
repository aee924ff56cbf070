' Records vendor purchases in the shop accounting tables inside a caller's SqlTransaction. Saving
' inserts a negative amount into tblAccountTransactions and then moves the shop's Vendor Purchase
' running balance in tblAccountShopBAB. Updating first reverses the balance by the previously
' stored amount and reapplies the new one, then rewrites the transaction row. Logged writes reuse
' objSI.ActivityLog, overwriting its SQLType, TableName and SQL just before BuildSQLLog. Text
' values are embedded in concatenated SQL through EscapeSqlText.
Imports Model
Imports Utility
Imports System.Data.SqlClient
Partial Public Class GRNDAL

    Public Function SaveVendorAccounts(ByVal objSI As SupplierInvoice, ByVal trans As SqlTransaction, ByVal TransID As Integer) As Boolean
        ' Stays False if the config value is missing or unconvertible, because that exception is
        ' swallowed; False selects the insert without account_record_id.
        Dim blnversion As Boolean = False
        Try
            blnversion = Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("DataLogEntery"))
        Catch ex As Exception
        End Try
        Try
            Dim dt As DataView
            ' Account ID comes from the first cached account-heads row whose Account Code is
            ' 'Vendor Purchase'; dt(0) fails when nothing matches, and the Catch rethrows it.
            dt = Utility.Utility.GetFilterDataFromDataTable(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.AccountHeadsTable.ToString), "[Account Code] = 'Vendor Purchase'", "")
            Dim strSql As String
            If blnversion = False Then
                ' The amount is stored negated, so a total_amount of 250 is written as -250;
                ' MaintainShopAcc relies on this sign when reversing the row. Dates use a 12-hour
                ' clock with an AM/PM marker.
                strSql = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, Transaction_Entity, Entity_id, Comments,credit_for,transaction_time,pos_code) " & _
                                                  "values ('" & EscapeSqlText(objSI.shop_id) & "','" & EscapeSqlText(dt(0)("Account ID")) & "', '" & Format(objSI.invoice_date, "yyyy/MM/dd hh:m:ss tt") & "','" & objSI.total_amount * -1 & "','Vendor Purchase','" & TransID & "','Payment made to vendor for purchase','Vendor Cash Purchase','" & Format(objSI.invoice_date, "yyyy/MM/dd hh:m:ss tt") & "' ,'" & EscapeSqlText(objSI.pos_code) & "') "
            Else
                ' With data logging on, the record id is supplied explicitly from
                ' DALReports.GetMaxID for this table, column and shop, evaluated inside trans.
                strSql = "insert into tblAccountTransactions (account_record_id, shop_id, account_id, transaction_date, amount, Transaction_Entity, Entity_id, Comments,credit_for,transaction_time,pos_code) " & _
                                    "values (" & New DALReports().GetMaxID("tblAccountTransactions", "account_record_id", objSI.shop_id, trans) & " ,  '" & EscapeSqlText(objSI.shop_id) & "','" & EscapeSqlText(dt(0)("Account ID")) & "', '" & Format(objSI.invoice_date, "yyyy/MM/dd hh:m:ss tt") & "','" & objSI.total_amount * -1 & "','Vendor Purchase','" & TransID & "','Payment made to vendor for purchase','Vendor Cash Purchase','" & Format(objSI.invoice_date, "yyyy/MM/dd hh:m:ss tt") & "' ,'" & EscapeSqlText(objSI.pos_code) & "') "

            End If

            SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql, Nothing)
            ' ActivityLog is shared by every logged statement on objSI, so its fields are set
            ' right after each statement and before BuildSQLLog.
            objSI.ActivityLog.SQLType = "INSERT"
            objSI.ActivityLog.TableName = "tblAccountTransactions"
            objSI.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            ' UpdateAccShopBAB swallows its own errors, so a failed balance update yields False
            ' here rather than an exception.
            Return UpdateAccShopBAB(objSI, trans)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. ab'c becomes
    ''' ab''c; Nothing becomes an empty string through Convert.ToString.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
    ''' <summary>
    ''' Adds the negated invoice_amount to the shop's Vendor Purchase balance, e.g. an invoice of
    ''' 250 lowers Accumulative_balance by 250. The account is resolved by field_name inside the
    ''' statement, not from the cached table. Any error returns False and leaves rollback to the
    ''' caller.
    ''' </summary>
    Private Function UpdateAccShopBAB(ByVal objSI As SupplierInvoice, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSql As String
            strSql = "Update tblAccountShopBAB set  " & _
                " Accumulative_balance = Accumulative_balance + " & objSI.invoice_amount * -1 & " " & _
                " where shop_id ='" & EscapeSqlText(objSI.shop_id) & "'" & _
                " and Account_id = (select account_id from tblDefAccountHeads where field_name ='Vendor Purchase')"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing)
            objSI.ActivityLog.SQLType = "UPDATE"
            objSI.ActivityLog.TableName = "tblAccountShopBAB"
            objSI.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function UpdateVendorAccounts(ByVal objSI As SupplierInvoice, ByVal trans As SqlTransaction) As Boolean
        Try
            ' Runs before the row rewrite, so the reversal reads the old amount still stored in
            ' tblAccountTransactions; in Update mode it also applies the new invoice amount to the
            ' balance.
            MaintainShopAcc(objSI, trans, "Update")
            Dim dt As DataView
            dt = Utility.Utility.GetFilterDataFromDataTable(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.AccountHeadsTable.ToString), "[Account Code] = 'Vendor Purchase'", "")
            Dim strSql As String
            ' Rows are matched by Supp_Account_id as entity_id plus the 'Vendor Cash Purchase'
            ' tag, so every matching row for the shop gets the same negated invoice_amount.
            strSql = "update tblAccountTransactions set  " & _
           "transaction_date= '" & Format(objSI.invoice_date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
           " amount= '" & objSI.invoice_amount * -1 & "', " & _
           " comments = " & "'Payment made to vendor for purchase'," & _
           "transaction_time='" & Format(objSI.invoice_date, "yyyy/MM/dd hh:mm:ss tt") & "', account_id='" & EscapeSqlText(dt(0)("Account ID")) & "' " & _
           " where entity_id='" & EscapeSqlText(objSI.Supp_Account_id) & "' and  " & _
           " credit_for = 'Vendor Cash Purchase' " & _
           " and shop_id ='" & EscapeSqlText(objSI.shop_id) & "'"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing)
            objSI.ActivityLog.SQLType = "UPDATE"
            objSI.ActivityLog.TableName = "tblAccountTransactions"
            objSI.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

            Return True
        Catch ex As Exception
            ' Exceptions rethrown by MaintainShopAcc also end here, so callers see only False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reverses the balance effect of a purchase's stored transaction row, then deletes that row or
    ''' reapplies the current invoice amount, depending on Mode. Example: a stored -250 and a new
    ''' invoice_amount of 300 first add 250 back, then subtract 300, a net change of -50.
    ''' </summary>
    Public Sub MaintainShopAcc(ByVal objSI As SupplierInvoice, ByVal trans As SqlTransaction, Optional ByVal Mode As String = "Update")
        Try
            Dim strSql As String
            strSql = "select supp_account_id from tblSupplierAccounts where transaction_id = @transaction_id and transaction_type = @transaction_type"

            Dim iSupplierAccountID As Integer
            ' A Nothing batch_type is sent as an empty string; a lookup that yields 0 skips the
            ' reversal entirely.
            iSupplierAccountID = CInt(Val(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql, New SqlParameter() {New SqlParameter("@transaction_id", Convert.ToString(objSI.invoice_id)), New SqlParameter("@transaction_type", If(objSI.batch_type, ""))})))
            Dim dtDataTable As DataTable
            If iSupplierAccountID <> 0 Then

                strSql = "select account_record_id ,Account_id , amount   from tblAccountTransactions " & _
                          " where shop_id = @shop_id" & _
                            " and Entity_id ='" & iSupplierAccountID & "'" & _
                            " and Transaction_Entity = 'Vendor Purchase'"

                ' This read opens its own connection from SQLHelper.CON_STR instead of using
                ' trans.
                Dim da As New SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
                da.SelectCommand.Parameters.AddWithValue("@shop_id", Convert.ToString(objSI.shop_id))
                dtDataTable = New DataTable
                da.Fill(dtDataTable)

                ' Only the first matching row is reversed and, in Delete mode, deleted.
                If dtDataTable.Rows.Count <> 0 Then
                    ' Subtracting the stored negative amount adds it back to the balance; this
                    ' statement is not logged.
                    strSql = "Update tblAccountShopBAB set  " & _
                " Accumulative_balance = Accumulative_balance - " & dtDataTable.Rows(0)("amount") & " " & _
                " where shop_id ='" & EscapeSqlText(objSI.shop_id) & "'" & _
                " and Account_id ='" & EscapeSqlText(dtDataTable.Rows(0)("Account_id")) & "'"
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing)
                    If Mode = "Delete" Then
                        strSql = "delete from tblAccountTransactions where Account_record_id ='" & EscapeSqlText(dtDataTable.Rows(0)("account_record_id")) & "'" & _
                                   " and  Shop_id ='" & EscapeSqlText(objSI.shop_id) & "'"
                        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing)
                        objSI.ActivityLog.TableName = "tblAccountTransactions"
                        objSI.ActivityLog.SQLType = "DELETE"
                        objSI.ActivityLog.SQL = strSql
                        UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
                    End If

                End If

            End If
            ' Runs even when no earlier row was found; Modes other than "Update" leave the balance
            ' with only the reversal applied.
            If Mode = "Update" Then
                UpdateAccShopBAB(objSI, trans)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
