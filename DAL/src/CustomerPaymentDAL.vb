Imports System.Data.SqlClient
Imports Model
Imports System.Data
Imports Utility.Utility
''' <summary>
''' Data access for customer payments. It validates against member closings, inserts, updates and
''' deletes receipt rows in tblMemberReceipts with matching ledger rows in tblAccountTransactions
''' and shop balances, and runs read queries for listings and balance summaries. Add, Update and
''' Deleted each open their own connection and transaction and build SQL by string concatenation,
''' escaping text values with funSqlText. Writes are recorded through the payment's ActivityLog,
''' whose SQLType, TableName and SQL fields are overwritten before every BuildSQLLog call, so those
''' assignments must stay right before each call.
''' </summary>
Public Class CustomerPaymentDAL

    ''' <summary>
    ''' Runs three checks in order and either returns True or throws an Exception whose message
    ''' reaches the caller; it never returns False. The member must have at least one row in
    ''' tblMemberClosing. The PaymentNO must not already exist for this member as a CustPayment
    ''' receipt. TransactionDate must fall strictly after the member's latest closing date. The
    ''' Catch rethrows, so every failure, SQL or validation, goes straight to the caller.
    ''' </summary>
    Public Function IsValidateForSave(ByVal ObjMODALCustomerPayment As Model.CustomerPayment) As Boolean
        Dim strSql As String
        Dim strPaymentType As String = Utility.Utility.EnumTransactionType.CustPayment.ToString
        Try

            ' Only the existence of a closing row matters here; any row at all counts as the
            ' opening balance having been defined.
            strSql = "SELECT closing_date as LastClosing From tblMemberClosing Where (member_id =  " & ObjMODALCustomerPayment.Customer.MemberID & ")"
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                If objReader.HasRows = False Then
                    Throw New Exception("Define Customer Opening Balance First")
                End If
            End Using

            'Receipt Number Validation Check
            strSql = "SELECT member_receipt_id From tblMemberReceipts Where (receipt_no=N'" & funSqlText(ObjMODALCustomerPayment.PaymentNO) & _
            "') and (member_id =  " & ObjMODALCustomerPayment.Customer.MemberID & _
            ") and transaction_type='" & strPaymentType & "'"
            ' The duplicate check is scoped to the member and the CustPayment type, so the same
            ' PaymentNO may exist for another member or as a customer receipt. PaymentNO goes
            ' through funSqlText so a quote inside it does not end the literal.
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                If objReader.HasRows = True Then
                    Throw New Exception("Payment No already exists against Customer")
                End If
            End Using

            ' MAX without GROUP BY returns exactly one row even when nothing matches, so HasRows
            ' is True here and an empty result shows up as a NULL LastClosing, which passes
            ' validation.
            strSql = "SELECT max(closing_date) as LastClosing From tblMemberClosing Where (Member_id =  " & ObjMODALCustomerPayment.Customer.MemberID & ")"
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                If objReader.HasRows = True Then
                    objReader.Read()
                    If IsDBNull(objReader("LastClosing")) Then
                        Return True
                    End If
                    ' Equality is rejected as well: with the last closing at 23:59 on a day, a
                    ' payment at 10:00 that same day fails, and only a later instant passes.
                    If Convert.ToDateTime(objReader("LastClosing")) >= ObjMODALCustomerPayment.TransactionDate Then
                        Throw New Exception("Payment date must be greater than Last Closing of Customer" & objReader(0).ToString())
                    End If

                End If

            End Using


            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Checks an existing payment before it is changed or removed. dtTrans is compared with the
    ''' member's latest closing date, and so is the payment's TransactionDate; either being on or
    ''' before that closing throws. A member with no closing date, or only NULL ones, passes. Like
    ''' IsValidateForSave, it returns True or throws.
    ''' </summary>
    Public Function IsValidateForUpdateDelete(ByVal ObjMODALCustomerPayemnt As Model.CustomerPayment, ByVal dtTrans As Date) As Boolean
        Try
            Dim strSql As String
            strSql = "SELECT max(closing_date) as LastClosing From tblMemberClosing Where (member_id =  " & ObjMODALCustomerPayemnt.Customer.MemberID & ")"
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                If objReader.HasRows = True Then
                    objReader.Read()
                    If IsDBNull(objReader("LastClosing")) Then
                        Return True
                    Else
                        ' dtTrans is checked first, so when both dates are on or before the
                        ' closing, the delete/update message is the one raised.
                        If dtTrans <= Convert.ToDateTime(objReader("LastClosing")) Then
                            Throw New Exception("Payment can not be Deleted\Updated because " & vbCrLf & _
                            "Last closing date [" & objReader("LastClosing") & "] is greater than  the payment date")
                        End If
                        If Convert.ToDateTime(objReader("LastClosing")) >= ObjMODALCustomerPayemnt.TransactionDate Then
                            Throw New Exception("Payment date must be greater than Last Closing of Supplier [" & objReader("LastClosing") & "]")
                        End If
                    End If
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function IsValidateForDelete(ByVal ObjCustomerReceipt As Model.CustomerPayment) As Boolean
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example,
    ''' O'Neil becomes O''Neil. It does not add the surrounding quotes or the N prefix; callers
    ''' write those around it.
    ''' </summary>
    Private Function funSqlText(ByVal strValue As String) As String
        Return Replace(strValue, "'", "''")
    End Function

    ''' <summary>
    ''' Returns one more than the highest member_receipt_id in the given shop, or 1 when the shop
    ''' has none, through ISNULL; with a highest id of 41 it returns 42. Add uses it as the initial
    ''' member_receipt_id before the identity value replaces it.
    ''' </summary>
    Private Function funGetNewID(ByVal ShopId As Integer) As Integer

        Try

            Dim ID As Integer
            Dim strSQL As String
            strSQL = "SELECT   ISNULL(MAX(member_receipt_id),0)+1 AS ID " & _
                     " FROM         tblMemberReceipts" & _
                     " WHERE     (shop_id = " & ShopId & ")"

            Using dataReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If dataReader.HasRows = True Then
                    ' The aggregate yields a single row, so the loop body runs once and ID takes
                    ' that value.
                    Do While (dataReader.Read() = True)
                        ID = Convert.ToInt32(dataReader(0))
                    Loop
                End If
                Return ID
            End Using

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads credit_limit for the member and returns it as an Integer widened to Long, or -1 when
    ''' the member id has no row, which differs from a stored limit of 0. A NULL credit_limit makes
    ''' Convert.ToInt32 throw.
    ''' </summary>
    Private Function GetCustomerCreditLimit(ByVal pvCustomerID As Integer) As Long

        Try

            Dim strSQL As String
            Dim CreditLimit As Integer


            strSQL = "SELECT credit_limit From tblMemberInfo Where (member_id = " & pvCustomerID & ")"
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)

                If objReader.Read() Then
                    CreditLimit = Convert.ToInt32(objReader(0))
                    Return CreditLimit
                End If
                Return -1
            End Using

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Writes or adjusts the ledger side of a payment inside the caller's transaction. Action 1
    ''' inserts two linked rows into tblAccountTransactions and then adds the amount to the shop
    ''' balance. Action 2 adjusts the shop balance and then rewrites the existing ledger rows.
    ''' Action 3 only adjusts the shop balance and returns. strTransactionEntity picks the account
    ''' head by its field_name. intTransactionMode picks both the credit_for tag and which date goes
    ''' into transaction_date. It returns True or throws.
    ''' </summary>
    Private Function funSaveCustomerAndVendorAccounts(ByRef ObjCustomerPayment As Model.CustomerPayment, ByVal Transdate As Date, ByVal Trans As SqlClient.SqlTransaction, Optional ByVal Transaction_comments As String = "", Optional ByVal Action As Integer = 1, Optional ByVal strTransactionEntity As String = "", Optional ByVal intTransactionMode As Integer = 1) As Boolean
        Try
            ''''Action: Delete=3, Edit=2, Add=1
            'strTransactionEntity: Credit Card=Credit Card,Bank Cheque=Bank Cheque,Customer=Customer
            Dim Accountid As Long

            Dim digits As Integer = 2

            Dim strSql As String
            Dim objcommon As New CommonDAL
            Dim dtDateTime As Date = CBOCollectionDAL.GetServerDateTime()

            ' Joins the date part of Transdate with the server's time of day through a string
            ' round trip; a server time of 14:07:09 gives 14:07:09 on Transdate's day. The text is
            ' formatted and parsed back under the current culture's date settings.
            dtDateTime = Format(CDate(CStr(Transdate.Date) & " " & Format(dtDateTime, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")

            ' The amount is negated on the caller's object, which is passed ByRef, so a payment of
            ' 500 is booked as -500 in every statement below and the caller sees -500 after this
            ' returns. A second call on the same object would flip it back to 500.
            ObjCustomerPayment.Amount = ObjCustomerPayment.Amount * -1.0
            ' For Action 2 and Action 3, the shop balance is adjusted by the negated amount before
            ' anything else; Action 3 stops there and writes no ledger rows.
            If Action = 2 Then
                'remove shop account balance for previous  value
                MaintainShopAccountBalanceForEntityAccounts(ObjCustomerPayment, Trans, strTransactionEntity)

            ElseIf Action = 3 Then
                'remove shop account balance for previous  value
                MaintainShopAccountBalanceForEntityAccounts(ObjCustomerPayment, Trans, strTransactionEntity)
                Return True
            End If
            ' Scans all account heads and keeps the account_id of the last row whose field_name
            ' equals strTransactionEntity. If none matches, Accountid stays 0 and the rows below
            ' carry account 0. The value passes through Single before becoming Long.
            strSql = "select account_id, field_name  from tblDefAccountHeads "
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                Do While (objReader.Read = True)
                    If strTransactionEntity = Convert.ToString(objReader("field_name")) Then

                        Accountid = CLng(Convert.ToSingle(objReader("Account_id")))
                    End If
                Loop
            End Using

            ' Edit rewrites every ledger row of this payment in the shop that carries the mode's
            ' credit_for tag. That covers both rows written by Action 1, since they share
            ' entity_id and credit_for.
            If Action = 2 Then
                ' Every caller in this class passes 2 as intTransactionMode, and which branch that
                ' selects depends on the value of TransactionMode.Accural. The Accural branch tags
                ' rows 'Customer Sales'; the other branch tags them 'Vendor Cash Purchase'.
                If intTransactionMode = TransactionMode.Accural Then
                    strSql = "update tblAccountTransactions set " & _
                                    " transaction_date= '" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                                    " transaction_Time= '" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                                    " amount= " & Math.Round(ObjCustomerPayment.Amount, digits) & ", " & _
                                    " comments = '" & funSqlText(Transaction_comments) & "' ,account_id='" & Accountid & "'" & _
                                    " where entity_id=" & ObjCustomerPayment.CustomerPaymentID & " and " & _
                                     "  credit_for = 'Customer Sales' " & _
                                      "  and shop_id =" & ObjCustomerPayment.Shop.ShopID & ""

                Else
                    strSql = "update tblAccountTransactions set " & _
                                    " transaction_date= '" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                                    " transaction_Time= '" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                                    " amount= " & Math.Round(ObjCustomerPayment.Amount, digits) & ", " & _
                                    " comments = '" & funSqlText(Transaction_comments) & "', account_id='" & Accountid & "' " & _
                                    " where entity_id=" & ObjCustomerPayment.CustomerPaymentID & " and " & _
                                     "  credit_for = 'Vendor Cash Purchase'" & _
                                      "  and shop_id =" & ObjCustomerPayment.Shop.ShopID & ""
                End If

                ' Amounts are rounded to two places before being concatenated; for example,
                ' -123.456 is written as -123.46.
                SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSql)
                ObjCustomerPayment.ActivityLog.SQLType = "Update"
                ObjCustomerPayment.ActivityLog.TableName = "tblAccountTransactions"
                ObjCustomerPayment.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(ObjCustomerPayment.ActivityLog, Trans)

            End If
            ' Insert writes a header row first and reads its identity through ident_current in the
            ' same batch. It then writes a second row whose account_record_id points at that
            ' header. Both rows carry the same account, amount, entity id and tag.
            If Action = 1 Then

                Dim lnghead As Long


                If intTransactionMode = TransactionMode.Accural Then
                    strSql = "insert into tblAccountTransactions " & _
                                "(shop_id, account_id, transaction_date, amount, " & _
                                "Transaction_Entity, Entity_id, Comments,credit_for,transaction_time,pos_code) " & _
                                "values (" & ObjCustomerPayment.Shop.ShopID & _
                                "," & Accountid & ", '" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & Math.Round(ObjCustomerPayment.Amount, digits) & _
                                ",'" & strTransactionEntity & "'," & ObjCustomerPayment.CustomerPaymentID & ",'" & funSqlText(Transaction_comments) & "','Customer Sales','" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "' ,'" & funSqlText(ObjCustomerPayment.PostCode) & "') select ident_current('tblAccountTransactions')"

                Else
                    ' In this mode transaction_date comes from Transdate, the date the caller
                    ' derived from the server clock and the shift setting, while transaction_time
                    ' still holds the payment's TransactionDate.
                    strSql = "insert into tblAccountTransactions " & _
                              "(shop_id, account_id, transaction_date, amount, " & _
                              "Transaction_Entity, Entity_id, Comments,credit_for,transaction_time,pos_code) " & _
                              "values (" & ObjCustomerPayment.Shop.ShopID & _
                              "," & Accountid & ", '" & Format(Transdate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & Math.Round(ObjCustomerPayment.Amount, digits) & _
                              ",'" & strTransactionEntity & "'," & ObjCustomerPayment.CustomerPaymentID & ",'" & funSqlText(Transaction_comments) & "','Vendor Cash Purchase','" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "' ,'" & funSqlText(ObjCustomerPayment.PostCode) & "') select ident_current('tblAccountTransactions')"

                End If

                lnghead = Convert.ToInt64((SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSql)))
                If intTransactionMode = TransactionMode.Accural Then
                    strSql = "insert into tblAccountTransactions " & _
                                "(account_record_id , shop_id, account_id, transaction_date, amount, " & _
                                "Transaction_Entity, Entity_id, Comments,credit_for,transaction_time,pos_code) " & _
                                "values (" & lnghead & " , " & ObjCustomerPayment.Shop.ShopID & _
                                "," & Accountid & ", '" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & Math.Round(ObjCustomerPayment.Amount, digits) & _
                                ",'" & strTransactionEntity & "'," & ObjCustomerPayment.CustomerPaymentID & ",'" & funSqlText(Transaction_comments) & "','Customer Sales','" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "' ,'" & funSqlText(ObjCustomerPayment.PostCode) & "')"

                Else
                    strSql = "insert into tblAccountTransactions " & _
                             "(account_record_id , shop_id, account_id, transaction_date, amount, " & _
                             "Transaction_Entity, Entity_id, Comments,credit_for,transaction_time,pos_code) " & _
                             "values (" & lnghead & " , " & ObjCustomerPayment.Shop.ShopID & _
                             "," & Accountid & ", '" & Format(Transdate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & Math.Round(ObjCustomerPayment.Amount, digits) & _
                             ",'" & strTransactionEntity & "'," & ObjCustomerPayment.CustomerPaymentID & ",'" & funSqlText(Transaction_comments) & "','Vendor Cash Purchase','" & Format(ObjCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "' ,'" & funSqlText(ObjCustomerPayment.PostCode) & "')"

                End If
                ' Only the second insert statement is passed to the SQL log; the header insert is
                ' not logged separately.
                ObjCustomerPayment.ActivityLog.SQLType = "Insert"
                ObjCustomerPayment.ActivityLog.TableName = "tblAccountTransactions"
                ObjCustomerPayment.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(ObjCustomerPayment.ActivityLog, Trans)
                ' The balance is adjusted after both ledger rows are written, using the already
                ' negated amount.
                If Action = 1 Then
                    MaintainShopAccountBalanceForEntityAccounts(ObjCustomerPayment, Trans, strTransactionEntity)
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Adds the payment's Amount, as it stands on the object, to Accumulative_balance of the shop's
    ''' row for the account named by strTransactionEntity; with Amount -500 the balance drops by
    ''' 500. Because funSaveCustomerAndVendorAccounts negates Amount first, the sign here is the
    ''' reverse of the entered payment. The update is issued with the connection string and no
    ''' transaction argument, while the log entry is written with Trans.
    ''' </summary>
    Private Sub MaintainShopAccountBalanceForEntityAccounts(ByRef ObjCustomerPayment As Model.CustomerPayment, ByVal Trans As SqlClient.SqlTransaction, ByVal strTransactionEntity As String)
        Dim strsql As String
        strsql = "Update tblAccountShopBAB set   Accumulative_balance = Accumulative_balance + " & Val(ObjCustomerPayment.Amount) & "  where shop_id =" & ObjCustomerPayment.Shop.ShopID & " and Account_id =" & GetAccountID(strTransactionEntity) & ""
        SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strsql, Nothing)

        ObjCustomerPayment.ActivityLog.SQLType = "Update"
        ObjCustomerPayment.ActivityLog.TableName = "tblAccountShopBAB"
        ObjCustomerPayment.ActivityLog.SQL = strsql
        UtilityDAL.BuildSQLLog(ObjCustomerPayment.ActivityLog, Trans)
    End Sub
    ''' <summary>
    ''' Returns the account_id of the last tblDefAccountHeads row whose field_name equals Ac_Name,
    ''' or 0 when none match. As in funSaveCustomerAndVendorAccounts, the value passes through
    ''' Single before becoming Long.
    ''' </summary>
    Private Function GetAccountID(ByVal Ac_Name As String) As Long
        Dim lngAc_Id As Long = 0
        Dim strsql As String = "select account_id from tblDefAccountHeads where field_name ='" & Ac_Name & "'"
        Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strsql)
            If objReader.HasRows = True Then
                Do While (objReader.Read = True)

                    lngAc_Id = CLng(Convert.ToSingle(objReader("account_id")))
                Loop
            Else
                lngAc_Id = 0
            End If
        End Using
        Return lngAc_Id
    End Function
    ''' <summary>
    ''' Saves a new payment: the receipt row, then ledger rows and the shop balance for the payment
    ''' type, then an activity log entry. All of this runs on one transaction that is committed at
    ''' the end, or rolled back on any exception before the exception is rethrown. The checks in
    ''' IsValidateForSave are not repeated here. On return, CustomerPaymentID holds the new identity
    ''' and Amount has been negated by funSaveCustomerAndVendorAccounts.
    ''' </summary>
    Public Function Add(ByVal objCustomerPayment As Model.CustomerPayment) As Boolean


        Dim objcnnection As New SqlConnection(SQLHelper.CON_STR)
        Dim dtTrans As Date
        Dim dtTransactionTime As DateTime
        Dim strPaymentType As String = Utility.Utility.EnumTransactionType.CustPayment.ToString

        ' The connection is opened and the transaction begun before Try, so a failure there
        ' propagates without a rollback. After that, Finally closes the connection on every path,
        ' including Exit Function.
        objcnnection.Open()
        Dim objTrans As SqlClient.SqlTransaction
        objTrans = objcnnection.BeginTransaction
        Try
            Dim strShiftType As String

            strShiftType = Utility.Utility.GetSystemConfigurationValue("Shift_Type")
            Dim strsql As String = "Select Getdate()"
            ' The server clock is read with the connection string rather than objTrans. With
            ' Shift_Type "Time", the value is only formatted and parsed back. Otherwise it moves
            ' to 23:59 of the same day; for example, a server time of 14:05 becomes 23:59 that
            ' day. dtTrans is later passed as Transdate.
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strsql)
                Do While (objReader.Read = True)
                    dtTrans = Convert.ToDateTime(objReader(0))
                Loop
                If strShiftType = "Time" Then
                    dtTrans = Format(dtTrans, "")
                Else
                    dtTrans = New Date(dtTrans.Year, dtTrans.Month, dtTrans.Day, 23, 59, 0)
                End If
                dtTransactionTime = New DateTime(dtTrans.Year, dtTrans.Month, dtTrans.Day, Now.Hour, Now.Minute, Now.Second)
            End Using
            'get current server date for Account Entries
            dtTransactionTime = CBOCollectionDAL.GetServerDateTime()
            ' Starts from MAX+1 for the shop; the insert below stores it in member_receipt_id, and
            ' SCOPE_IDENTITY then replaces CustomerPaymentID with the row's identity.
            objCustomerPayment.CustomerPaymentID = funGetNewID(objCustomerPayment.Shop.ShopID)

            ' A CreditCardID of 0 is written as SQL NULL. Text values are escaped and prefixed
            ' with N, while numeric values are concatenated as they convert to string.
            strsql = "insert into tblMemberReceipts (member_receipt_id," & _
                     "shop_id, member_id, receipt_no," & _
                     "transaction_date, amount, bank_name, cheque_no, payment_type_id,transaction_type,comments,transaction_time,pos_code,MemberShop_ID,CreditCard_ID) " & _
                     " values (" & objCustomerPayment.CustomerPaymentID & ", " & _
                     objCustomerPayment.Shop.ShopID & "," & _
                     objCustomerPayment.Customer.MemberID & ",N'" & _
                     funSqlText(objCustomerPayment.PaymentNO) & "','" & _
                     Format(objCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                     objCustomerPayment.Amount & ",N'" & funSqlText(objCustomerPayment.BankName) & "',N'" & funSqlText(objCustomerPayment.ChequeNo) & "', " & objCustomerPayment.PaymentTypeID & ",'" & strPaymentType & "',N'" & funSqlText(objCustomerPayment.Comments) & "','" & Format(objCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "',N'" & funSqlText(objCustomerPayment.PostCode) & "'," & objCustomerPayment.MemberShopID & "," & IIf(objCustomerPayment.CreditCard.CreditCardID = 0, "NULL", objCustomerPayment.CreditCard.CreditCardID) & ") " & _
                     "  Select SCOPE_IDENTITY()"

            ' From here, CustomerPaymentID is the identity value. It is used by the update below,
            ' as the ledger entity_id and as the log reference.
            objCustomerPayment.CustomerPaymentID = Convert.ToInt32(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strsql))

            ' This statement is only stored in the SQL log and never executed; it restates the
            ' insert with the identity filled into both pk_id and member_receipt_id.
            strsql = "insert into tblMemberReceipts (pk_id, member_receipt_id," & _
                  "shop_id, member_id, receipt_no," & _
                  "transaction_date, amount, bank_name, cheque_no, payment_type_id,transaction_type,comments,transaction_time,pos_code,MemberShop_ID,CreditCard_ID)  values (" & objCustomerPayment.CustomerPaymentID & " , " & objCustomerPayment.CustomerPaymentID & ", " & _
                  objCustomerPayment.Shop.ShopID & "," & _
                  objCustomerPayment.Customer.MemberID & ",N'" & _
                  funSqlText(objCustomerPayment.PaymentNO) & "','" & _
                  Format(objCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                  objCustomerPayment.Amount & ",N'" & funSqlText(objCustomerPayment.BankName) & "',N'" & funSqlText(objCustomerPayment.ChequeNo) & "', " & objCustomerPayment.PaymentTypeID & ",'" & strPaymentType & "',N'" & funSqlText(objCustomerPayment.Comments) & "','" & Format(objCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "',N'" & funSqlText(objCustomerPayment.PostCode) & "'," & objCustomerPayment.MemberShopID & "," & IIf(objCustomerPayment.CreditCard.CreditCardID = 0, "NULL", objCustomerPayment.CreditCard.CreditCardID) & ") "
            objCustomerPayment.ActivityLog.SQLType = "INSERT"
            objCustomerPayment.ActivityLog.TableName = "tblMemberReceipts"
            objCustomerPayment.ActivityLog.SQL = strsql
            UtilityDAL.BuildSQLLog(objCustomerPayment.ActivityLog, objTrans)

            ' Aligns member_receipt_id with the identity. For example, an initial 42 from
            ' funGetNewID and an identity of 1057 leave the row with member_receipt_id 1057. That
            ' is the key Update and Deleted match on, together with shop_id.
            strsql = "update tblMemberReceipts Set member_receipt_id=pk_id where pk_id=" & objCustomerPayment.CustomerPaymentID
            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strsql)
            objCustomerPayment.ActivityLog.SQLType = "UPDATE"
            objCustomerPayment.ActivityLog.TableName = "tblMemberReceipts"
            objCustomerPayment.ActivityLog.SQL = strsql
            UtilityDAL.BuildSQLLog(objCustomerPayment.ActivityLog, objTrans)

            ' The payment type selects the account head: Credit Card, Bank Cheque, or Customer for
            ' every other type. funSaveCustomerAndVendorAccounts returns True or throws, so
            ' failures reach the Catch blocks; the Else branches would roll back and return False.
            If objCustomerPayment.PaymentTypeID = Utility.Utility.PaymentType.CreditCard Then


                If funSaveCustomerAndVendorAccounts(objCustomerPayment, dtTrans, objTrans, "Customer Payment By Credit Card; Payment No is " & objCustomerPayment.PaymentNO & "", 1, "Credit Card", 2) Then
                Else
                    objTrans.Rollback()
                    Exit Function
                End If
            ElseIf objCustomerPayment.PaymentTypeID = Utility.Utility.PaymentType.BankChecque Then

                If funSaveCustomerAndVendorAccounts(objCustomerPayment, dtTrans, objTrans, "Customer Payment By Check; Payment No is " & objCustomerPayment.PaymentNO & "", 1, "Bank Cheque", 2) Then
                Else
                    objTrans.Rollback()
                    Exit Function
                End If
            Else

                If funSaveCustomerAndVendorAccounts(objCustomerPayment, dtTrans, objTrans, "Customer Payment By Cash; Payment No is " & objCustomerPayment.PaymentNO & "", 1, "Customer", 2) Then
                Else
                    objTrans.Rollback()
                    Exit Function
                End If
            End If

            ' The activity entry uses the identity as LogRef and is written in the same
            ' transaction just before the commit.
            objCustomerPayment.ActivityLog.FormAction = "Save"
            objCustomerPayment.ActivityLog.LogRef = objCustomerPayment.CustomerPaymentID
            objCustomerPayment.ActivityLog.RefType = "Customer Payment ID"
            UtilityDAL.BuildActivityLog(objCustomerPayment.ActivityLog, objTrans)
            objTrans.Commit()

            Return True
        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objcnnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Lists a customer's payments as a DataTable named after
    ''' EnumHashTableKeyConstants.CustomerPayments, newest id first. A ShopId of 0 or below returns
    ''' payments from every shop; a positive value limits the list to that shop. Amount is rounded
    ''' to a whole number, and [Payment Type] comes from the column expression held in
    ''' gstrInputLanguage. Inner joins drop rows that lack a member in the same shop or a matching
    ''' tblPaymentType entry. The credit card join is outer, so a payment without a card still
    ''' appears with NULL card fields.
    ''' </summary>
    Public Function GetAll(ByVal CustomerId As Integer, Optional ByVal ShopId As Integer = 0) As DataTable
        Dim objCustomerpayment As SqlDataAdapter
        Dim strPaymentType As String = Utility.Utility.EnumTransactionType.CustPayment.ToString
        Try
            Dim strsql As String = ""
            ' Customer Code is zero-padded parts joined with dashes: shop code padded to 3,
            ' member_no to 6, percentage_code as is, and the duplicate number to 2. Shop code "7",
            ' member 45, percentage code 10 and duplicate 1 give 007-000045-10-01.
            strsql = "SELECT     dbo.tblMemberReceipts.member_receipt_id AS [Customer Payment ID], dbo.tblMemberReceipts.receipt_no AS [Customer Payment No], " & _
             " dbo.tblMemberReceipts.transaction_date AS [Customer Payment Date], CONVERT(Numeric(20, 0), ROUND(dbo.tblMemberReceipts.amount, 0))  " & _
             " AS [Customer Payment Amount], dbo.tblMemberReceipts.bank_name AS [Bank Name], " & _
             "dbo.tblMemberReceipts.cheque_no AS [Cheque No],   dbo.tblMemberReceipts.payment_type_id AS [Payment Type_ID]," & Utility.Utility.gstrInputLanguage & " AS [Payment Type], " & _
             " dbo.tblMemberReceipts.comments AS Comments, dbo.tblMemberInfo.member_name AS [Customer Name], " & _
             " dbo.tblMemberReceipts.shop_id AS [Shop ID], dbo.tblMemberReceipts.member_id AS [Customer ID], " & _
             " RIGHT('000' + dbo.tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), dbo.tblMemberInfo.member_no), 6) " & _
             " + '-' + CONVERT(varchar(2), dbo.tblDefMemberTypes.percentage_code)" & _
             " + '-' + RIGHT('0' + CONVERT(varchar(2), dbo.tblMemberInfo.card_duplicate_no),2)" & _
             " AS [Customer Code], dbo.tblMemberInfo.credit_limit AS [Credit Limit],dbo.tblMemberReceipts.CreditCard_ID as [Credit Card ID],dbo.tblDefCreditCards.field_name as [Credit Card]" & _
             " FROM         dbo.cboTableCollection INNER JOIN " & _
             " dbo.tblMemberReceipts ON dbo.cboTableCollection.cboID = dbo.tblMemberReceipts.payment_type_id INNER JOIN " & _
             " dbo.tblMemberInfo ON dbo.tblMemberReceipts.member_id = dbo.tblMemberInfo.member_id AND " & _
             "  dbo.tblMemberReceipts.shop_id = dbo.tblMemberInfo.shop_id INNER JOIN " & _
             " dbo.tblDefShops ON dbo.tblMemberInfo.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
             " dbo.tblDefMemberTypes ON dbo.tblMemberInfo.member_type_id = dbo.tblDefMemberTypes.member_type_id LEFT OUTER JOIN " & _
             " dbo.tblDefCreditCards ON dbo.tblMemberReceipts.CreditCard_ID = dbo.tblDefCreditCards.credit_card_id" & _
             " WHERE (dbo.tblMemberReceipts.transaction_type = '" & strPaymentType & "') " & _
             " AND (tblMemberReceipts.member_id = " & CustomerId & ") and " & _
             " CboTableName='tblPaymentType'"
            If ShopId > 0 Then
                strsql += " and (tblMemberReceipts.shop_id = " & ShopId & ")"
            End If
            strsql &= " ORDER BY [Customer Payment ID] DESC "
            ' The adapter is built from the connection string, so Fill opens and closes its own
            ' connection.
            objCustomerpayment = New SqlDataAdapter(strsql, SQLHelper.CON_STR)

            Dim dt As New DataTable(EnumHashTableKeyConstants.CustomerPayments.ToString)

            objCustomerpayment.Fill(dt)

            Return dt

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objCustomerpayment = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an existing payment row matched by member_receipt_id and shop_id. It then adjusts
    ''' the ledger rows and shop balance through funSaveCustomerAndVendorAccounts with Action 2. All
    ''' of this runs in one transaction, committed at the end or rolled back on an exception.
    ''' Shop.ShopID only selects the row and is not changed. Like Add, it leaves Amount negated on
    ''' the object.
    ''' </summary>
    Public Function Update(ByVal objCustomerPayment As Model.CustomerPayment) As Boolean

        Dim objcnnection As New SqlConnection(SQLHelper.CON_STR)
        Dim dtTrans As Date
        Dim dtTransactionTime As Date
        objcnnection.Open()
        Dim objTrans As SqlClient.SqlTransaction
        objTrans = objcnnection.BeginTransaction
        Try
            Dim strShiftType As String
            strShiftType = Utility.Utility.GetSystemConfigurationValue("Shift_Type")
            Dim strsql As String = "Select Getdate()"
            ' Uses the same server clock and Shift_Type handling as Add; dtTrans becomes the
            ' Transdate for the ledger rows.
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strsql)
                Do While (objReader.Read = True)
                    dtTrans = Convert.ToDateTime(objReader(0))
                    dtTransactionTime = Convert.ToDateTime(objReader(0))

                Loop
                If strShiftType = "Time" Then
                    dtTrans = Format(dtTrans, "")
                Else
                    dtTrans = New Date(dtTrans.Year, dtTrans.Month, dtTrans.Day, 23, 59, 0)
                End If
                dtTransactionTime = New DateTime(dtTrans.Year, dtTrans.Month, dtTrans.Day, Now.Hour, Now.Minute, Now.Second)
            End Using
            dtTransactionTime = CBOCollectionDAL.GetServerDateTime()

            ' A CreditCardID of 0 becomes NULL, replacing any card previously stored on the row.
            strsql = "Update tblMemberReceipts set " & _
                    " member_id = " & objCustomerPayment.Customer.MemberID & "," & _
                    " receipt_no= N'" & funSqlText(objCustomerPayment.PaymentNO) & "'," & _
                    "transaction_date = '" & Format(objCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                    " amount =" & objCustomerPayment.Amount & "," & _
                    " bank_name = N'" & funSqlText(objCustomerPayment.BankName) & "', " & _
                    "cheque_no =N'" & funSqlText(objCustomerPayment.ChequeNo) & "', " & _
                    "payment_type_id = " & objCustomerPayment.PaymentTypeID & "," & _
                    "comments = N'" & funSqlText(objCustomerPayment.Comments) & "', " & _
                    "transaction_time = '" & Format(objCustomerPayment.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & _
                    "MemberShop_ID=" & objCustomerPayment.MemberShopID & ",pos_code= N'" & funSqlText(objCustomerPayment.PostCode) & "'," & _
                    "CreditCard_ID=" & IIf(objCustomerPayment.CreditCard.CreditCardID = 0, "Null", objCustomerPayment.CreditCard.CreditCardID) & "" & _
                    " where member_receipt_id = " & objCustomerPayment.CustomerPaymentID & _
                    " and shop_id =" & objCustomerPayment.Shop.ShopID & ""
            ' The SQL log entry is built before the update statement runs; both use objTrans.
            objCustomerPayment.ActivityLog.SQLType = "UPDATE"
            objCustomerPayment.ActivityLog.TableName = "tblMemberReceipts"
            objCustomerPayment.ActivityLog.SQL = strsql
            UtilityDAL.BuildSQLLog(objCustomerPayment.ActivityLog, objTrans)

            Dim RowsEffected As Long
            Dim I As Integer = SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strsql, Nothing, RowsEffected)
            ' Uses the same payment type to account head mapping as Add. With Action 2, the shop
            ' balance receives the negated current amount, and the existing ledger rows are
            ' rewritten with that amount.
            If objCustomerPayment.PaymentTypeID = Utility.Utility.PaymentType.CreditCard Then

                If funSaveCustomerAndVendorAccounts(objCustomerPayment, dtTrans, objTrans, "Customer Payment By Credit Card; Payment No is " & objCustomerPayment.PaymentNO & "", 2, "Credit Card", 2) Then
                Else
                    objTrans.Rollback()
                    Exit Function
                End If
            ElseIf objCustomerPayment.PaymentTypeID = Utility.Utility.PaymentType.BankChecque Then

                If funSaveCustomerAndVendorAccounts(objCustomerPayment, dtTrans, objTrans, "Customer Payment By Check; Payment No is " & objCustomerPayment.PaymentNO & "", 2, "Bank Cheque", 2) Then
                Else
                    objTrans.Rollback()
                    Exit Function
                End If
            Else

                If funSaveCustomerAndVendorAccounts(objCustomerPayment, dtTrans, objTrans, "Customer Payment By Cash; Payment No is " & objCustomerPayment.PaymentNO & "", 2, "Customer", 2) Then
                Else
                    objTrans.Rollback()
                    Exit Function
                End If
            End If
            objCustomerPayment.ActivityLog.FormAction = "Update"
            objCustomerPayment.ActivityLog.LogRef = objCustomerPayment.CustomerPaymentID
            objCustomerPayment.ActivityLog.RefType = "Customer Payment ID"


            UtilityDAL.BuildActivityLog(objCustomerPayment.ActivityLog, objTrans)

            objTrans.Commit()


            Return True

        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objcnnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes a payment's ledger rows tagged 'Customer Sales' for this entity and shop, then its
    ''' receipt row, logging each step in one transaction. Only CustomerPaymentID and Shop.ShopID
    ''' select rows; other fields only feed the activity log. No call to
    ''' MaintainShopAccountBalanceForEntityAccounts is made here.
    ''' </summary>
    Public Function Deleted(ByVal ObjCustomerPayment As Model.CustomerPayment) As Boolean

        Dim objcnnection As New SqlConnection(SQLHelper.CON_STR)
        Dim dtTrans As Date

        objcnnection.Open()
        Dim objTrans As SqlClient.SqlTransaction
        objTrans = objcnnection.BeginTransaction


        Try
            Dim strShiftType As String
            strShiftType = Utility.Utility.GetSystemConfigurationValue("Shift_Type")
            Dim strsql As String = "Select Getdate()"
            ' dtTrans is derived as in Add, except that the non-Time case is built as 11:59 pm
            ' from a formatted string parsed under the current culture.
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strsql)
                Do While (objReader.Read = True)
                    dtTrans = Convert.ToDateTime(objReader(0))
                Loop
                If strShiftType = "Time" Then
                    dtTrans = Format(dtTrans, "")
                Else
                    dtTrans = CDate(Format(dtTrans, "dd/MMM/yyyy") & " 11:59:00 pm")

                End If

            End Using

            'delete transaction from tblAccountsTransacion table against sales
            strsql = "Delete from  tblAccountTransactions  " & _
                        " where entity_id=" & ObjCustomerPayment.CustomerPaymentID & " and " & _
                         "  credit_for = 'Customer Sales' " & _
                          "  and shop_id =" & ObjCustomerPayment.Shop.ShopID & ""

            ' Ledger rows are deleted first, then the receipt row, inside the same transaction, so
            ' both deletes commit or roll back together.
            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strsql)

            ObjCustomerPayment.ActivityLog.SQLType = "DELETE"
            ObjCustomerPayment.ActivityLog.TableName = "tblAccountTransactions"
            ObjCustomerPayment.ActivityLog.SQL = strsql
            UtilityDAL.BuildSQLLog(ObjCustomerPayment.ActivityLog, objTrans)

            strsql = "Delete from tblMemberReceipts " & _
                    " where (member_receipt_id  = " & ObjCustomerPayment.CustomerPaymentID & ") and " & _
                    "(shop_id =" & ObjCustomerPayment.Shop.ShopID & ")"

            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strsql)
            ObjCustomerPayment.ActivityLog.SQLType = "DELETE"
            ObjCustomerPayment.ActivityLog.TableName = "tblMemberReceipts"
            ObjCustomerPayment.ActivityLog.SQL = strsql
            UtilityDAL.BuildSQLLog(ObjCustomerPayment.ActivityLog, objTrans)
            ObjCustomerPayment.ActivityLog.FormAction = "DELETE"
            ObjCustomerPayment.ActivityLog.LogRef = ObjCustomerPayment.CustomerPaymentID
            ObjCustomerPayment.ActivityLog.RefType = "Customer Payment ID"
            UtilityDAL.BuildActivityLog(ObjCustomerPayment.ActivityLog, objTrans)
            objTrans.Commit()

            Return True
        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objcnnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the member's latest closing_date, limited to one shop when shopID is not 0. With no
    ''' closing, or only NULL dates, it returns the fixed early DateTime built below as a sentinel.
    ''' CalculateSalesAgainstCustomer recognises that sentinel by comparing against a point 100
    ''' years before now.
    ''' </summary>
    Public Function GetLastClosing(ByVal CustomerID As Integer, Optional ByVal shopID As Integer = 0) As Date
        Dim objtable As SqlDataAdapter
        Dim closingdate As Date
        Try
            Dim stsql As String = "SELECT max(closing_date) LastClosing From tblMemberClosing Where (member_id =  " & CustomerID & ")" & IIf(shopID <> 0, " AND shop_id = " & shopID, "")

            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, stsql)
                If objReader.HasRows = True Then

                    Do While objReader.Read = True

                        ' Because MAX returns one row, a member without closings takes this NULL
                        ' branch; the outer Else covers a reader with no rows.
                        If Not IsDBNull(objReader("LastClosing")) Then

                            closingdate = Convert.ToDateTime(objReader("LastClosing"))
                        Else
                            closingdate = New DateTime(1900, 1, 1)
                        End If
                    Loop
                Else
                    closingdate = New DateTime(1900, 1, 1)
                End If
            End Using


            Return closingdate
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objtable = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns closing_balance of the member's closing row at exactly ClosingDate, or 0 when none
    ''' exists; if several rows match, the last one read wins. The date is embedded through its
    ''' default string conversion, so the match depends on the server parsing that text back to the
    ''' same value.
    ''' </summary>
    Public Function GetClosingBalance(ByVal CustomerID As Integer, ByVal ClosingDate As Date) As Double
        Dim objtable As SqlDataAdapter
        Dim ClosingBalance As Double
        Try
            Dim stsql As String
            stsql = "SELECT closing_balance From tblMemberClosing Where (member_id =  " & CustomerID & ") AND (closing_date=  '" & IIf(IsDBNull(ClosingDate), Date.Now, ClosingDate) & "')"
            Using objReader As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, stsql)
                If objReader.HasRows = True Then

                    Do While objReader.Read = True
                        ClosingBalance = Convert.ToDouble(objReader("closing_balance"))
                    Loop

                Else
                    ClosingBalance = 0
                End If
            End Using


            Return ClosingBalance
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objtable = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fills the payment object with figures for the period since the member's last closing. These
    ''' are the last closing date, the balance at that closing, credit sales, customer receipts and
    ''' customer payments for the payment's shop. It returns True or throws. The object's fields are
    ''' set only after every query has succeeded.
    ''' </summary>
    Public Function CalculateSalesAgainstCustomer(ByRef ObjModalPayment As Model.CustomerPayment) As Boolean
        Dim Sales As Double = 0
        Dim SalesReturn As Double = 0

        Dim DatetoClose As Date
        Dim ServerDate As Date
        Dim dblClosingBalance As Double
        Dim dblClosingAmount As Double
        Dim strPaymentType As String = Utility.Utility.EnumTransactionType.CustPayment.ToString
        Dim strReceiptType As String = Utility.Utility.EnumTransactionType.CustReceipt.ToString
        Try

            Dim strSQL As String
            Dim objReader As SqlClient.SqlDataReader


            ServerDate = CBOCollectionDAL.GetServerDateTime()

            ' GetLastClosing is called without a shop, so the closing date spans all shops, while
            ' the sums below are limited to the payment's shop.
            DatetoClose = GetLastClosing(ObjModalPayment.Customer.MemberID)

            ' Catches the sentinel from GetLastClosing and switches to the Business_Start_Date
            ' configuration value. That value is then treated as the closing date everywhere
            ' below, including the balance lookup.
            If DatetoClose < Now.Date.AddYears(-100) Then
                DatetoClose = Convert.ToDateTime(Utility.Utility.GetSystemConfigurationValue("Business_Start_Date"))

            End If
            ''get last closing balance of the customer
            dblClosingBalance = GetClosingBalance(ObjModalPayment.Customer.MemberID, IIf(IsDBNull(DatetoClose), Date.Now, DatetoClose))


            ''get credit sales amount from last closing till now against customer and shop
            strSQL = "SELECT ISNULL(SUM(NT_amount),0) AS totalSales From tblSales"
            ' Credit sales are compared as 'yyyy-MM-dd' text cut from style 120, where text order
            ' matches date order. The window includes the closing day itself and runs through the
            ' server date, so a sale made on the closing day counts.
            strSQL = strSQL & " where (member_id = '" & ObjModalPayment.Customer.MemberID & "') AND  (isCreditSale = 1) and shop_id =" & ObjModalPayment.Shop.ShopID & ""
            strSQL = strSQL & "  and " & _
                              "(LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) >= '" & IIf(IsDBNull(DatetoClose), ServerDate, Format(DatetoClose, "yyyy-MM-dd")) & "') and " & _
                              "(LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & ServerDate.ToString("yyyy-MM-dd") & "' )"

            objReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Do While objReader.Read = True
                Sales = Convert.ToDouble(objReader("totalSales"))
            Loop
            ' Receipts of type CustReceipt here, and payments of type CustPayment below, use
            ' BETWEEN from the day after DatetoClose through the server date, with both ends
            ' inclusive. Unlike sales, they exclude anything dated on the closing day.
            strSQL = "SELECT     ISNULL(SUM(amount),0) AS total_receipts"
            strSQL = strSQL & " From tblMemberReceipts"
            strSQL = strSQL & " WHERE  (transaction_type = '" & strReceiptType & "') AND (member_id = " & ObjModalPayment.Customer.MemberID & ") and" & _
                              " shop_id =" & ObjModalPayment.Shop.ShopID & ""
            strSQL = strSQL & " AND " & _
                              "(convert(datetime ,  left(transaction_date , 11)) BETWEEN '" & Format(DatetoClose.AddDays(1), "yyyy-MM-dd") & "' AND  '" & Format(ServerDate, "yyyy-MM-dd") & "')"


            objReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Do While objReader.Read = True


                ' The sum passes through a string and CDbl, which parses it under the current
                ' culture.
                SalesReturn = CDbl(Convert.ToString(objReader("total_receipts")))

            Loop
            strSQL = "SELECT     ISNULL(SUM(amount),0) AS total_payments"
            strSQL = strSQL & " From tblMemberReceipts"
            strSQL = strSQL & " WHERE  (transaction_type = '" & strPaymentType & "') AND (member_id = " & ObjModalPayment.Customer.MemberID & ") and" & _
                              " shop_id =" & ObjModalPayment.Shop.ShopID & ""
            strSQL = strSQL & " AND " & _
                              "(convert(datetime ,  left(transaction_date , 11)) BETWEEN '" & Format(DatetoClose.AddDays(1), "yyyy-MM-dd") & "' AND  '" & Format(ServerDate, "yyyy-MM-dd") & "')"


            objReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Do While objReader.Read = True

                ' The string result is converted implicitly to Double on assignment.
                dblClosingAmount = Convert.ToString(objReader("total_payments"))

            Loop
            '' Total Customer Payments against Customer

            ObjModalPayment.LastClsoingDate = DatetoClose
            ObjModalPayment.LastClosingAmount = dblClosingBalance
            ' dblClosingAmount holds the CustPayment total and goes to PaidAmount, while
            ' SalesReturn holds the CustReceipt total and goes to ReceiveAmount.
            ObjModalPayment.PaidAmount = dblClosingAmount
            ObjModalPayment.SaleAmount = Sales
            ObjModalPayment.ReceiveAmount = SalesReturn
            Return True

        Catch ex As Exception
            Throw ex
        Finally

        End Try

    End Function

End Class
