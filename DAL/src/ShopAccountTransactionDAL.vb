' Reads and writes shop account transactions in tblAccountTransactions, and finds a shop's last
' closing point in tblDefShopOpenBalance. Add, Update and Deleted each open their own connection
' and transaction. Each runs its data statement, then writes an SQL log and an activity log
' through UtilityDAL on that same transaction before committing, so a failure at any step rolls
' back all three writes. GetCashTransDetails combines the read side: it asks GetLastClosingBalance
' and GetLastClosingDate for the last close, then lists the shop's transactions made after it. The
' other lookups each run one query on a new connection built from SQLHelper.CON_STR.
Imports System.Data.SqlClient
Imports Model
Public Class ShopAccountTransactionDAL

    ''' <summary>
    ''' Returns True only when the record has no sale, ERF or entity link. ISNULL turns a NULL link
    ''' column into 0, so NULL counts as unlinked. Row 0 is read directly, so an id with no matching
    ''' row raises an exception instead of returning True or False.
    ''' </summary>
    Public Function IsValidForDeletion(ByVal intAccountRecordId As Integer) As Boolean
        Try
            Dim strSQL As String = "SELECT ISNULL(sale_id, 0) AS [Sale ID], ISNULL(erf_id, 0) AS [ERF ID],  ISNULL(entity_id, 0) AS [Entity ID] " & _
                                    "FROM tblAccountTransactions WHERE account_record_id = " & intAccountRecordId

            Dim objSQLDataAdapter As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim objTempDataTable As New DataTable() ' This table will hold the return values

            objSQLDataAdapter.Fill(objTempDataTable)

            'Comments time: All transactions should be foreign key linked. This it should not have any non-zero foreign key value. If any, return false
            If objTempDataTable.Rows(0)("Sale ID") <> 0 Or objTempDataTable.Rows(0)("ERF ID") <> 0 Or objTempDataTable.Rows(0)("Entity ID") <> 0 Then
                ' Example: sale_id 0, erf_id 12 and entity_id NULL read as 0, 12 and 0, so the
                ' record is linked and the method returns False.
                Return False
            End If
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts the transaction, stores the new identity on the object as AccountRecordID and logs
    ''' the insert, all inside one transaction on a connection this method opens. It returns True
    ''' after the commit; otherwise it rolls back and rethrows. Single quotes in Comments, PosCode
    ''' and CreditFor are doubled, so a value such as O'Neil stays inside its string literal. The
    ''' connection is opened before the Try, so a failed Open propagates with no rollback attempt.
    ''' </summary>
    Public Function Add(ByVal objShopAccountTransaction As ShopAccountTransaction) As Boolean
        Dim sqlCon As New SqlConnection(SQLHelper.CON_STR)
        sqlCon.Open()
        Dim objSqlTransaction As SqlTransaction = sqlCon.BeginTransaction
        Try
            Dim strSQL As String
            Dim dated As DateTime
            'Bug fix:0000806
            Dim transactiondate As DateTime
            transactiondate = objShopAccountTransaction.TransactionDate
            ' GetLastClosingDate runs its query on its own connection, outside this transaction.
            dated = GetLastClosingDate(objShopAccountTransaction.ShopID, Nothing, Utility.Utility.GetSystemConfigurationValue("Shift Type")) 'Last Closing Date

            ' The insert and the identity read go in one batch, so the scalar that comes back is
            ' this insert's own identity (SCOPE_IDENTITY). Dates are written in the invariant
            ' 24-hour form, so 14:05:09 stays 14:05:09.
            strSQL = "INSERT INTO tblAccountTransactions(shop_id, account_id, amount, transaction_date, comments,  transaction_time, pos_code, credit_for) " & _
                               " VALUES(" & objShopAccountTransaction.ShopID & ", " & _
                               objShopAccountTransaction.AccountID & ", " & _
                               objShopAccountTransaction.Amount & ", '" & _
                               objShopAccountTransaction.TransactionDate.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', N'" & _
                               Replace(objShopAccountTransaction.Comments, "'", "''") & "', '" & _
                               objShopAccountTransaction.TransactionTime.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', '" & _
                               Replace(objShopAccountTransaction.PosCode, "'", "''") & "', '" & _
                               Replace(objShopAccountTransaction.CreditFor, "'", "''") & _
                               "') " & _
                               "SELECT SCOPE_IDENTITY()"

            ' SCOPE_IDENTITY returns a decimal, and Convert.ToInt32 turns it into the integer key.
            ' The activity log later uses this key as LogRef.
            objShopAccountTransaction.AccountRecordID = Convert.ToInt32(SQLHelper.ExecuteScaler(objSqlTransaction, CommandType.Text, strSQL, Nothing))


            'build activity log
            objShopAccountTransaction.ActivityLog.SQLType = "INSERT"
            ' The log fields are filled in two stages on one ActivityLog object. SQLType,
            ' TableName and SQL are set before BuildSQLLog. FormAction, LogRef and RefType are set
            ' before BuildActivityLog.
            objShopAccountTransaction.ActivityLog.TableName = "TblAccountTransactions"
            objShopAccountTransaction.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShopAccountTransaction.ActivityLog, objSqlTransaction)

            objShopAccountTransaction.ActivityLog.FormAction = "Save"
            objShopAccountTransaction.ActivityLog.LogRef = objShopAccountTransaction.AccountRecordID
            objShopAccountTransaction.ActivityLog.RefType = "Account Record ID"
            UtilityDAL.BuildActivityLog(objShopAccountTransaction.ActivityLog, objSqlTransaction)
            ' The commit comes only after both log writes, so the new row and its two log entries
            ' are kept or dropped together.
            objSqlTransaction.Commit()
            Return True

        Catch ex1 As SqlException
            objSqlTransaction.Rollback()
            Throw ex1
        Catch ex As Exception
            objSqlTransaction.Rollback()
            Throw ex
        Finally
            ' Finally closes the connection on both the success path and the rollback path.
            sqlCon.Close()
        End Try

    End Function

    ''' <summary>
    ''' Rewrites the account, amount, dates, comments and POS code of the one record matched by both
    ''' account_record_id and shop_id, then logs the change and commits in the same way as Add.
    ''' credit_for is always written as an empty string, whatever the object's CreditFor holds.
    ''' </summary>
    Public Function Update(ByVal objShopAccountTransaction As ShopAccountTransaction) As Boolean
        Dim sqlCon As New SqlConnection(SQLHelper.CON_STR)
        sqlCon.Open()
        Dim objSqlTransaction As SqlTransaction = sqlCon.BeginTransaction
        Try
            Dim strSQL As String

            Dim dated As DateTime
            'Bug fix 806
            Dim transactiondate As DateTime
            transactiondate = objShopAccountTransaction.TransactionDate

            dated = GetLastClosingDate(objShopAccountTransaction.ShopID, Nothing, Utility.Utility.GetSystemConfigurationValue("Shift Type")) 'Last Closing Date

            strSQL = " UPDATE tblAccountTransactions SET  Account_id = " & objShopAccountTransaction.AccountID & ", " & _
                    " amount = " & objShopAccountTransaction.Amount & ", " & _
                    " transaction_date = '" & objShopAccountTransaction.TransactionDate.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', " & _
                    " comments = N'" & Replace(objShopAccountTransaction.Comments, "'", "''") & "' ," & _
                    " transaction_time = '" & objShopAccountTransaction.TransactionTime.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', " & _
                    " pos_code = '" & Replace(objShopAccountTransaction.PosCode, "'", "''") & "', " & _
                    " credit_for = '" & "" & _
                    "' WHERE account_record_id = " & objShopAccountTransaction.AccountRecordID & _
                " AND shop_id = " & objShopAccountTransaction.ShopID

            SQLHelper.ExecuteNonQuery(objSqlTransaction, CommandType.Text, strSQL, Nothing, 0L)
            'build activity log
            objShopAccountTransaction.ActivityLog.SQLType = "UPDATE"
            objShopAccountTransaction.ActivityLog.TableName = "TblAccountTransactions"
            objShopAccountTransaction.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShopAccountTransaction.ActivityLog, objSqlTransaction)

            ' FormAction "Update" separates this entry from Add's "Save" and Deleted's "Delete" in
            ' the activity log.
            objShopAccountTransaction.ActivityLog.FormAction = "Update"
            objShopAccountTransaction.ActivityLog.LogRef = objShopAccountTransaction.AccountRecordID
            objShopAccountTransaction.ActivityLog.RefType = "Account Record ID"
            UtilityDAL.BuildActivityLog(objShopAccountTransaction.ActivityLog, objSqlTransaction)
            objSqlTransaction.Commit()
            Return True

        Catch ex1 As SqlException
            objSqlTransaction.Rollback()
            Throw ex1
        Catch ex As Exception
            objSqlTransaction.Rollback()
            Throw ex
        Finally
            sqlCon.Close()
        End Try

    End Function

    ''' <summary>
    ''' Deletes by account_record_id alone, with no shop_id filter, unlike Update. It then logs the
    ''' delete under the same transaction. The link check in IsValidForDeletion is separate and is
    ''' not run here.
    ''' </summary>
    Public Function Deleted(ByVal objShopAccountTransaction As ShopAccountTransaction) As Boolean
        Dim sqlCon As New SqlConnection(SQLHelper.CON_STR)
        sqlCon.Open()
        Dim sqlTrans As SqlTransaction = sqlCon.BeginTransaction

        Try
            Dim strSQL As String
            strSQL = "DELETE FROM TblAccountTransactions  WHERE Account_Record_Id = " & objShopAccountTransaction.AccountRecordID
            SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0L)


            'build activity log
            objShopAccountTransaction.ActivityLog.SQLType = "DELETE"
            objShopAccountTransaction.ActivityLog.TableName = "TblAccountTransactions"
            objShopAccountTransaction.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShopAccountTransaction.ActivityLog, sqlTrans)

            objShopAccountTransaction.ActivityLog.FormAction = "Delete"
            objShopAccountTransaction.ActivityLog.LogRef = objShopAccountTransaction.AccountRecordID
            objShopAccountTransaction.ActivityLog.RefType = "Account Record ID"
            UtilityDAL.BuildActivityLog(objShopAccountTransaction.ActivityLog, sqlTrans)
            sqlTrans.Commit()
            Return True

        Catch ex1 As SqlException
            sqlTrans.Rollback()
            Throw ex1
        Catch ex As Exception
            sqlTrans.Rollback()
            Throw ex
        Finally
            sqlCon.Close()
        End Try

    End Function

    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim objSQLDataAdapter As SqlDataAdapter
        Try
            Dim strSQL As String = ""
            objSQLDataAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The returned table is named with the text of the tbldefAccountTransactions enum
            ' member, as given by ToString.
            Dim objTempDataTable As New DataTable(Utility.Utility.EnumHashTableKeyConstants.tbldefAccountTransactions.ToString()) ' This table will hold the return values

            objSQLDataAdapter.Fill(objTempDataTable)
            Return objTempDataTable

        Catch SqlDbEx As SqlException
            Throw SqlDbEx
        Catch ex As Exception
            Throw ex
        Finally
            objSQLDataAdapter = Nothing
        End Try
    End Function


    'Finds the date of last transactions between given periods
    Public Function GetLastClosingDate(ByVal ShopID As Integer, ByVal dtSourceDate As Date, ByVal ShiftType As String) As Date
        Dim fromDate As DateTime
        Dim strSQL As String
        ' Comparing with Nothing compares with the default Date value, 01/01/0001 00:00. Passing
        ' Nothing therefore selects the second query: the latest transaction_time among the shop's
        ' closed rows (closing_balance not null). For example, closes at 10:00 and 18:00 return
        ' the 18:00 one. A real date selects the first query, which returns the latest
        ' open-balance time strictly before that date. The date is embedded in its default string
        ' form, which follows the current culture.
        If DateTime.Compare(dtSourceDate, Nothing) <> 0 Then
            strSQL = "SELECT transaction_time as closing_date FROM tblDefShopOpenBalance " & _
            " WHERE transaction_time <'" & dtSourceDate & "' " & _
            " AND shop_id ='" & ShopID & "' Order by transaction_time desc"
        Else
            strSQL = " SELECT MAX(transaction_time) as Closing_Date FROM tblDefShopOpenBalance " & _
                " WHERE shop_id = '" & ShopID & "' AND " & _
                " closing_balance IS NOT NULL " & _
                " GROUP BY shop_id"
        End If
        fromDate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
        ' If the scalar converts to the default date, the configured BUSINESS_START_DATE is
        ' returned in its place.
        If DateTime.Compare(fromDate, Nothing) = 0 Then
            Return Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE")
        End If
        If IsDBNull(fromDate) Then
            Return Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE")
        Else
            Return fromDate
        End If
    End Function

    ' Dated as a parameter is for non-customer accounts and the date for customer transactions
    Public Function GetLastClosingBalance(ByVal ShopID As Integer, ByVal dtSourceDate As Date) As ShopOpeningBalance
        Dim dtResults As New DataTable
        Dim sqlAdapter As SqlDataAdapter
        Dim objShopOpeningBalance As New ShopOpeningBalance
        Dim strSQL As String
        ' With a source date, the first row in descending transaction_time order is the latest
        ' open-balance row at or before that date (<=, where GetLastClosingDate uses <). Without a
        ' date, the query picks the row at the shop's latest closed transaction_time and reports
        ' its dated column as ClosingDate.
        If DateTime.Compare(dtSourceDate, Nothing) <> 0 Then
            strSQL = "SELECT Closing_Balance, Cash_difference, transaction_time as ClosingDate FROM tblDefShopOpenBalance " & _
            " WHERE transaction_time <= '" & dtSourceDate & "'" & _
            " AND shop_id = " & ShopID & " Order by transaction_time desc"
        Else
            strSQL = "SELECT Closing_Balance, Cash_difference, dated as ClosingDate FROM tblDefShopOpenBalance " & _
            " WHERE transaction_time = (select max(transaction_time)" & _
            " FROM tblDefShopOpenBalance WHERE shop_id = " & ShopID & " AND closing_balance is not null" & _
            " GROUP BY shop_id)" & _
            " AND shop_id = " & ShopID
        End If
        sqlAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
        sqlAdapter.Fill(dtResults)
        ' If no close row is found, all three balances are returned as zero.
        If dtResults.Rows.Count = 0 Then
            objShopOpeningBalance.OpeningBalance = 0
            objShopOpeningBalance.ClosingBalance = 0
            objShopOpeningBalance.CashDifference = 0
            Return objShopOpeningBalance
        End If
        ' Only a close dated before today carries forward. In that case the opening and closing
        ' balances both become Closing_Balance plus Cash_difference; for example, 1000 and -25
        ' give 975. A close dated today or later gives zeros, as if nothing had closed yet.
        If dtResults.Rows(0)("ClosingDate") < Date.Today Then
            objShopOpeningBalance.ClosingBalance = Val(dtResults.Rows(0)("Closing_Balance")) + Val(dtResults.Rows(0)("Cash_difference"))
            objShopOpeningBalance.OpeningBalance = Val(dtResults.Rows(0)("Closing_Balance")) + Val(dtResults.Rows(0)("Cash_difference"))
            objShopOpeningBalance.CashDifference = Val(dtResults.Rows(0)("Cash_difference"))
            Return objShopOpeningBalance
        End If
        objShopOpeningBalance.ClosingBalance = 0
        objShopOpeningBalance.OpeningBalance = 0
        objShopOpeningBalance.CashDifference = 0
        Return objShopOpeningBalance
    End Function

    Public Function GetCashTransDetails(ByVal dated As Date, ByVal ShopID As Integer, Optional ByVal IsSearch As Boolean = False, Optional ByVal strPOSCode As String = "") As DataTable
        Dim dtTrans As New DataTable("Transactions")
        Dim sqlAdapter As SqlDataAdapter
        Dim dblOpeningBalance As Long
        Dim dtDateOfClosing As DateTime
        ' IsSearch decides whether dated bounds both closing lookups; when IsSearch is False, the
        ' shop's latest close is used.
        If IsSearch Then
            dblOpeningBalance = GetLastClosingBalance(ShopID, dated).OpeningBalance
            dtDateOfClosing = GetLastClosingDate(ShopID, dated, Utility.Utility.GetSystemConfigurationValue("Shift Type"))
        Else
            dblOpeningBalance = GetLastClosingBalance(ShopID, Nothing).OpeningBalance
            dtDateOfClosing = GetLastClosingDate(ShopID, Nothing, Utility.Utility.GetSystemConfigurationValue("Shift Type"))
        End If
        ' Lists the shop's transactions after the last closing time. That time is formatted as
        ' dd-MMM-yyyy hh:mm tt, which drops the seconds: a close at 18:00:45 becomes 06:00 PM, so
        ' a transaction at 18:00:30 is still listed. When dated is set, the upper bound is 11:59
        ' PM that day, so a transaction at 23:59:30 is left out. Rows with the comment 'Customer
        ' Sales' and the Bank Cheque head are excluded. A non-empty POS code narrows the list
        ' further, with its quotes doubled.
        Dim strSQL As String = "SELECT b.account_record_id, b.transaction_time as [Transaction Date], " & _
        "b.account_id as ChargeToID, a.field_name AS [Charge To], b.amount AS Amount, b.comments As Comments, " & _
        "b.Sale_ID, b.shop_id , b.credit_for As [Credit For], POS_Code AS [POS Code] " & _
        "FROM tblAccountTransactions b, tblDefAccountHeads a " & _
        " Where b.shop_id ='" & ShopID & _
        "' and b.account_id = a.account_id " & _
        " AND convert(DATETIME, transaction_time, 108) > convert(DATETIME, '" & _
        Format(dtDateOfClosing, "dd-MMM-yyyy hh:mm tt") & "', 108)" & _
        IIf(DateTime.Compare(dated, Nothing) = 0, "", " AND  convert(DATETIME, transaction_time, 108) <= convert(DATETIME, '" & Format(System.Convert.ToDateTime(dated.Date & " 11:59 PM"), "dd-MMM-yyyy hh:mm tt") & "', 108)") & _
          " And b.Comments  <> 'Customer Sales' " & _
         " and a.field_name Not in('Bank Cheque')" & _
                    IIf(strPOSCode = "", "", " AND POS_Code = '" & Replace(strPOSCode, "'", "''") & "'") & _
        " order by b.transaction_date desc, b.account_record_id"
        sqlAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
        sqlAdapter.Fill(dtTrans)
        Return (dtTrans)
    End Function

    'Returns all the Accounts (not adjustment) enabled for the given shop
    Public Function GetShopAccounts(ByVal intShopId As Integer) As DataTable
        Dim dtTrans As New DataTable
        Dim sqlAdapter As SqlDataAdapter
        ' Joins the account heads to the shop's tblAccountShopBAB rows, then drops heads whose
        ' names appear in the literal list, such as the sales, vendor, customer and Bank Cheque
        ' heads. The match is on exact name text.
        Dim strSQL As String = _
                "select a.field_name as Account_Name, b.account_id  " & _
                "From tblDefAccountHeads a, tblAccountShopBAB b  " & _
                "where a.field_name not in ('Cash Sales','Membership Cash','Vendor Purchase','Vendor Consignment', 'Customer', 'Customer Order', 'Customer Claims', 'Bank Cheque')  " & _
                "And a.account_id = b.account_id " & _
                " and b.shop_id = '" & intShopId & "'"

        sqlAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
        sqlAdapter.Fill(dtTrans)
        Return (dtTrans)
    End Function

    Public Function GetDailyQuantity(ByVal dated As Date, ByVal intShopID As Integer) As Integer
        Dim sqlDailyQty As String
        Dim intDailyQty As Integer
        Try


            ' Sums the line-item quantities of the shop's sales on one calendar day. sale_date is
            ' converted to style 120 text and cut to its first 10 characters (yyyy-MM-dd), then
            ' compared with dated in the same form, so the time of day is ignored. Grouping by day
            ' and shop, with the filter in HAVING, yields at most one row.
            sqlDailyQty = "SELECT SUM(tblSalesLineItems.qty) AS TotQty FROM tblSales " & _
                  "INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id " & _
                  " AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                  " GROUP BY LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10), tblSales.shop_id " & _
                  "HAVING tblSales.shop_id = " & intShopID & _
                  " AND (LEFT(CONVERT(varchar, " & _
              "tblSales.sale_date, 120), 10) = '" & _
                  Format(dated, "yyyy-MM-dd") & "')"

            ' Convert.ToInt16 raises an OverflowException when the day's total is above 32767.
            intDailyQty = Convert.ToInt16(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlDailyQty, Nothing))
            Return intDailyQty
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'Gets the list of POS computers from the computer table
    Public Function GetComputerList() As DataTable
        Try
            Dim newDT As New DataTable
            ' Only rows whose computer_type is exactly 'POS' are returned, each with its
            ' computer_id and POS_Code.
            Dim strSQL As String = "SELECT computer_id, POS_Code FROM tblComputerList WHERE computer_type = 'POS'"
            Dim sqlAdapter As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            sqlAdapter.Fill(newDT)
            Return newDT
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    'Checks whether debit account is Expense type
    Public Function GetAccountType(ByVal intAccountId As Integer) As String
        Try
            ' Returns the head's account_type text as it is stored. Any comparison with Expense is
            ' left to the caller.
            Dim strSQL As String = "SELECT account_type FROM tblDefAccountHeads WHERE account_id = " & intAccountId
            Dim strAcountType As String = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

            Return strAcountType
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
