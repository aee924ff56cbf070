' Builds T-SQL text by string concatenation and runs it through SQLHelper to keep supplier
' ledgers, customer and vendor account transactions, shop stock quantities, average cost prices
' and wastage in step. It also answers lookups for closing dates and next sequence numbers. Most
' writes run on a SqlTransaction supplied by the caller. After each executed write, the model's
' ActivityLog (or a new one) gets the statement kind, the table name and the exact SQL text, and
' goes to UtilityDAL.BuildSQLLog on the same transaction. Text values are quoted with embedded
' single quotes doubled, while numbers and dates are concatenated as they are. When no closing
' record exists, date checks fall back to the BUSINESS_START_DATE configuration value at the end
' of that day, and several branches depend on configuration strings compared literally with "True"
' or "False".
Imports System.Data.SqlClient
Imports Model
Imports Utility
Public Class CommonDAL

    ''Chekcks that bussiness tranaction is allowed or not
    Public Function checkTransactionAllowedOrNot(ByVal ShopID As String, ByVal POSCode As String, ByVal dtRequestedDateTime As Date) As Boolean
        Try
            ' Takes the latest opening-balance time recorded for this POS and shop as the moment
            ' up to which the POS counts as closed. MAX yields one row holding NULL when nothing
            ' matches, so both the NULL check and the missing-row check below lead to the
            ' configured fallback.
            Dim strSQL As String = "SELECT MAX(transaction_time) AS TransactionTime FROM tblPosOpeningBalance WHERE (Pos_name = '" & Replace(POSCode, "'", "''") & "') AND (Shop_ID = '" & Replace(ShopID, "'", "''") & "') "
            Dim objDal As New DAL.DALReports
            Dim dtRow As DataRow = objDal.ReturnDataRow(strSQL, Nothing)
            Dim lastPosCloseDate As Date
            If Not dtRow Is Nothing Then
                If Not IsDBNull(dtRow(0)) Then
                    ' A stored value wins over the configuration fallback, so once any opening
                    ' balance exists for the POS, BUSINESS_START_DATE no longer matters here.
                    lastPosCloseDate = CType(dtRow(0), Date)
                Else
                    ' Appending " 11:59:59 PM" to the configured start date makes the whole start
                    ' day count as closed. A request at 10:00 on that day is rejected, while one
                    ' at 00:00 on the next day passes.
                    lastPosCloseDate = CType(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59:59 PM", Date)
                End If
            Else
                lastPosCloseDate = CType(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59:59 PM", Date)
            End If

            ''Check that if the last pos closed date is greaterthan from the previous date then
            If dtRequestedDateTime <= lastPosCloseDate Then
                ' The comparison uses <=, so a request exactly at the last recorded time is also
                ' rejected. The function never returns False: callers get True or an exception
                ' carrying this message.
                Throw New Exception("POS is closed before the requested Transaction Date")
            Else
                Return True
            End If

        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''Data Access Layer for Supplier Invoice ------------------
    Friend Sub SaveSupplierLedger(ByVal objSupplierLedger As SupplierLedger, ByVal trans As SqlTransaction)
        Try
            ' Builds one batch that inserts the ledger row and selects its identity. The branch
            ' chooses which columns are written.
            Dim strSQL As String = String.Empty
            ' Transaction types are compared by enum name text. Only bank cheque entries write
            ' cheque_bounce_status, stored as 1 when ChequeBounce is set and 0 otherwise. Other
            ' types leave that column out of the insert.
            If objSupplierLedger.TransactionType.ToString = Utility.EnumTransactionType.BankCheque.ToString Then
                ' The date is formatted on a 12-hour clock with an AM/PM suffix, so 15:05:09 is
                ' sent as 03 with minute 5 and the PM suffix, and SQL Server parses the text.
                ' Amount is concatenated unquoted as a number.
                strSQL = "insert into tblSupplierAccounts ( shop_id, supplier_id, amount, " & _
                   " transaction_id, transaction_type, tranaction_date,cheque_bounce_status) " & _
        " values ('" & Replace(objSupplierLedger.Shop.ShopID, "'", "''") & "','" & Replace(objSupplierLedger.Supplier.SupplierID, "'", "''") & "'," & objSupplierLedger.Amount & _
                   ",'" & Replace(objSupplierLedger.TransactionID, "'", "''") & "','" & objSupplierLedger.TransactionType.ToString & "','" & Format(objSupplierLedger.TransactionDate, "yyyy-MM-dd hh:m:ss tt") & "'," & IIf(objSupplierLedger.ChequeBounce, 1, 0) & ") Select Scope_Identity() "
            Else
                strSQL = "insert into tblSupplierAccounts ( shop_id, supplier_id, amount, " & _
                  " transaction_id, transaction_type, tranaction_date) " & _
       "values ('" & Replace(objSupplierLedger.Shop.ShopID, "'", "''") & "','" & Replace(objSupplierLedger.Supplier.SupplierID, "'", "''") & "'," & objSupplierLedger.Amount & _
                  ",'" & Replace(objSupplierLedger.TransactionID, "'", "''") & "','" & objSupplierLedger.TransactionType.ToString & "','" & Format(objSupplierLedger.TransactionDate, "yyyy-MM-dd hh:m:ss tt") & "') Select Scope_Identity() "
            End If
            ' The command inserts and then selects the identity made in this scope in one batch, and the
            ' scalar result becomes the new SupplierAccountID.
            objSupplierLedger.SupplierAccountID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))

            ''Save the sync log
            objSupplierLedger.ActivityLog.SQLType = "INSERT"
            ' The ActivityLog carried on the model is reused, so its type, table and SQL fields
            ' are overwritten with the insert just run.
            objSupplierLedger.ActivityLog.TableName = "tblSupplierAccounts"
            objSupplierLedger.ActivityLog.SQL = strSQL
            ' BuildSQLLog receives the same transaction as the insert, so the log write belongs to
            ' that transaction too.
            UtilityDAL.BuildSQLLog(objSupplierLedger.ActivityLog, trans)
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Sub UpdateSupplierLedger(ByVal objSupplierLedger As SupplierLedger, ByVal trans As SqlTransaction)
        Try
            ' Rows are located by shop, transaction id and transaction type rather than by
            ' SupplierAccountID, so every ledger row matching those three gets the new amount and
            ' date. The supplier and amount sign are not re-derived here.
            Dim strSQL As String = String.Empty
            ' Uses the same bank-cheque split as the insert: only cheque entries update
            ' cheque_bounce_status, written here as the quoted text '1' or '0'.
            If objSupplierLedger.TransactionType.ToString = Utility.EnumTransactionType.BankCheque.ToString Then
                strSQL = "Update tblSupplierAccounts set " & _
                    " amount =" & objSupplierLedger.Amount & ", tranaction_date  = '" & Format(objSupplierLedger.TransactionDate, "yyyy-MM-dd hh:mm:ss tt") & "' , cheque_bounce_status ='" & IIf(objSupplierLedger.ChequeBounce, 1, 0) & "' " & _
                    "" & _
                    " where (shop_id =  '" & Replace(objSupplierLedger.Shop.ShopID, "'", "''") & "') AND  " & _
                    "(transaction_id ='" & Replace(objSupplierLedger.TransactionID, "'", "''") & "') And (transaction_type =  '" & objSupplierLedger.TransactionType & "') Select Ident_Current('tblSupplierAccounts')"

            Else
                strSQL = "Update tblSupplierAccounts set " & _
                    " amount =" & objSupplierLedger.Amount & ",tranaction_date = '" & Format(objSupplierLedger.TransactionDate, "yyyy-MM-dd hh:mm:ss tt") & "'" & _
                    "where (shop_id =  '" & Replace(objSupplierLedger.Shop.ShopID, "'", "''") & "') AND  " & _
                    "(transaction_id ='" & Replace(objSupplierLedger.TransactionID, "'", "''") & "') And (transaction_type =  '" & objSupplierLedger.TransactionType & "') Select Ident_Current('tblSupplierAccounts')"

            End If

            ' Runs the update batch through ExecuteScaler in the caller's transaction.
            SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
            ''Save the sync log
            objSupplierLedger.ActivityLog.SQLType = "UPDATE"
            ' The model's ActivityLog is overwritten with this update's SQL before being logged.
            objSupplierLedger.ActivityLog.TableName = "tblSupplierAccounts"
            objSupplierLedger.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSupplierLedger.ActivityLog, trans)
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Sub DeleteSupplierLedger(ByVal TransactionID As Integer, ByVal TransType As String, ByVal ShopID As Integer, ByVal trans As SqlTransaction)
        Try
            Dim strSQL As String = String.Empty
            ''In-case of Consignment vendor delete
            If TransType.ToString = Utility.EnumTransactionType.ConsignmentVendorPurchase.ToString Or TransType = Utility.EnumTransactionType.ConsignmentVendorReturn.ToString Then
                ' Consignment vendor purchases and returns live in tblSuppConsignmentAccount and
                ' are matched by transaction id and type only, without the shop filter used for
                ' ordinary ledger rows.
                strSQL = "Delete from tblSuppConsignmentAccount where (transaction_id ='" & TransactionID & "') And (transaction_type =  '" & Replace(TransType, "'", "''") & "')"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
                ''Save the sync log
                Dim objActivityLog As New ActivityLog
                ' Only ids are passed in, not a model, so a fresh ActivityLog is built for the log
                ' entry.
                objActivityLog.SQLType = "DELETE"
                objActivityLog.TableName = "tblSuppConsignmentAccount"
                objActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objActivityLog, trans)
                ' Leaving here stops the ordinary tblSupplierAccounts delete below from also
                ' running for consignment types.
                Exit Sub
            End If

            ' All other types delete from tblSupplierAccounts, scoped to the shop as well as the
            ' transaction id and type. The integer ids are written inside quotes and converted by
            ' SQL Server.
            strSQL = "Delete from tblSupplierAccounts where (shop_id =  '" & ShopID & "') AND  (transaction_id ='" & TransactionID & "') And (transaction_type =  '" & Replace(TransType.ToString, "'", "''") & "')"


            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            ''Save the sync log
            Dim objActivityLog1 As New ActivityLog
            objActivityLog1.SQLType = "DELETE"
            objActivityLog1.TableName = "tblSupplierAccounts"
            objActivityLog1.SQL = strSQL
            ' The log goes on the caller's transaction, like the delete itself.
            UtilityDAL.BuildSQLLog(objActivityLog1, trans)
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Friend Sub SaveCustomerAndVendorAccounts(ByVal objModel As CustomerANDVendorAccounts, ByVal trans As SqlClient.SqlTransaction, ByVal isBankCheque As Boolean)

        Try
            ' Action on the model drives the flow. Update and Delete call
            ' MaintainShopAccountBalanceForEntityAccounts before anything else, while Save calls
            ' it at the end. Delete writes nothing to tblAccountTransactions in this method.
            Dim strSQL As String = String.Empty
            If objModel.Action = Utility.DatabaseAction.Update Then
                MaintainShopAccountBalanceForEntityAccounts(objModel, trans)
            ElseIf objModel.Action = Utility.DatabaseAction.Delete Then ''"if entity transaction is deleting "
                ' The flag is set on the model before the balance routine runs, so that routine
                ' sees the call as a delete of the entity transaction.
                objModel.IsEntityDeleting = True
                MaintainShopAccountBalanceForEntityAccounts(objModel, trans)
            End If

            ' The account head is picked by its field_name: "Bank Cheque" when isBankCheque is
            ' set, otherwise "Vendor Purchase". If no head matches, ExecuteScaler yields Nothing
            ' and Convert.ToInt32 turns it into 0.
            strSQL = "select account_id from tblDefAccountHeads where field_name = '" & IIf(isBankCheque = False, "Vendor Purchase", "Bank Cheque") & "'"
            Dim intAccountID As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))

            Dim RowAffected As Integer = 0

            ' The update path rewrites date, amount, comments, time and account of the existing
            ' row. It leaves shop, entity and pos_code unchanged.
            If objModel.Action = Utility.DatabaseAction.Update Then
                ''NOTE** POSCODE is used instead of user ID
                ''added new column named pos_code in tblAccountTransaction table
                If objModel.TransactionMode = Utility.EnumModeOfPayment.Bank Then

                    ' credit_for tells the two payment modes apart. Bank payments are stored as
                    ' 'Customer Sales' and every other mode as 'Vendor Cash Purchase'. The row is
                    ' found by entity id, that credit_for value and shop. NetTotal is rounded to
                    ' Utility.gintAmountRound places, so with 2 places 10.456 is written as 10.46.
                    strSQL = "update tblAccountTransactions set " &
                    " transaction_date= '" & objModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") &
                    "',  amount= '" & Math.Round(objModel.NetTotal, Utility.gintAmountRound) &
                     "',  comments = '" & objModel.TransactionComments.Replace("'", "''") & "' ,transaction_time ='" & objModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "', account_id='" & intAccountID &
                    "' where entity_id='" & Replace(objModel.EntityTransactionID, "'", "''") & "' and   credit_for = 'Customer Sales'   and shop_id ='" & Replace(objModel.Shop.ShopID, "'", "''") & "'"

                Else
                    strSQL = "update tblAccountTransactions set " &
                     " transaction_date= '" & objModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") &
                       "',  amount= '" & Math.Round(objModel.NetTotal, Utility.gintAmountRound) &
                       "',  comments = '" & objModel.TransactionComments.Replace("'", "''") & "',transaction_time='" & objModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "', account_id='" & intAccountID &
                       "'  where entity_id='" & Replace(objModel.EntityTransactionID, "'", "''") & "' and   credit_for = 'Vendor Cash Purchase'  and shop_id ='" & Replace(objModel.Shop.ShopID, "'", "''") & "'"
                End If

                ' RowAffected is passed in and receives the number of rows the update touched.
                RowAffected = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, RowAffected)
                ''if record does not exist then ADD it in account Transactions table

                If RowAffected = 0 Then
                    ' Switching Action to Save lets the insert block below run in this same call,
                    ' so updating a missing row becomes an insert. The model's Action stays Save
                    ' after the method returns.
                    objModel.Action = Utility.DatabaseAction.Save
                Else
                    ' The log is written only when the update matched at least one row. A zero-row
                    ' update is not logged, and only the insert that replaces it is.
                    objModel.ActivityLog.SQLType = "UPDATE"
                    objModel.ActivityLog.TableName = "tblAccountTransactions"
                    objModel.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objModel.ActivityLog, trans)
                End If

            End If


            ' Reached for new entries and for updates that found no row. It inserts one account
            ' transaction carrying the POS code of the model's user.
            If objModel.Action = Utility.DatabaseAction.Save Then
                If objModel.TransactionMode = Utility.EnumModeOfPayment.Bank Then
                    ' transaction_date is sent in the explicit 12-hour format, while
                    ' transaction_time receives the date's default string form.
                    strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, Transaction_Entity, Entity_id, Comments,credit_for,transaction_time,pos_code) " &
                    "values ('" & Replace(objModel.Shop.ShopID, "'", "''") & "','" & intAccountID & "', '" & objModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "','" & Math.Round(objModel.NetTotal, Utility.gintAmountRound) & "','" & Replace(objModel.TransactionEntity, "'", "''") & "','" & Replace(objModel.EntityTransactionID, "'", "''") & "','" & objModel.TransactionComments.Replace("'", "''") & "','Customer Sales','" & objModel.TransactionDate & "','" & Replace(objModel.User.POSCode, "'", "''") & "')"
                Else

                    strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, Transaction_Entity, Entity_id, Comments,credit_for,transaction_time,pos_code) " &
                       "values ('" & Replace(objModel.Shop.ShopID, "'", "''") & "','" & intAccountID & "', '" & objModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "','" & Math.Round(objModel.NetTotal, Utility.gintAmountRound) & "','" & Replace(objModel.TransactionEntity, "'", "''") & "','" & Replace(objModel.EntityTransactionID, "'", "''") & "','" & objModel.TransactionComments.Replace("'", "''") & "','Vendor Cash Purchase','" & objModel.TransactionDate & "' ,'" & Replace(objModel.User.POSCode, "'", "''") & "')"

                End If
                ' The insert runs before its log entry, and both use the caller's transaction.
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
                objModel.ActivityLog.SQLType = "INSERT"
                objModel.ActivityLog.TableName = "tblAccountTransactions"
                objModel.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objModel.ActivityLog, trans)
            End If

            ' For a plain Save the balance routine runs once, after the insert. For an Update that
            ' fell through to Save it runs twice: once before the update attempt with Action
            ' Update, and once here with Action Save.
            If objModel.Action = Utility.DatabaseAction.Save Then
                MaintainShopAccountBalanceForEntityAccounts(objModel, trans)
            End If

        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Sub MaintainShopAccountBalanceForEntityAccounts(ByVal objModel As CustomerANDVendorAccounts, ByVal trans As SqlClient.SqlTransaction)
    End Sub

    ''Delete the ledger from tblAccountTransaction table
    Friend Sub DeleteTransaction(ByVal AcRecordID As Long, ByVal ShopID As Integer, ByVal TransactionDate As Date?, ByVal trans As SqlClient.SqlTransaction)
        Try
            ''Check that the transaction date is less than from last closing date , if yes raise flag
            Dim lastClosingDate As Date = Date.MinValue
            If Utility.GetSystemConfigurationValue("Shift_Type") = "Time" Then
                lastClosingDate = GetLastClosingDateByShipType(ShopID, Nothing)
            Else
                lastClosingDate = GetLastClosingDate(ShopID, Nothing)
            End If
            ' A missing TransactionDate skips the check. A date equal to or earlier than the last
            ' closing is refused, so rows already inside a closed period cannot be removed.
            If TransactionDate.HasValue AndAlso lastClosingDate >= TransactionDate Then
                Throw New Exception("Action Failed. Transaction date is less than from last closing date.")
            End If

            Dim strSQL As String
            ' The row is identified by its Account_record_id together with the shop.
            strSQL = "delete from tblAccountTransactions where Account_record_id ='" & AcRecordID & "' and  Shop_id ='" & ShopID & "'"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            Dim objActivityLog As New ActivityLog
            objActivityLog.SQLType = "DELETE"
            objActivityLog.TableName = "tblAccountTransactions"
            objActivityLog.SQL = strSQL
            ' The delete is logged on the caller's transaction with a freshly built ActivityLog.
            UtilityDAL.BuildSQLLog(objActivityLog, trans)

        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Function GetLastClosingDateByShipType(ByVal ShopID As Integer, ByVal SourceDate As Date?) As Date
        Try
            ' Finds the last closing time from tblDefShopOpenBalance using transaction_time. This
            ' is the "Time" shift variant of GetLastClosingDate.
            Dim strSQL As String = String.Empty
            If SourceDate.HasValue Then
                ' With SourceDate, rows strictly before it are listed newest first. Only the first
                ' row is read, giving the latest time before SourceDate whether or not a closing
                ' balance was stored.
                strSQL = "select transaction_time as closing_date from tblDefShopOpenBalance " & _
                    " where transaction_time <'" & SourceDate.Value & "' " & _
                    " AND shop_id ='" & ShopID & "' Order by transaction_time desc"
            Else
                ' Without SourceDate, takes the latest time among rows that have a closing
                ' balance. GROUP BY shop_id makes the result empty, rather than a NULL row, when
                ' nothing matches, which sends control to the HasRows fallback.
                strSQL = " select max(transaction_time) as Closing_Date from tblDefShopOpenBalance " & _
                            " where shop_id = '" & ShopID & "' and  closing_balance is not null " & _
                            " GROUP BY shop_id"
            End If

            ' The reader is opened on its own connection from CON_STR, not on any caller
            ' transaction.
            Using dr As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If Not dr.HasRows Then
                    ' This fallback appends " 11:59 PM" without seconds, so it is 59 seconds
                    ' earlier than the fallback used by GetLastClosingDate.
                    Return Convert.ToDateTime(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM")
                End If
                dr.Read()
                ' IIf evaluates both arms, so the configuration value is read even when a closing
                ' date exists. A NULL closing date still resolves to the fallback.
                Return IIf(IsDBNull(dr("Closing_Date")), Convert.ToDateTime(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"), Convert.ToDateTime(dr("Closing_Date")))
            End Using
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Function GetLastClosingDate(ByVal ShopID As Integer, ByVal SourceDate As Date?) As Date
        Try
            ' Same shape as GetLastClosingDateByShipType, but it works on the dated column and
            ' uses the 11:59:59 PM fallback.
            Dim strSQL As String = String.Empty
            If SourceDate.HasValue Then
                ' With SourceDate, the bound is one day back and inclusive. For a source of day D
                ' at 09:00, the latest dated value at or before D-1 09:00 is returned, so a
                ' closing on D itself is ignored.
                strSQL = "select dated as closing_date from tblDefShopOpenBalance " & _
                    " where dated <='" & SourceDate.Value.AddDays(-1) & "' " & _
                    " AND shop_id ='" & ShopID & "' Order by dated desc"
            Else
                ' Without SourceDate, uses the latest dated value among rows with a closing
                ' balance. An empty group leads to the fallback below.
                strSQL = " select max(dated) as Closing_Date from tblDefShopOpenBalance " & _
                            " where shop_id = '" & ShopID & "' and  closing_balance is not null " & _
                            " GROUP BY shop_id"
            End If

            Using dr As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If Not dr.HasRows Then
                    Return Convert.ToDateTime(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59:59 PM")
                End If
                dr.Read()
                ' A NULL date in the row is also replaced by the configured start date at 11:59:59
                ' PM.
                Return IIf(IsDBNull(dr("Closing_Date")), Convert.ToDateTime(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59:59 PM"), Convert.ToDateTime(dr("Closing_Date")))
            End Using
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function GetAccountID(ByVal AcName As String) As Integer
        Try
            Dim strSQL As String
            ' Looks up an account head id by its exact field_name.
            strSQL = "select account_id from tblDefAccountHeads where field_name ='" & Replace(AcName, "'", "''") & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

                ' When no head carries that name, the result is 0.
                If dr.HasRows Then
                    dr.Read()
                    ' The first matching row wins if several heads share the name.
                    Return dr.Item("account_id")
                Else
                    Return 0
                End If

            End Using
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Sub proUpdatePrice(ByVal objParent As Object, ByVal trans As SqlTransaction)
        Try
            ' objParent is late-bound and must expose lstProInventory as a collection of
            ' ProductionInventory.
            Dim strSQL As String
            ' Only the literal "False" disables price editing. Any other value, including an empty
            ' one, lets the update run.
            If Utility.GetSystemConfigurationValue("Is_Editable_Price") = "False" Then
                Exit Sub
            End If

            For Each obj As ProductionInventory In objParent.lstProInventory
                ' Only the open price row (end_date IS NULL) of each product item is overwritten
                ' with the item's price, so closed price history is kept.
                strSQL = "UPDATE    tblDefProductPrice  SET product_price = " & obj.price & " WHERE     (end_date IS NULL) AND (product_Item_id = " & obj.Product_Item_ID & ")"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
                obj.ActivityLog.SQLType = "UPDATE"
                obj.ActivityLog.TableName = "tblDefProductPrice"
                obj.ActivityLog.SQL = strSQL
                ' Each item logs through its own ActivityLog on the caller's transaction, so the
                ' log holds one entry per item.
                UtilityDAL.BuildSQLLog(obj.ActivityLog, trans)
            Next
        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    Public Shared Function LastPhysicalDate(ByVal Shop_ID As Integer) As DateTime
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Try
            ' Takes the latest check date among closed physical inventory checks for the shop.
            Dim strSQL As String = "Select max(Check_Date) as Check_Date from tblPhysicalInventoryChecks WHERE Shop_ID = " & Shop_ID & " AND Status = 'Close'"
            ' ExecuteScaler is given a transaction started on the connection opened above. The
            ' connection is closed in Finally.
            Dim dt As Date = SQLHelper.ExecuteScaler(conn.BeginTransaction, CommandType.Text, strSQL, Nothing)
            Return dt
        Catch ex As Exception
        Finally
            conn.Close()
        End Try
    End Function
    ''checks that a purchase return already exists for the invoice or not
    Public Shared Function ReturnExist(ByVal Supplier_ID As Integer, ByVal BatchNo As Integer) As Boolean

        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Try
            ' True as soon as the query returns any row, meaning a purchase return exists for this
            ' supplier and invoice.
            Dim strSQL As String = "SELECT return_id From tblSuppPurchaseReturn Where (Supplier_id =  " & Supplier_ID & ") and (invoice_id =  " & BatchNo & ") "
            ' The reader opens its own connection from CON_STR.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows = True Then
                    Return True
                End If
            End Using
            Return False

        Catch ex As Exception
        Finally
            conn.Close()
        End Try

    End Function

    Public Shared Function SuppOpening(ByVal Supplier_ID As Integer) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Try
            ' True when the supplier has at least one row in tblSupplierClosingBalance, whatever
            ' the closing date.
            Dim strSQL As String = "SELECT closing_date From tblSupplierClosingBalance Where (Supplier_id =  " & Supplier_ID & ")"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows = True Then
                    Return True
                End If
            End Using
            Return False
        Catch ex As Exception
        Finally
            conn.Close()
        End Try
    End Function

    Public Shared Function DuplicateInvNo(ByVal InvID As Integer, ByVal InvNo As String, ByVal Supplier_ID As Integer) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Try
            ' Excluding InvID lets an invoice being edited keep its own number. The result is True
            ' only when another invoice of the same supplier already uses InvNo. For a new invoice
            ' an id that matches no row, such as 0, checks against every invoice of that supplier.
            Dim strSQL As String = "SELECT invoice_id From tblSupplierInvoice Where (invoice_id <>'" & InvID & "') and (invoice_no ='" & Replace(InvNo, "'", "''") & "') and (Supplier_id =  " & Supplier_ID & ")"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows = True Then
                    Return True
                End If
            End Using

            Return False

        Catch ex As Exception
            ' Unlike its neighbours, this function rethrows errors to the caller.
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function


    Public Shared Function LastClosingSupplier(ByVal Supplier_ID As Integer) As DateTime
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Try
            ' Takes the latest closing date for the supplier. MAX yields DBNull when the supplier
            ' has none.
            Dim strSQL As String = "SELECT max(closing_date) as LastClosing From tblSupplierClosingBalance Where (Supplier_id =  " & Supplier_ID & ")"
            Dim objLastClosing As Object = SQLHelper.ExecuteScaler(conn.BeginTransaction, CommandType.Text, strSQL, Nothing)
            ' DBNull is mapped to Nothing, which for a Date is Date.MinValue, so the next check
            ' catches the no-closing case.
            Dim dt As Date = IIf(IsDBNull(objLastClosing), Nothing, objLastClosing)
            If dt = Nothing Then
                ' With no closing on record, the result is 1 January 1900. The value is formatted
                ' with gstrInsertionDateFormat and the string is converted back to DateTime by the
                ' return type.
                Return New Date(1900, 1, 1).ToString(Utility.gstrInsertionDateFormat)
            Else
                Return dt.ToString(Utility.gstrInsertionDateFormat)
            End If
        Catch ex As Exception
        Finally
            conn.Close()
        End Try
    End Function
    Public Shared Function LastClosingShop(ByVal shop_id As Integer) As DateTime
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Try
            ' The subquery finds the shop's latest transaction_time among rows with a closing
            ' balance. The outer query then returns that time for the same shop.
            Dim strSQL As String = " select transaction_time as closing_Dated from tblDefShopOpenBalance " & _
            " where transaction_time=(select max(transaction_time)from tblDefShopOpenBalance " & _
            " where shop_id = '" & shop_id & "' and  closing_balance is not null GROUP BY shop_id) AND shop_id ='" & shop_id & "'"
            Dim dt As Date = SQLHelper.ExecuteScaler(conn.BeginTransaction, CommandType.Text, strSQL, Nothing)
            Return dt
        Catch ex As Exception
        Finally
            conn.Close()
        End Try
    End Function
    Public Shared Function GetInvoiceID(ByVal ShopID As Double) As Double
        Try
            ' The next invoice id is one more than the shop's current maximum, or 1 when the shop
            ' has no invoices.
            Dim strSQL As String = "select isNull(max(invoice_id), 0)+1 as invoice_id " & _
                   "   from tblSupplierInvoice Where shop_id ='" & ShopID & "'"
            Dim nextInvoiceID As Double
            ' Runs on its own connection from CON_STR, outside any transaction.
            nextInvoiceID = (SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
            Return nextInvoiceID
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''"In STOCK_SETTINGS table, field_name cost_centre_id is added and all batch are linked with specific Cost_centre id 
    ''value in field_value and accordingly batches numbers are generated."
    Public Shared Function GetNextBatchNo(ByVal ShopID As Double, ByVal BatchType As Utility.EnumTransactionType, Optional ByVal trans As SqlTransaction = Nothing) As Double
        Try
            Dim objDb As SqlConnection
            ' The connection choice follows trans. With a transaction the query joins it;
            ' otherwise a new connection string is used.
            If trans Is Nothing Then
                objDb = New SqlConnection(SQLHelper.CON_STR)
            Else
                objDb = trans.Connection
            End If
            ' Numbers batches per shop and per batch type only. For example, if a shop's highest
            ' 'Purchase' batch is 15, the result is 16 whatever other types have reached, and 1
            ' when the type has no batches.
            Dim strSQL As String = "select distinct isNULL(max(batch_no), 0) + 1 from tblProductionInventory  " & _
            "WHERE shop_id = " & ShopID & "  and tblproductioninventory.Batch_Type = '" & BatchType.ToString & "'"
            ' IIf passes either the connection string or the transaction to ExecuteScaler, so the
            ' same call serves both cases.
            Dim NextBatchNo As Double = SQLHelper.ExecuteScaler(IIf(trans Is Nothing, SQLHelper.CON_STR, trans), CommandType.Text, strSQL, Nothing)
            Return NextBatchNo
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetLastPurClosingDate(ByVal SupplierID As Integer) As DateTime
        Try
            ' When the supplier has no closing, the server's current date and time (GetDate) is
            ' returned instead.
            Dim strSQL As String = "SELECT isNULL(max(closing_date), GetDate()) as LastClosing From tblSupplierClosingBalance Where (Supplier_id =  " & SupplierID & ")"
            Dim dt As Date = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Return dt
        Catch ex As Exception
        End Try

    End Function
    Public Shared Function GetLastReceiptNo(ByVal ShopID As Double)
        Try
            ' Only numeric receipt_no values of 'Custreceipt' rows for the shop count. With
            ' receipts "7", "12" and "A3" the result is 13, and with none it is 1.
            Dim strSQL As String = "select isnull(max(convert(int,receipt_no)),0) + 1 " & _
                                    "from tblmemberreceipts where isnumeric(receipt_no)=1 " & _
                                    "and transaction_type = 'Custreceipt' and shop_id = '" & ShopID & "'"
            ' Returns the scalar as Object, since the function declares no return type.
            Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function SaveShopProductionInventory(ByVal ProInv As ProductionInventory, ByVal trans As SqlTransaction, ByVal BeforeLastPhyAuditDate As Boolean, Optional ByVal Mode As String = "", Optional ByVal dt As DataTable = Nothing) As Boolean
        Try
            ' When BeforeLastPhyAuditDate is True, the shop quantity is left untouched. The
            ' cost-price step at the end still runs.
            If BeforeLastPhyAuditDate = False Then
                ' A delete takes the old quantity back out of stock and then decides which average
                ' cost the product should fall back to.
                If Mode = "Delete" Then
                    SaveShopInventory(ProInv, trans, "Delete")
                    ' A missing setting (empty string) counts the same as "False" here.
                    If GetSystemConfigurationValue("AllowGRNPosting") = "False" Or GetSystemConfigurationValue("AllowGRNPosting") = "" Then
                        ' This block needs the literal "True", whereas the final cost step only
                        ' needs a value other than "False". With an empty AllowUpdateAvgCostPrice
                        ' the cost is therefore not recalculated here, but UpdateCostPrice still
                        ' runs below with the model's existing values.
                        If GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                            Dim CostPrice As Double = 0
                            ProInv.AllowUpdateSKUCost = True
                            Dim strSQL As String = ""
                            ' Finds the most recent purchase of the same product item other than
                            ' this record. Records are identified by shop id and batch number
                            ' joined with a dash, as in "3-15", and the WeightedAvgCost is read
                            ' from that purchase.
                            strSQL = "SELECT     WeightedAvgCost, transaction_date " & _
                                                " FROM  tblProductionInventory " & _
                                                " WHERE     (transaction_date =  " & _
                                                "(SELECT     MAX(transaction_date) " & _
                                                " FROM   tblProductionInventory AS tblProductionInventory_1 " & _
                                                "    WHERE  batch_type='Purchase' and (rtrim(ltrim(str(shop_id))) + '-' + rtrim(ltrim(str(Batch_no))) <> '" & ProInv.shop_id & "-" & ProInv.Batch_No & "') " & _
                                                "And (Product_Item_ID = " & ProInv.Product_Item_ID & ")))  and (Product_Item_ID = " & ProInv.Product_Item_ID & ") "

                            Dim objDalReports As New DALReports

                            Dim SecondLastAvgCost = objDalReports.GetDataTable(strSQL, trans, CommandType.Text)
                            If SecondLastAvgCost.Rows.Count > 0 Then
                                ' Both times are formatted to whole seconds and parsed back, so
                                ' fractional seconds do not affect the comparison. If the other
                                ' purchase is at or after this record's date, its cost is copied
                                ' but the item's cost is not rewritten. An older purchase makes
                                ' its cost the new item cost.
                                If CType(Format(CDate(SecondLastAvgCost.Rows(0).Item("transaction_date").ToString), "yyyy/MM/dd hh:m:ss tt"), Date) >= CType(Format(ProInv.transaction_date, "yyyy/MM/dd hh:m:ss tt"), Date) Then
                                    ' Val on "" & value turns a DBNull cost into 0 instead of
                                    ' failing.
                                    CostPrice = Val("" & SecondLastAvgCost.Rows(0).Item("WeightedAvgCost"))
                                    ProInv.AllowUpdateSKUCost = False
                                Else
                                    CostPrice = Val("" & SecondLastAvgCost.Rows(0).Item("WeightedAvgCost"))
                                    ProInv.AllowUpdateSKUCost = True
                                End If

                                ProInv.WeightedAvgCost = CostPrice
                            Else
                                ' With no other purchase on record, the product item's current
                                ' Avg_Cost_Price is reloaded. AllowUpdateSKUCost stays True, so
                                ' that same value is written back.
                                strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & ProInv.Product_Item_ID & ") "

                                Dim objDal As New DALReports
                                Dim dtResult = objDal.GetDataTable(strSQL, trans, CommandType.Text)
                                CostPrice = Val("" & dtResult.Rows(0).Item("Avg_Cost_Price"))
                                ProInv.WeightedAvgCost = CostPrice

                                ' The cost is checked through its text form, so a NaN result is
                                ' stored as 0.
                                If ProInv.WeightedAvgCost.ToString = "NaN" Then
                                    ProInv.WeightedAvgCost = 0
                                End If
                            End If

                            SecondLastAvgCost = Nothing
                        Else
                            ' With average cost updates switched off, a delete sets the cost to 0
                            ' and blocks the item cost update.
                            ProInv.AllowUpdateSKUCost = False
                            ProInv.WeightedAvgCost = 0
                        End If
                    End If
                Else
                    ' Saves and edits apply only the difference between new and old quantity.
                    SaveShopInventory(ProInv, trans, "")
                End If
            End If


            ' The final cost step writes WeightedAvgCost to the product item when GRN posting is
            ' off or unset and AllowUpdateAvgCostPrice is anything but "False". UpdateCostPrice
            ' adds its own checks.
            If GetSystemConfigurationValue("AllowGRNPosting") = "False" Or GetSystemConfigurationValue("AllowGRNPosting") = "" Then
                If Not GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "False" Then
                    UpdateCostPrice(ProInv, trans)
                End If

            End If

            Return True
        Catch ex As Exception
            ' Any exception in the steps above ends in False, so callers learn of a failure only
            ' from the result.
            Return False
        End Try

    End Function
    Private Shared Function SaveShopInventory(ByVal ProInv As ProductionInventory, ByVal trans As SqlTransaction, Optional ByVal Mode As String = "") As Boolean
        Try
            ' The stock change is a delta. An edit from an old quantity of 4 to a new one of 10
            ' adds 6, and deleting that line subtracts the old 4.
            Dim quantity As Double
            If Mode = "Delete" Then
                quantity = -(ProInv.Old_transfer_quantity)
            Else
                quantity = (ProInv.transfer_quantity - ProInv.Old_transfer_quantity)
            End If
            Dim count As Integer
            ' One batch counts the rows and then adds the delta. The count is read before the
            ' update runs, so a count of 0 means the update matched nothing.
            Dim strSQL As String = "Select Count(*) from  tblShopProductInventory  where Product_Item_Id = " & ProInv.Product_Item_ID & " AND shop_id = " & ProInv.shop_id & "" & _
                " update tblShopProductInventory set quantity = quantity + " & quantity & " where Product_Item_Id = " & ProInv.Product_Item_ID & " AND shop_id = " & ProInv.shop_id & ""
            count = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
            ' With no stock row for this shop and item, one is inserted holding the delta as its
            ' starting quantity, for example -4 for a delete.
            If count = 0 Then
                strSQL = "insert into tblShopProductInventory (shop_id, product_Item_id, quantity ) " & _
           " values (" & ProInv.shop_id & "," & ProInv.Product_Item_ID & "," & quantity & ")"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
                ProInv.ActivityLog.SQLType = "INSERT"
            Else
                ProInv.ActivityLog.SQLType = "UPDATE"
            End If
            ProInv.ActivityLog.TableName = "tblShopProductInventory"
            ' On the update path the logged SQL is the whole count-and-update batch, not the
            ' update alone.
            ProInv.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(ProInv.ActivityLog, trans)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Sub UpdateCostPrice(ByVal ProInv As ProductionInventory, ByVal trans As SqlTransaction)

        ' Only the literal "False" disables weighted costing. Any other value lets the cost be
        ' written.
        If Utility.GetSystemConfigurationValue("Is_Weighted_Price") = "False" Then
            Exit Sub
        End If
        ''AllowUpdateSKUCost is checked as the Purchase Invoice has two operations save and Update (Invoice Modification)
        ''If updation operation then existing costing price remains same.

        If ProInv.AllowUpdateSKUCost = True Then
            Dim strSQL As String
            ' Overwrites the item's Avg_Cost_Price with the WeightedAvgCost prepared on the model,
            ' for example by SaveShopProductionInventory.
            strSQL = "UPDATE    tblProductItem  SET " & _
                                            "             Avg_Cost_Price = " & ProInv.WeightedAvgCost & _
                                            " WHERE     (Product_Item_ID = " & ProInv.Product_Item_ID & ")"

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            ProInv.ActivityLog.SQLType = "UPDATE"
            ProInv.ActivityLog.TableName = "tblProductItem"
            ProInv.ActivityLog.SQL = strSQL
            ' The cost change is logged on the caller's transaction through the model's
            ' ActivityLog.
            UtilityDAL.BuildSQLLog(ProInv.ActivityLog, trans)
        End If

    End Sub
    Private Shared Function SaveToWastage(ByVal ProInv As ProductionInventory, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim count As Integer

            ' All physical-inventory wastage is booked under the wastage head named 'PhyInv
            ' Wastage'.
            Dim strSQL As String = "select wastage_id from tblDefWastages where field_name ='PhyInv Wastage'"

            Dim WastageID As Integer = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
            ' The same count-then-update batch pattern as SaveShopInventory. The update takes
            ' transfer_quantity off the stored quantity, treating a NULL quantity as 0.
            strSQL = "  Select Count(*) from  tblShopWastage where shop_id ='" & ProInv.shop_id & "' and wastage_id ='" & WastageID & "' and product_item_id = '" & ProInv.Product_Item_ID & "' " & _
             " update tblShopWastage set  Qty = IsNull(qty,0)- (" & ProInv.transfer_quantity & ") " & _
             " where shop_id ='" & ProInv.shop_id & "' " & _
             " and wastage_id ='" & WastageID & "' " & _
             " and product_item_id = '" & ProInv.Product_Item_ID & "'"

            count = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)

            ' When no wastage row exists for this shop, head and item, one is inserted with
            ' transfer_quantity as its quantity.
            If count = 0 Then
                strSQL = "insert into tblShopWastage (shop_id, wastage_id, product_item_id, qty) " & _
                " values ('" & ProInv.shop_id & "'," & WastageID & ",'" & ProInv.Product_Item_ID & "','" & ProInv.transfer_quantity & "')"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
                ProInv.ActivityLog.SQLType = "INSERT"
            Else
                ProInv.ActivityLog.SQLType = "UPDATE"
            End If
            ProInv.ActivityLog.TableName = "tblShopWastage"
            ProInv.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(ProInv.ActivityLog, trans)
            strSQL = "Insert Into tblShopWastageDetails (Shop_ID, wastage_id, Product_Item_ID, Dated, Qty, Comments) " & _
           "VALUES (" & ProInv.shop_id & ", " & WastageID & ", " & ProInv.Product_Item_ID & ", '" &
                    ProInv.transaction_date & "', " & ProInv.transfer_quantity & ", '" & Replace(ProInv.comments, "'", "''") & "')"
            ProInv.ActivityLog.SQLType = "INSERT"
            ProInv.ActivityLog.TableName = "tblShopWastage"
            ProInv.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(ProInv.ActivityLog, trans)
        Catch ex As Exception
        End Try

    End Function

    Public Shared Function GetNextAssemblyInvoiceNo(ByVal intShopID As Integer) As Integer
        Try
            ' Assembly invoices are numbered 'AS' followed by digits. The prefix is dropped and
            ' the rest is read as an integer, so AS41 being the highest gives 42, and a shop with
            ' none gets 1.
            Dim strSQL As String = " select isnull(max(convert(int,substring(Invoice_no,3,len(Invoice_no)))),0) + 1 " & _
          "from  tblSupplierInvoice where  left(invoice_no,2) = 'AS' and shop_id = " & intShopID

            Dim objDal As New DALReports
            Dim dtRow As DataRow = objDal.ReturnDataRow(strSQL, Nothing)
            ' The first column of the returned row is the next number.
            Dim NextAssemblyInvoiceNo As Integer = dtRow(0)
            Return NextAssemblyInvoiceNo
        Catch ExSQL As SqlClient.SqlException
            Throw ExSQL
        Catch Ex As Exception
            Throw Ex
        End Try

    End Function

    Public Function GetPos_ID(ByVal Invoiceid As Integer, ByVal shopid As Integer) As String
        Try

            ' Follows the invoice through its supplier ledger rows (supp_account_id) to 'Vendor
            ' Purchase' account transactions recorded for the same shop. It returns the pos_code
            ' stored there.
            Dim strsql As String = " SELECT DISTINCT tblAccountTransactions.pos_code  FROM         tblSupplierInvoice INNER JOIN   tblSupplierAccounts ON tblSupplierInvoice.invoice_id = tblSupplierAccounts.transaction_id AND     tblSupplierInvoice.shop_id = tblSupplierAccounts.shop_id INNER JOIN     tblAccountTransactions ON tblSupplierAccounts.supp_account_id = tblAccountTransactions.Entity_id AND   tblSupplierAccounts.shop_id = tblAccountTransactions.shop_id  WHERE     (tblSupplierInvoice.invoice_id = " & Invoiceid & ") and tblSupplierInvoice.shop_id = " & shopid & " AND (tblAccountTransactions.transaction_entity = 'Vendor Purchase') "
            Dim DALReports As New DALReports
            Dim dtrow As DataRow
            Dim Pos_ID As String = ""
            dtrow = DALReports.ReturnDataRow(strsql, Nothing)
            ' An empty string is returned when there is no linked transaction or its pos_code is
            ' NULL. If several codes exist, only the first row's is used.
            If Not dtrow Is Nothing Then
                If Not IsDBNull(dtrow(0)) Then
                    Pos_ID = dtrow(0)
                End If
            End If
            Return Pos_ID
        Catch ex As Exception
            ' Errors are shown to the user in a critical message box instead of being passed on.
            MsgBox(ex.Message(), MsgBoxStyle.Critical)

        End Try
    End Function
    ''' <summary>The database server's date and time (as CBOCollectionDAL gives it).</summary>
    Public Shared Function GetServerDateTime() As Date
        Return CBOCollectionDAL.GetServerDateTime()
    End Function
End Class
