' Records, removes and computes shop account closings in tblDefShopOpenBalance. Add and Deleted
' each open their own connection and one transaction. That transaction covers the row change, the
' SQL and activity logs and, when the decrypted integrated_with_gl setting equals "1", the
' matching GL entry, so a failure rolls all of it back. GetShopClosingBalance proposes a closing
' balance from the last closing balance, the period's account transactions and, if enabled,
' customer receipts net of payments, minus credit-type amounts; the period starts at the last
' closing date found through ShopAccountTransactionDAL and ends at the requested date. GetAll
' lists one shop's closings for display.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Model
Public Class ShopAccountClosingDAL

    ''' <summary>
    ''' Inserts the closing, fills objShopOpeningBalance.ShopOpenBalanceID with the new identity,
    ''' and returns True only after the commit; any failure is rethrown after rolling back.
    ''' </summary>
    Public Function Add(ByVal objShopOpeningBalance As ShopOpeningBalance) As Boolean
        Dim SQL As String
        Dim cn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        ' Every command below runs on tnx, so the insert, both logs and the GL entry commit or
        ' roll back together.
        Dim tnx As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim objIntegrationDAL As IntegrationDAL
        Try
            ' The batch inserts the closing and then selects the identity generated in its scope, and
            ' ExecuteScaler returns that value as the new ShopOpenBalanceID.
            SQL = "INSERT INTO tblDefShopOpenBalance " & _
            "(Dated, closing_balance, shop_id, cash_difference, Comments,  Frenchise_Closing_PayableTo_HO, transaction_time) " & _
            " VALUES ('" & objShopOpeningBalance.Dated & "', " & _
                        "" & objShopOpeningBalance.ClosingBalance & ", " & _
                        "" & objShopOpeningBalance.ShopID & ", " & _
                        "" & objShopOpeningBalance.CashDifference & ", " & _
                        "@Comments, " & _
                        "" & objShopOpeningBalance.FranchiseClosingPayableToHO & ", " & _
                        "'" & objShopOpeningBalance.TransactionTime & "') SELECT SCOPE_IDENTITY()"

            ' Comments is the only parameterized value, and If substitutes an empty string when
            ' Comments is Nothing so the parameter always carries a value.
            Dim arrParams As SqlParameter() = New SqlParameter() {New SqlParameter("@Comments", If(objShopOpeningBalance.Comments, ""))}

            objShopOpeningBalance.ShopOpenBalanceID = Convert.ToInt32(SQLHelper.ExecuteScaler(tnx, CommandType.Text, SQL, arrParams))

            ' The logged SQL is the command text as built, so it holds the @Comments placeholder
            ' rather than the comment itself.
            objShopOpeningBalance.ActivityLog.SQLType = "INSERT"
            objShopOpeningBalance.ActivityLog.TableName = "tblDefShopOpenBalance"
            objShopOpeningBalance.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objShopOpeningBalance.ActivityLog, tnx)

            objShopOpeningBalance.ActivityLog.FormAction = "Save"
            UtilityDAL.BuildActivityLog(objShopOpeningBalance.ActivityLog, tnx)

            objIntegrationDAL = New DAL.IntegrationDAL
            ' A False result from funGLShopClosingEntry is turned into an exception so the Catch
            ' below rolls back the insert and both logs.
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                If objIntegrationDAL.funGLShopClosingEntry(tnx, objShopOpeningBalance.ShopID) = False Then
                    Throw New Exception("Transaction Failed")
                End If
            End If
            tnx.Commit()
            Return True


        Catch ex As SqlException
            tnx.Rollback()
            Throw ex
        Catch ex As Exception
            tnx.Rollback()
            Throw ex
        Finally
            ' Finally closes the connection on success and failure alike, after Commit or Rollback
            ' has run.
            cn.Close()
        End Try

    End Function

    Public Function Update(ByVal objShopOpeningBalance As ShopOpeningBalance) As Boolean

    End Function

    ''' <summary>
    ''' Removes the shop's latest closing, the row with the greatest transaction_time, and returns
    ''' True after the commit. When GL integration is on and funDelGLShopClosing returns False, it
    ''' rolls back and Exit Function returns False without deleting; Finally still closes the
    ''' connection.
    ''' </summary>
    Public Function Deleted(ByVal objShopOpeningBalance As ShopOpeningBalance) As Boolean
        Dim cn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Dim tnx As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim objIntegrationDAL As New IntegrationDAL
        Try
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                If objIntegrationDAL.funDelGLShopClosing(tnx) = False Then
                    tnx.Rollback()
                    Exit Function
                End If
            End If
            ' The inner query picks the shop's row with the latest transaction_time, and the outer
            ' shop_id test keeps the delete to that shop. If two rows share that time, the =
            ' comparison receives more than one value and SQL Server raises an error, which the
            ' SqlException handler rolls back and rethrows.
            Dim SQL As String = "DELETE FROM TblDefShopOpenBalance " & _
            " WHERE shop_open_balance_id = (SELECT shop_open_balance_id " & _
            "FROM TblDefShopOpenBalance " & _
            " WHERE shop_id = " & objShopOpeningBalance.ShopID & _
            " AND transaction_time = (SELECT MAX(transaction_time) " & _
            "FROM TblDefShopOpenBalance " & _
            " WHERE shop_id = " & objShopOpeningBalance.ShopID & ")) " & _
            " AND shop_id = " & objShopOpeningBalance.ShopID

            SQLHelper.ExecuteNonQuery(tnx, CommandType.Text, SQL, Nothing, 0)

            objShopOpeningBalance.ActivityLog.SQLType = "DELETE"
            objShopOpeningBalance.ActivityLog.TableName = "TblDefShopOpenBalance"
            objShopOpeningBalance.ActivityLog.SQL = SQL

            UtilityDAL.BuildSQLLog(objShopOpeningBalance.ActivityLog, tnx)
            ' FormAction is set after BuildSQLLog and before BuildActivityLog, the same order Add
            ' uses.
            objShopOpeningBalance.ActivityLog.FormAction = "Delete"
            UtilityDAL.BuildActivityLog(objShopOpeningBalance.ActivityLog, tnx)

            tnx.Commit()
            Return True

        Catch ex As SqlException
            tnx.Rollback()
            Throw ex
        Catch ex As Exception
            tnx.Rollback()
            Throw ex
        Finally
            cn.Close()
        End Try

    End Function

    ''' <summary>
    ''' strCondition must hold a shop id, because CInt converts it for the WHERE clause; the default
    ''' empty string or any non-numeric text throws before the query runs. Rows come newest Dated
    ''' first, with ties in ascending id order, under display column headers.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim SQL As String
        Dim da As SqlDataAdapter
        Dim dt As DataTable
        Try
            SQL = "SELECT shop_open_balance_id [Closing ID], Dated [Closing Date], " & _
            "frenchise_closing_payableTo_Ho [Franchise Balance], closing_balance [Closing Balance], " & _
            " Cash_Difference [Cash Difference], comments [Comments] " & _
            " FROM TblDefShopOpenBalance " & _
            " WHERE shop_id = " & CInt(strCondition) & _
            " ORDER BY Dated desc, shop_open_balance_id"

            ' Given a connection string, the adapter opens and closes its own connection during
            ' Fill, outside any transaction.
            da = New SqlDataAdapter(SQL, SQLHelper.CON_STR)
            ' The table is named after the SHOP_OPENING_BALANCE enum key.
            dt = New DataTable(Utility.Utility.EnumHashTableKeyConstants.SHOP_OPENING_BALANCE.ToString)
            da.Fill(dt)
            Return dt
        Catch exSQL As SqlClient.SqlException
            Throw exSQL
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    Public Function OpeningPayableToHO() As Double
        Return 0
    End Function

    ''' <summary>
    ''' Sums amounts where isCreditSales IS NULL in tblAccountTransactions from the last closing up
    ''' to dtNewClosingDate. Without a previous closing it sums everything up to the new date, or
    ''' all of the shop's rows when no date is given. With a previous closing it returns -1000001
    ''' when no new date is passed and -1000002 when the new date is not later than the last
    ''' closing.
    ''' </summary>
    Public Function GetTotalTransactionValue(ByVal ShopId As Integer, ByVal dtNewClosingDate As Date) As Double
        Dim objShopAccountTrans As New DAL.ShopAccountTransactionDAL
        ' The last closing is looked up with Nothing as the date argument and the "Shift Type"
        ' setting.
        Dim lastClosing As Date = objShopAccountTrans.GetLastClosingDate(ShopId, Nothing, Utility.Utility.GetSystemConfigurationValue("Shift Type"))
        Dim dblTotalTransaction As Double
        Dim strsql As String
        Try
            ' Comparing a Date with Nothing tests against Date.MinValue, so this branch is taken
            ' when no previous closing date came back.
            If lastClosing = Nothing Then
                If dtNewClosingDate = Nothing Then
                    strsql = "SELECT sum(b.amount) AS Amount " & _
                             " FROM tblAccountTransactions b " & _
                             " WHERE b.shop_id = " & ShopId & _
                             " AND (isCreditSales IS NULL) " & _
                             " GROUP BY shop_id "
                Else
                    strsql = "SELECT sum(b.amount) AS Amount " & _
                        " FROM tblAccountTransactions b " & _
                        " WHERE b.shop_id = " & ShopId & _
                        " AND (isCreditSales IS NULL)" & _
                        " AND b.transaction_date <= '" & dtNewClosingDate & "' " & _
                        " GROUP BY shop_id "
                End If
                dblTotalTransaction = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strsql, Nothing))
            Else
                If dtNewClosingDate <> Nothing Then
                    If lastClosing < dtNewClosingDate Then
                        ' The lower bound is exclusive and the upper bound inclusive. With a last
                        ' closing at 10:00 and a new date of 18:00, an entry at 10:00 is left to
                        ' the earlier period and one at 18:00 is counted.
                        strsql = "SELECT sum(b.amount) AS Amount " & _
                           " FROM tblAccountTransactions b " & _
                           " WHERE b.shop_id = " & ShopId & _
                           " AND (isCreditSales IS NULL) " & _
                           " AND b.transaction_date > '" & lastClosing & "'" & _
                           " AND b.transaction_date <= '" & dtNewClosingDate & "' " & _
                           " GROUP BY shop_id "
                        dblTotalTransaction = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strsql, Nothing))
                    Else
                        Return -1000002
                    End If

                Else
                    Return -1000001
                End If
            End If
            Return dblTotalTransaction

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns customer receipts minus customer payments in tblMemberReceipts between the last
    ''' closing (exclusive) and dtNewClosingDate (inclusive); receipts of 400 and payments of 150
    ''' give 250. It returns 0 when there is no previous closing or no new date, and it does not
    ''' check that the new date is later.
    ''' </summary>
    Public Function GetCustomerBalance(ByVal ShopId As Integer, ByVal dtNewClosingDate As Date) As Double
        Dim strShiftType As String = Utility.Utility.GetSystemConfigurationValue("Shift_Type")
        Dim dblTotalTransaction As Double
        Dim strsql As String
        Dim numTotalReceipts As Double
        Dim numTotalPayments As Double
        Try
            Dim objShopAccountTrans As New DAL.ShopAccountTransactionDAL
            Dim lastClosing As Date = objShopAccountTrans.GetLastClosingDate(ShopId, Nothing, strShiftType)
            If lastClosing <> Nothing Then
                If dtNewClosingDate <> Nothing Then
                    ' IsNull turns an empty period's sum into 0, and an aggregate without GROUP BY
                    ' always yields one row.
                    strsql = "SELECT IsNull(SUM(amount), 0) AS total_receipts " & _
                    "From tblMemberReceipts " & _
                    "WHERE  (transaction_type = 'CustReceipt') AND shop_id = " & ShopId & " " & _
                    "AND (transaction_time  > '" & lastClosing & "') " & _
                    "and transaction_time <='" & dtNewClosingDate & "' "

                    numTotalReceipts = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strsql, Nothing))

                    strsql = "SELECT IsNull(SUM(amount), 0) AS total_payments " & _
                    "From tblMemberReceipts " & _
                    "WHERE  (transaction_type = 'CustPayment') AND shop_id = " & ShopId & " " & _
                     " AND (transaction_time  > '" & lastClosing & "') " & _
                     "and transaction_time <='" & dtNewClosingDate & "' "

                    numTotalPayments = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strsql, Nothing))

                    dblTotalTransaction = numTotalReceipts - numTotalPayments

                    Return dblTotalTransaction
                Else
                    Return 0
                End If
            ElseIf lastClosing = Nothing Then
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sums amounts whose account head field_name is Credit Card, plus Bank Cheque when the shift
    ''' type is "Day". The period logic and the -1000001 and -1000002 returns follow
    ''' GetTotalTransactionValue, except that dtNewClosingDate is passed to GetLastClosingDate here.
    ''' </summary>
    Public Function GetTotalCreditValue(ByVal ShopId As Integer, ByVal dtNewClosingDate As Date) As Double
        Dim strShiftType As String = Utility.Utility.GetSystemConfigurationValue("Shift Type")
        Dim dblTotalCreditSales As Double
        Dim strsql As String
        Try
            Dim objShopAccountTrans As New DAL.ShopAccountTransactionDAL
            Dim lastClosing As Date = objShopAccountTrans.GetLastClosingDate(ShopId, dtNewClosingDate, strShiftType)
            If lastClosing = Nothing Then
                If dtNewClosingDate <> Nothing Then
                    strsql = "SELECT sum(b.amount) AS Amount  FROM tblAccountTransactions b " & _
                    " Where b.shop_id = " & ShopId & " and b.account_id  in " & _
                    " (select account_id from tblDefAccountHeads " & _
                    " where field_name in " & _
                    IIf(strShiftType = "Day", "('Credit Card','Bank Cheque')", "('Credit Card')") & ") " & _
                    " And b.transaction_date <= '" & dtNewClosingDate & "' " & _
                    " group by shop_id "
                Else
                    strsql = "SELECT sum(b.amount) AS Amount  FROM tblAccountTransactions b " & _
                    " Where b.shop_id = " & ShopId & " and b.account_id  in " & _
                    " (select account_id from tblDefAccountHeads " & _
                    " where field_name in " & _
                    IIf(strShiftType = "Day", "('Credit Card','Bank Cheque')", "('Credit Card')") & ") " & _
                    " group by shop_id "
                End If
                dblTotalCreditSales = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strsql, Nothing))
            ElseIf lastClosing <> Nothing Then
                If dtNewClosingDate <> Nothing Then
                    If lastClosing < dtNewClosingDate Then
                        strsql = "SELECT sum(b.amount) AS Amount  FROM tblAccountTransactions b " & _
                        " Where b.shop_id = " & ShopId & " and b.account_id  in " & _
                        " (select account_id from tblDefAccountHeads " & _
                        " where field_name in " & _
                        IIf(strShiftType = "Day", "('Credit Card','Bank Cheque')", "('Credit Card')") & ") " & _
                        " And b.transaction_date > '" & lastClosing & "'" & _
                        " and b.transaction_date <= '" & dtNewClosingDate & "' " & _
                        " group by shop_id "
                        dblTotalCreditSales = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strsql, Nothing))
                    Else
                        Return -1000002
                    End If
                Else
                    Return -1000001
                End If
            End If
            Return dblTotalCreditSales
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a proposed closing as last closing balance + transactions + customer balance -
    ''' credit, so 500 + 1200 + 100 - 300 gives 1500. IsValidToCloseAccount is set to True only
    ''' where that balance is computed.
    ''' </summary>
    Public Function GetShopClosingBalance(ByVal ShopId As Integer, ByVal dtNewClosingDate As Date) As ShopOpeningBalance
        Dim strShiftType As String = Utility.Utility.GetSystemConfigurationValue("Shift Type")
        Dim CustBalance, TotalTransaction, LastClosingBalance, TotalCredit As Double
        Dim objShopOpeningBalance As New ShopOpeningBalance
        Dim objShopAccountTrans As New DAL.ShopAccountTransactionDAL
        ' This closing date and a cutoff chosen by shift type decide the branch: a "Day" shift
        ' compares against today's date, any other against the current time.
        Dim lastClosing As Date = objShopAccountTrans.GetLastClosingDate(ShopId, dtNewClosingDate, strShiftType)
        Dim strSql As String
        Dim FirstDate As Date



        Try
            If lastClosing <> Nothing Then
                ' The new date must fall after the last closing and not beyond the cutoff. When
                ' the last closing itself lies beyond the cutoff, the unfilled object is returned
                ' early; any other date falls through and returns it without a balance set here.
                If dtNewClosingDate > lastClosing And _
                dtNewClosingDate <= IIf(strShiftType = "Day", Date.Now.Date, Date.Now) Then
                    TotalTransaction = GetTotalTransactionValue(ShopId, dtNewClosingDate)
                    ' An empty IsEnableCustomerModule setting counts as 0 and skips the customer
                    ' balance; otherwise the setting's text is converted to Boolean.
                    If IIf(Utility.Utility.GetSystemConfigurationValue("IsEnableCustomerModule") = "", 0, Utility.Utility.GetSystemConfigurationValue("IsEnableCustomerModule")) Then
                        CustBalance = GetCustomerBalance(ShopId, dtNewClosingDate)
                    End If
                    TotalCredit = GetTotalCreditValue(ShopId, dtNewClosingDate)
                    ' The last closing balance is fetched only when TotalCredit is neither
                    ' -1000001 nor -1000002; otherwise LastClosingBalance stays 0 while the sum
                    ' below still subtracts TotalCredit.
                    If TotalCredit <> -1000001 And _
                    TotalCredit <> -1000002 Then
                        Dim objLastClosingTrans As New DAL.ShopAccountTransactionDAL
                        LastClosingBalance = objLastClosingTrans.GetLastClosingBalance(ShopId, dtNewClosingDate).ClosingBalance
                    End If
                    objShopOpeningBalance.ClosingBalance = LastClosingBalance + TotalTransaction + CustBalance - TotalCredit
                    objShopOpeningBalance.IsValidToCloseAccount = True

                ElseIf lastClosing > IIf(strShiftType = "Day", Date.Now.Date, Date.Now) Then
                    Return objShopOpeningBalance
                End If
            ElseIf lastClosing = Nothing Then
                ' With no previous closing, the shop's earliest transaction date decides whether a
                ' first closing can be computed.
                strSql = "SELECT min(b.transaction_date) AS StartingDate " & _
                " FROM tblAccountTransactions b " & _
                " Where b.shop_id = " & ShopId & _
                " group by shop_id "

                FirstDate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, Nothing)

                ' Exit Function returns Nothing when no first date was read, when the requested
                ' date precedes it, or when the requested date lies beyond the cutoff.
                If FirstDate = Nothing Then
                    Exit Function
                ElseIf FirstDate > dtNewClosingDate Then
                    Exit Function
                ElseIf IIf(strShiftType = "Day", Date.Now.Date, Date.Now) < dtNewClosingDate Then
                    Exit Function
                Else
                    TotalTransaction = GetTotalTransactionValue(ShopId, dtNewClosingDate)
                    If IIf(Utility.Utility.GetSystemConfigurationValue("IsEnableCustomerModule") = "", 0, Utility.Utility.GetSystemConfigurationValue("IsEnableCustomerModule")) Then
                        CustBalance = GetCustomerBalance(ShopId, dtNewClosingDate)
                    End If
                    TotalCredit = GetTotalCreditValue(ShopId, dtNewClosingDate)
                    If TotalCredit <> -1000001 And _
                    TotalCredit <> -1000002 Then
                        Dim objLastClosingTrans As New DAL.ShopAccountTransactionDAL
                        ' Here the last closing balance is requested with Nothing as the date, and
                        ' the balance and validity are set only inside this credit check.
                        LastClosingBalance = objLastClosingTrans.GetLastClosingBalance(ShopId, Nothing).ClosingBalance
                        objShopOpeningBalance.ClosingBalance = LastClosingBalance + (TotalTransaction - TotalCredit) + CustBalance
                        objShopOpeningBalance.IsValidToCloseAccount = True
                    End If
                End If
            End If
            Return objShopOpeningBalance
        Catch ex As Exception
        End Try
    End Function

End Class
