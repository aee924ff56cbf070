Imports System.Data.SqlClient
Imports Model
''' <summary>
''' Data access for customer receipts: it validates saves and changes, writes tblMemberReceipts rows
''' with matching ledger rows in tblAccountTransactions and balances in tblAccountShopBAB, and reads
''' receipt lists and a customer's totals since the last closing. Add, Update and Deleted each work
''' in their own connection and transaction, log each statement through UtilityDAL, then commit, or
''' roll back and rethrow. Add and Update also pass that transaction to
''' funSaveCustomerAndVendorAccounts for the ledger step. They do not call the validation functions,
''' so any check must be run by the caller beforehand. CalculateSalesAgainstCustomer builds on
''' GetLastClosing and GetClosingBalance and writes its totals into the receipt it is given.
''' </summary>
Public Class CustomerReceiptDAL


#Region "IsValidateForSave"
    ''' <summary>
    ''' Runs three checks in order and either returns True or throws an Exception whose message
    ''' explains the refusal. The customer must already have a row in tblMemberClosing, the receipt
    ''' number must not belong to another CustReceipt receipt of the same shop, and the receipt date
    ''' must fall after the latest closing. ShopID arrives as a Double and is quoted into the SQL
    ''' text.
    ''' </summary>
    Public Function IsValidateForSave(ByVal ObjMODALCustomerReceipt As CustomerReceipt, ByVal ShopID As Double) As Boolean
        ' The enum member's name is the text stored in transaction_type, so the duplicate-number
        ' check compares only against receipts, not against payments kept in the same table.
        Dim StrTransactionReceipt As String = Utility.EnumTransactionType.CustReceipt.ToString
        Dim sql As String
        Try
            ' Only the existence of any closing row matters here; a customer with none has no
            ' opening balance yet, so the save is refused before the other checks run.
            sql = "SELECT closing_date as LastClosing From tblMemberClosing Where (member_id =  " & ObjMODALCustomerReceipt.Customer.memberId & ")"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows = False Then
                    Throw New Exception("Define Customer Opening Balance First")
                End If
            End Using
            'Check for Same Receipt NO  against customer
            sql = "SELECT member_receipt_id From tblMemberReceipts Where (receipt_no= @ReceiptNO) " & _
                  " and transaction_type='" & StrTransactionReceipt & "' and member_receipt_id <> '" & ObjMODALCustomerReceipt.CustomerReceiptID & "'" & _
                  " and shop_id = '" & ShopID & "' "
            ' Excluding the receipt's own member_receipt_id lets an existing receipt keep its
            ' number when it is saved again. A Nothing ReceiptNO is bound as an empty string, so
            ' it still matches other receipts stored with an empty number.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, New SqlParameter() {New SqlParameter("@ReceiptNO", If(ObjMODALCustomerReceipt.ReceiptNO, ""))})
                If dr.HasRows = True Then
                    Throw New Exception("Receipt No already exists against Customer")
                End If
            End Using
            'Check for Closing of Customer
            sql = "SELECT max(closing_date) as LastClosing From tblMemberClosing Where (Member_id =  " & ObjMODALCustomerReceipt.Customer.memberId & ")"
            ' MAX over the customer's closings always returns exactly one row, NULL when there are
            ' none; the first check has already required at least one closing to exist.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows = True Then
                    dr.Read()
                    If IsDBNull("LastClosing") Then
                        Return True
                    End If
                    ' The comparison uses the full date and time with >=, so a receipt stamped
                    ' exactly at the last closing moment is refused while one a second later
                    ' passes; the message appends the closing value read from the first column.
                    If Convert.ToDateTime(dr("LastClosing")) >= ObjMODALCustomerReceipt.TransactionDate Then
                        Throw New Exception("Receipt date must be greater than Last Closing of Customer" & dr(0).ToString())
                    End If
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "IsValidateForUpdateDelete"
    ''' <summary>
    ''' Applies the same duplicate-number and closing checks as IsValidateForSave, without the
    ''' opening-balance check, plus one more: dtTrans must also lie after the last closing. Either
    ''' date test failing throws; a customer with no closing at all returns True straight away.
    ''' </summary>
    Public Function IsValidateForUpdateDelete(ByVal ObjMODALCustomerReceipt As CustomerReceipt, ByVal dtTrans As Date, ByVal ShopID As Double) As Boolean
        Dim StrTransactionReceipt As String = Utility.EnumTransactionType.CustReceipt.ToString
        Dim sql As String
        Try
            'Check for Same Receipt NO  against Customer
            sql = "SELECT member_receipt_id From tblMemberReceipts Where (receipt_no= @ReceiptNO) " & _
                  " and transaction_type='" & StrTransactionReceipt & "'  and member_receipt_id <> '" & ObjMODALCustomerReceipt.CustomerReceiptID & "'" & _
                  " and shop_id = '" & ShopID & "' "
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, New SqlParameter() {New SqlParameter("@ReceiptNO", If(ObjMODALCustomerReceipt.ReceiptNO, ""))})
                If dr.HasRows = True Then
                    Throw New Exception("Receipt No already exists against Customer")
                End If
            End Using
            'Check for Closing of Customer
            sql = "SELECT max(closing_date) as LastClosing From tblMemberClosing Where (member_id =  " & ObjMODALCustomerReceipt.Customer.memberId & ")"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows = True Then
                    dr.Read()
                    ' The reader value itself is tested here, so a customer with no closings (MAX
                    ' gives NULL) passes both date tests.
                    If IsDBNull(dr("LastClosing")) Then
                        Return True
                    End If
                    ' Example: with the last closing at 23:59 on day D, a dtTrans of 10:00 on day
                    ' D is refused and 00:00 on day D+1 passes. Equality is refused too because of
                    ' <=.
                    If dtTrans <= Convert.ToDateTime(dr("LastClosing")) Then
                        Throw New Exception("Receipt can not be Deleted\Updated because " & vbCrLf & _
                                            "Last closing date [" & dr("LastClosing") & "] is greater than  the Receipt date")
                    End If
                    ' This second test applies the save rule to the new TransactionDate, so moving
                    ' a receipt back into a closed period is refused even when dtTrans is open.
                    If Convert.ToDateTime(dr("LastClosing")) >= ObjMODALCustomerReceipt.TransactionDate Then
                        Throw New Exception("Receipt date must be greater than Last Closing of  Customer [" & dr("LastClosing") & "]")
                    End If
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "IsValidateForDelete"
    Public Function IsValidateForDelete(ByVal ObjCustomerReceipt As CustomerReceipt) As Boolean
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "function funGetNewID()"
    ''' <summary>
    ''' Gives the next member_receipt_id for a shop as MAX+1 within that shop. For example, a
    ''' highest ID of 41 gives 42, and a shop with no receipts gives ISNULL(NULL,0)+1 = 1. The
    ''' aggregate always yields one row, so the loop runs once.
    ''' </summary>
    Private Function funGetNewID(ByVal ShopId As Integer) As Integer
        Try
            Dim ID As Integer
            Dim sql As String
            sql = "SELECT   ISNULL(MAX(member_receipt_id),0)+1 AS ID  FROM         tblMemberReceipts WHERE     (shop_id = " & ShopId & ")"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows = True Then
                    While dr.Read()
                        ID = Convert.ToInt32(dr(0))
                    End While
                End If
                Return ID
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Get Customer Credit Limit"
    ''' <summary>
    ''' Reads credit_limit for one member_id and returns it as a Long after an Int32 conversion; -1
    ''' means no member row was found. A NULL credit_limit makes Convert.ToInt32 throw, and that
    ''' exception is rethrown.
    ''' </summary>
    Private Function GetCustomerCreditLimit(pvCustomerID As Integer) As Long
        Try
            Dim sql As String
            sql = "SELECT credit_limit From tblMemberInfo Where (member_id = " & pvCustomerID & ")"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.Read() Then
                    Dim CreditLimit As Integer
                    CreditLimit = Convert.ToInt32(dr(0))
                    Return CreditLimit
                End If
                Return -1
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "FunSaveCustomerAccounts() "
    ''' <summary>
    ''' Posts a receipt to the ledger inside the caller's transaction, with Action selecting the
    ''' work. Action 1 inserts a tblAccountTransactions row and then adds the amount to the account
    ''' balance; Action 2 adds the amount to the balance and then rewrites the existing ledger row;
    ''' Action 3 only adds to the balance and returns. intTransactionMode picks the credit_for tag
    ''' written or matched: 'Customer Sales' for the accrual mode, 'Vendor Cash Purchase' otherwise.
    ''' Every path returns True or throws.
    ''' </summary>
    Private Function funSaveCustomerAndVendorAccounts(ByRef ObjCustomerReceipt As CustomerReceipt, ByVal Transdate As Date, ByVal Trans As SqlClient.SqlTransaction, _
                                                      Optional ByVal Transaction_comments As String = "", Optional ByVal Action As Integer = 1, Optional ByVal strTransactionEntity As String = "" _
             , Optional intTransactionMode As Integer = 1) As Boolean

        Try
            Dim Ac_id As Long
            ' Ledger amounts are rounded to 2 decimals, so 125.456 is written as 125.46, while the
            ' balance update in MaintainShopAccountBalanceForEntityAccounts adds the unrounded
            ' amount.
            Dim round_off As Integer = 2
            Dim obj As New CommonDAL
            Dim strSql As String
            Dim strNewTime As DateTime
            strNewTime = CBOCollectionDAL.GetServerDateTime
            strNewTime = CDate(Format(CDate(CStr(Transdate.Date) & " " & Format(strNewTime, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt"))
            ' For an update the balance step runs before the ledger row is rewritten. An Action
            ' other than 1, 2 or 3 changes nothing and still returns True.
            If Action = 2 Then
                'before update record 
                MaintainShopAccountBalanceForEntityAccounts(ObjCustomerReceipt, Trans, strTransactionEntity)
            ElseIf Action = 3 Then
                MaintainShopAccountBalanceForEntityAccounts(ObjCustomerReceipt, Trans, strTransactionEntity)
                Return True
            End If

            ' All account heads are read and matched in code against strTransactionEntity. If
            ' several share the name, the last one read wins; if none match, Ac_id stays 0 and 0
            ' is written as the account.
            strSql = "select account_id, field_name  from tblDefAccountHeads "
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                While dr.Read()
                    If strTransactionEntity = Convert.ToString(dr("field_name")) Then
                        Ac_id = Convert.ToSingle(dr("Account_id"))
                    End If
                End While
            End Using
            If Action = 2 Then
                ' The update finds the ledger row by entity_id equal to the receipt ID, the
                ' credit_for tag and the shop, so it touches only rows written earlier in the same
                ' mode; a receipt with no such row updates nothing.
                If intTransactionMode = Utility.TransactionMode.Accural Then
                    strSql = "update tblAccountTransactions set " & _
                              " transaction_date= '" & Format(ObjCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                              " amount= " & Math.Round(ObjCustomerReceipt.Amount, round_off) & ", " & _
                              " comments = N'" & Replace(Transaction_comments, "'", "''") & "'" & _
                              " ,transaction_time ='" & Format(ObjCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "'" & _
                              ", account_id='" & Ac_id & "'" & _
                              " where entity_id=" & ObjCustomerReceipt.CustomerReceiptID & "" & _
                              " and   credit_for = 'Customer Sales'   and shop_id =" & ObjCustomerReceipt.Shop.ShopID & ""
                Else
                    ' In this mode transaction_time is written with the date's default string
                    ' conversion rather than the explicit dd/MMM/yyyy pattern used in the other
                    ' branches.
                    strSql = "update tblAccountTransactions set " & _
                            " transaction_date= '" & Format(ObjCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                            " amount= " & Math.Round(ObjCustomerReceipt.Amount, round_off) & ", " & _
                            " comments = N'" & Replace(Transaction_comments, "'", "''") & "'" & _
                            ",transaction_time='" & ObjCustomerReceipt.TransactionDate & "'" & _
                            ", account_id='" & Ac_id & "' " & _
                            " where entity_id=" & ObjCustomerReceipt.CustomerReceiptID & "" & _
                            " and   credit_for = 'Vendor Cash Purchase'  and shop_id =" & ObjCustomerReceipt.Shop.ShopID & ""
                End If

                ' Runs on Trans, so the ledger change commits or rolls back together with the
                ' receipt row the caller wrote; the statement is then logged in the same
                ' transaction.
                SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSql)
                ObjCustomerReceipt.ActivityLog.SQLType = "Update"
                ObjCustomerReceipt.ActivityLog.TableName = "tblAccountTransactions"
                ObjCustomerReceipt.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(ObjCustomerReceipt.ActivityLog, Trans)
            End If
            If Action = 1 Then
                'insert new record 
                If intTransactionMode = Utility.TransactionMode.Accural Then
                    ' In the accrual-mode insert, transaction_date comes from the receipt's own
                    ' TransactionDate.
                    strSql = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, Transaction_Entity," & _
                             " Entity_id, Comments,credit_for,transaction_time,pos_code) values (" & ObjCustomerReceipt.Shop.ShopID & _
                              "," & Ac_id & ", '" & Format(ObjCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "',"
                    strSql = strSql & Math.Round(ObjCustomerReceipt.Amount, round_off) & _
                              ",'" & Replace(strTransactionEntity, "'", "''") & "'," & _
                                ObjCustomerReceipt.CustomerReceiptID & ",'" & Replace(Transaction_comments, "'", "''") & "','Customer Sales','" & _
                                Format(ObjCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "' ,'" & Replace(ObjCustomerReceipt.PostCode, "'", "''") & "')"
                Else
                    ' In this mode transaction_date is the Transdate argument, which Add and
                    ' Update pass as their server-derived date (the end-of-day 23:59:00 value
                    ' unless Shift_Type is "Time"), while transaction_time still comes from
                    ' TransactionDate.
                    strSql = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, Transaction_Entity," & _
                             " Entity_id, Comments,credit_for,transaction_time,pos_code) values (" & ObjCustomerReceipt.Shop.ShopID & _
                              "," & Ac_id & ", '" & Format(Transdate, "dd/MMM/yyyy hh:mm:ss tt") & "',"
                    strSql = strSql & Math.Round(ObjCustomerReceipt.Amount, round_off) & _
                              ",'" & Replace(strTransactionEntity, "'", "''") & "'," & _
                                ObjCustomerReceipt.CustomerReceiptID & ",'" & Replace(Transaction_comments, "'", "''") & "','Vendor Cash Purchase','" & _
                                Format(ObjCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "' ,'" & Replace(ObjCustomerReceipt.PostCode, "'", "''") & "')"
                End If


                SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSql)
                ObjCustomerReceipt.ActivityLog.SQLType = "Insert"
                ObjCustomerReceipt.ActivityLog.TableName = "tblAccountTransactions"
                ObjCustomerReceipt.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(ObjCustomerReceipt.ActivityLog, Trans)
                If Action = 1 Then
                    ' The balance is raised only after the ledger row has been inserted and
                    ' logged.
                    MaintainShopAccountBalanceForEntityAccounts(ObjCustomerReceipt, Trans, strTransactionEntity)
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Function MaintainShopAccountBalanceForEntityAccounts"
    ''' <summary>
    ''' Adds the receipt amount to Accumulative_balance on the shop's row for the account whose
    ''' field_name equals strTransactionEntity, so an amount of 150.5 raises the balance by 150.5.
    ''' It always adds, for Action 1, 2 and 3 alike. If no row exists for that shop and account,
    ''' nothing changes; an unknown name resolves to account id 0.
    ''' </summary>
    Private Sub MaintainShopAccountBalanceForEntityAccounts(ByRef ObjCustomerReceipt As CustomerReceipt, ByVal Trans As SqlClient.SqlTransaction, ByVal strTransactionEntity As String)
        Dim sql As String
        sql = "Update tblAccountShopBAB set  " & _
              " Accumulative_balance = Accumulative_balance + " & Val(ObjCustomerReceipt.Amount) & "" & _
              "  where shop_id =" & ObjCustomerReceipt.Shop.ShopID & " and Account_id =" & GetAccountID(strTransactionEntity) & ""
        SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sql)
        ObjCustomerReceipt.ActivityLog.SQLType = "Update"
        ObjCustomerReceipt.ActivityLog.TableName = "tblAccountShopBAB"
        ObjCustomerReceipt.ActivityLog.SQL = sql
        UtilityDAL.BuildSQLLog(ObjCustomerReceipt.ActivityLog, Trans)
    End Sub
#End Region

#Region "Function GetAccountID"
    ''' <summary>
    ''' Looks up an account id by field_name with a bound parameter. Several matches leave the last
    ''' row read, no match leaves 0, and a Nothing name is sent as an empty string.
    ''' </summary>
    Private Function GetAccountID(ByVal Ac_Name As String) As Long
        Dim Ac_id As Long = 0
        Dim strSql As String
        strSql = "select account_id from tblDefAccountHeads where field_name = @FieldName"
        Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, New SqlParameter() {New SqlParameter("@FieldName", If(Ac_Name, ""))})
            If dr.HasRows Then
                While dr.Read
                    Ac_id = Convert.ToSingle(dr("account_id"))
                End While
            Else
                Ac_id = 0
            End If
        End Using
        Return Ac_id
    End Function
#End Region

#Region "Function Add"
    ''' <summary>
    ''' Inserts a receipt and its ledger entry as one unit. It derives the posting date from the
    ''' server clock, writes tblMemberReceipts, aligns member_receipt_id with the identity key,
    ''' posts through funSaveCustomerAndVendorAccounts with Action 1, logs, and commits. On any
    ''' exception it rolls back and rethrows, and Finally closes the connection.
    ''' </summary>
    Public Function Add(ByVal objCustomerReceipt As CustomerReceipt) As Boolean
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Dim TransactionReceipt As String = Utility.EnumTransactionType.CustReceipt.ToString
        con.Open()
        Dim myTrans As SqlClient.SqlTransaction
        myTrans = con.BeginTransaction()
        Try
            Dim sql As String
            Dim dtServerDate As Date
            Dim dtServerTime As Date
            ' Shift_Type decides the posting date below: "Time" keeps the server timestamp, and
            ' any other value pins it to the end of the server's day.
            Dim ConfigValue As String = Utility.GetSystemConfigurationValue("Shift_Type")
            sql = "Select Getdate()"
            ' Getdate() reads the database server's clock, so posting dates do not depend on the
            ' client machine's time.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql)
                While dr.Read
                    dtServerDate = Convert.ToDateTime(dr(0))
                    dtServerTime = Convert.ToDateTime(dr(0))
                End While
                If ConfigValue = "Time" Then
                    ' Format with no pattern turns the date into its general text form, and the
                    ' assignment converts it back, so the full date and time are kept.
                    dtServerDate = Format(dtServerDate)
                Else
                    ' Example: a server time of 14:05 on day D becomes 23:59:00 on day D.
                    dtServerDate = New Date(dtServerDate.Year, dtServerDate.Month, dtServerDate.Day, "23", "59", "00")
                End If
                dtServerTime = New Date(dtServerDate.Year, dtServerDate.Month, dtServerDate.Day, Now.Hour, Now.Minute, Now.Second)
            End Using
            dtServerTime = CBOCollectionDAL.GetServerDateTime
            'Field member_receipt_id is set to identity 
            objCustomerReceipt.CustomerReceiptID = funGetNewID(objCustomerReceipt.Shop.ShopID)
            ' Text fields have single quotes doubled before being embedded, and a CreditCardID of
            ' 0 is stored as NULL. transaction_type is the CustReceipt enum name, which GetAll and
            ' the duplicate check filter on.
            sql = "insert into tblMemberReceipts (member_receipt_id,shop_id, member_id, receipt_no," & _
                "transaction_date, amount, bank_name, cheque_no, payment_type_id,transaction_type,comments,transaction_time,pos_code,MemberShop_ID,CreditCard_ID) " & _
                " values (" & objCustomerReceipt.CustomerReceiptID & ", " & objCustomerReceipt.Shop.ShopID & "," & objCustomerReceipt.Customer.memberId & _
                ",N'" & Replace(objCustomerReceipt.ReceiptNO, "'", "''") & "','" & Format(objCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & objCustomerReceipt.Amount & _
                ",N'" & Replace(objCustomerReceipt.BankName, "'", "''") & "',N'" & Replace(objCustomerReceipt.ChequeNo, "'", "''") & "', " & objCustomerReceipt.PaymentTypeID & ",'" & TransactionReceipt & "',N'" & Replace(objCustomerReceipt.Comments, "'", "''") & "','" & Format(objCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "',N'" & Replace(objCustomerReceipt.PostCode, "'", "''") & "','" & Replace(Convert.ToString(objCustomerReceipt.MemberShopID), "'", "''") & "'," & IIf(objCustomerReceipt.CreditCard.CreditCardID = 0, "NULL", objCustomerReceipt.CreditCard.CreditCardID) & ")  Select @@Identity"

            ' ExecuteScaler returns the value of the trailing Select @@Identity, converted to
            ' Int32; the rest of the method and the ledger use this ID.
            objCustomerReceipt.CustomerReceiptID = Convert.ToInt32(SQLHelper.ExecuteScaler(myTrans, CommandType.Text, sql))
            objCustomerReceipt.ActivityLog.SQLType = "INSERT"
            objCustomerReceipt.ActivityLog.TableName = "tblMemberReceipts"
            objCustomerReceipt.ActivityLog.SQL = sql
            UtilityDAL.BuildSQLLog(objCustomerReceipt.ActivityLog, myTrans)
            ' Copies the identity pk_id into member_receipt_id, so later lookups by
            ' member_receipt_id and the ledger's entity_id use the same number.
            sql = "update tblMemberReceipts Set member_receipt_id=pk_id where pk_id=" & objCustomerReceipt.CustomerReceiptID & ""
            SQLHelper.ExecuteScaler(myTrans, CommandType.Text, sql)
            ' The payment type picks the account head for the ledger: 2 posts to "Credit Card", 3
            ' to "Bank Cheque", and any other value to "Customer". The comment text carries the
            ' receipt number, and all three calls pass mode 2.
            If objCustomerReceipt.PaymentTypeID = 2 Then
                If funSaveCustomerAndVendorAccounts(objCustomerReceipt, dtServerDate, myTrans, "Customer Receipt By Credit Card; Receipt No is " & objCustomerReceipt.ReceiptNO & "", 1, _
                                                    "Credit Card", 2) = False Then
                    myTrans.Rollback()
                    Exit Function
                End If
            ElseIf objCustomerReceipt.PaymentTypeID = 3 Then
                If funSaveCustomerAndVendorAccounts(objCustomerReceipt, dtServerDate, myTrans, "Customer Receipt By Check; Receipt No is " & objCustomerReceipt.ReceiptNO & "", 1, _
                                                    "Bank Cheque", 2) = False Then
                    myTrans.Rollback()
                    Exit Function
                End If
            Else
                If funSaveCustomerAndVendorAccounts(objCustomerReceipt, dtServerDate, myTrans, "Customer Receipt By Cash; Receipt No is " & objCustomerReceipt.ReceiptNO & "", 1, _
                                                   "Customer", 2) = False Then
                    myTrans.Rollback()
                    Exit Function
                End If
            End If
            ' The activity log entry is keyed by the final receipt ID and written inside the
            ' transaction, so a rollback removes it as well.
            objCustomerReceipt.ActivityLog.FormAction = "Save"
            objCustomerReceipt.ActivityLog.LogRef = objCustomerReceipt.CustomerReceiptID
            objCustomerReceipt.ActivityLog.RefType = "Customer Receipt ID"
            UtilityDAL.BuildActivityLog(objCustomerReceipt.ActivityLog, myTrans)
            myTrans.Commit()
            Return True
        Catch ex As SqlException
            myTrans.Rollback()
            Throw ex
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function
#End Region

#Region "function GetAll() "
    ''' <summary>
    ''' Lists one customer's CustReceipt receipts, optionally limited to a shop, newest receipt ID
    ''' first, in a DataTable named after tblReceiptCustomer. Inner joins drop receipts without a
    ''' matching payment type in cboTableCollection, a member row in the same shop, a shop or a
    ''' member type. The credit card join is outer, so receipts without a card stay in the list with
    ''' a NULL card.
    ''' </summary>
    Public Function GetAll(ByVal CustomerId As Integer, Optional ByVal ShopId As Integer = 0) As DataTable
        Dim da As SqlDataAdapter
        Dim TransactionReceipt As String = Utility.EnumTransactionType.CustReceipt.ToString
        Try
            Dim sql As String

            ' The amount is rounded to a whole number for display. The customer code pads each
            ' part; for example, ShopMembershipCode '7', member_no 45, percentage_code 10 and
            ' card_duplicate_no 1 give '007-000045-10-01'.
            sql = "SELECT     dbo.tblMemberReceipts.member_receipt_id AS [Customer Payment ID], dbo.tblMemberReceipts.receipt_no AS [Customer Receipt No], " & _
                  " dbo.tblMemberReceipts.transaction_date AS [Customer Receipt Date], CONVERT(Numeric(20, 0), ROUND(dbo.tblMemberReceipts.amount, 0))  " & _
                  " AS [Customer Receipt Amount], dbo.tblMemberReceipts.bank_name AS [Bank Name], dbo.tblMemberReceipts.cheque_no AS [Cheque No],  " & _
                  " dbo.tblMemberReceipts.payment_type_id AS [Payment Type_ID]," & Utility.gstrInputLanguage & " AS [Payment Type], " & _
                  " dbo.tblMemberReceipts.comments AS Comments, dbo.tblMemberInfo.member_name AS [Customer Name], " & _
                  " dbo.tblMemberReceipts.shop_id AS [Shop ID], dbo.tblMemberReceipts.member_id AS [Customer ID], " & _
                  " RIGHT('000' + dbo.tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), dbo.tblMemberInfo.member_no), 6) " & _
                  " + '-' + CONVERT(varchar(2), dbo.tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), dbo.tblMemberInfo.card_duplicate_no),2) AS [Customer Code]," & _
                  " dbo.tblMemberInfo.credit_limit AS [Credit Limit],dbo.tblMemberReceipts.CreditCard_ID as [Credit Card ID]," & _
                  "dbo.tblDefCreditCards.field_name as [Credit Card] " & _
                  "FROM         dbo.cboTableCollection INNER JOIN " & _
                  " dbo.tblMemberReceipts ON dbo.cboTableCollection.cboID = dbo.tblMemberReceipts.payment_type_id INNER JOIN " & _
                  " dbo.tblMemberInfo ON dbo.tblMemberReceipts.member_id = dbo.tblMemberInfo.member_id AND  " & _
                  " dbo.tblMemberReceipts.shop_id = dbo.tblMemberInfo.shop_id INNER JOIN " & _
                  " dbo.tblDefShops ON dbo.tblMemberInfo.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
                  " dbo.tblDefMemberTypes ON dbo.tblMemberInfo.member_type_id = dbo.tblDefMemberTypes.member_type_id LEFT OUTER JOIN " & _
                  " dbo.tblDefCreditCards ON dbo.tblMemberReceipts.CreditCard_ID = dbo.tblDefCreditCards.credit_card_id" & _
                  " WHERE (dbo.tblMemberReceipts.transaction_type = '" & TransactionReceipt & "') " & _
                  " AND (tblMemberReceipts.member_id = " & CustomerId & ") and  CboTableName='tblPaymentType' "

            ' A ShopId of 0 or less returns the customer's receipts from every shop.
            If ShopId > 0 Then
                sql = sql & " and (tblMemberReceipts.shop_id = " & ShopId & ")"
            End If
            ' Orders by the first selected column, the receipt ID.
            sql = sql & "  order by 1 desc "
            da = New SqlClient.SqlDataAdapter(sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.EnumHashTableKeyConstants.tblReceiptCustomer.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region

#Region "Function Update"
    ''' <summary>
    ''' Rewrites the receipt row identified by member_receipt_id and shop, updates the ledger with
    ''' Action 2 in the same transaction, logs, and commits; errors roll back and rethrow. The SQL
    ''' log entry is written before the statement runs, but inside the transaction, so it is rolled
    ''' back with the change.
    ''' </summary>
    Public Function Update(ByVal objCustomerReceipt As CustomerReceipt) As Boolean
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim myTrans As SqlClient.SqlTransaction
        myTrans = con.BeginTransaction()
        Try
            Dim sql As String
            Dim ConfigValue As String = Utility.GetSystemConfigurationValue("Shift_Type")
            Dim dtServerDate As Date
            Dim dtServerTime As Date
            sql = "Select Getdate()"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql)
                While dr.Read
                    dtServerDate = Convert.ToDateTime(dr(0))
                    dtServerTime = Convert.ToDateTime(dr(0))
                End While
                If ConfigValue = "Time" Then
                    dtServerDate = Format(dtServerDate)
                Else
                    dtServerDate = New Date(dtServerDate.Year, dtServerDate.Month, dtServerDate.Day, "23", "59", "00")
                End If
                dtServerTime = New Date(dtServerDate.Year, dtServerDate.Month, dtServerDate.Day, Now.Hour, Now.Minute, Now.Second)
            End Using
            dtServerTime = CBOCollectionDAL.GetServerDateTime
            ' shop_id and transaction_type are not in the SET list, so the receipt keeps its shop
            ' and type, while member, number, date, amount and payment fields can all change.
            sql = "Update tblMemberReceipts set " & _
                  " member_id = " & objCustomerReceipt.Customer.memberId & "," & _
                  " receipt_no= N'" & Replace(objCustomerReceipt.ReceiptNO, "'", "''") & "'," & _
                  "transaction_date = '" & Format(objCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                  " amount =" & objCustomerReceipt.Amount & "," & _
                  " bank_name = N'" & Replace(objCustomerReceipt.BankName, "'", "''") & "', cheque_no = N'" & Replace(objCustomerReceipt.ChequeNo, "'", "''") & "'," & _
                  " payment_type_id = " & objCustomerReceipt.PaymentTypeID & ",comments = N'" & Replace(objCustomerReceipt.Comments, "'", "''") & "'," & _
                  " transaction_time = '" & Format(objCustomerReceipt.TransactionDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & _
                  "pos_code= N'" & Replace(objCustomerReceipt.PostCode, "'", "''") & "',CreditCard_ID=" & IIf(objCustomerReceipt.CreditCard.CreditCardID = 0, "Null", objCustomerReceipt.CreditCard.CreditCardID) & _
                  "" & _
                  " where member_receipt_id = " & objCustomerReceipt.CustomerReceiptID & " and shop_id =" & objCustomerReceipt.Shop.ShopID & ""
            objCustomerReceipt.ActivityLog.SQLType = "UPDATE"
            objCustomerReceipt.ActivityLog.TableName = "tblMemberReceipts"
            objCustomerReceipt.ActivityLog.SQL = sql
            UtilityDAL.BuildSQLLog(objCustomerReceipt.ActivityLog, myTrans)
            Dim Result As Integer
            Result = SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, sql)
            ' Uses the same payment-type mapping as Add, so the balance step uses the account head
            ' of the receipt's current payment type, while the ledger row is found by receipt ID,
            ' credit_for and shop.
            If objCustomerReceipt.PaymentTypeID = 2 Then
                If funSaveCustomerAndVendorAccounts(objCustomerReceipt, dtServerDate, myTrans, "Customer Receipt By Credit Card; Receipt No is " & objCustomerReceipt.ReceiptNO & "", 2, _
                                                    "Credit Card", 2) = False Then
                    myTrans.Rollback()
                    Exit Function
                End If

            ElseIf objCustomerReceipt.PaymentTypeID = 3 Then
                If funSaveCustomerAndVendorAccounts(objCustomerReceipt, dtServerDate, myTrans, "Customer Receipt By Check; Receipt No is " & objCustomerReceipt.ReceiptNO & "", 2, _
                                                    "Bank Cheque", 2) = False Then
                    myTrans.Rollback()
                    Exit Function
                End If
            Else
                If funSaveCustomerAndVendorAccounts(objCustomerReceipt, dtServerDate, myTrans, "Customer Receipt By Cash; Receipt No is " & objCustomerReceipt.ReceiptNO & "", 2, _
                                                                "Customer", 2) = False Then
                    myTrans.Rollback()
                    Exit Function
                End If
            End If

            objCustomerReceipt.ActivityLog.FormAction = "Update"
            objCustomerReceipt.ActivityLog.LogRef = objCustomerReceipt.CustomerReceiptID
            objCustomerReceipt.ActivityLog.RefType = "Customer Receipt ID"
            UtilityDAL.BuildActivityLog(objCustomerReceipt.ActivityLog, myTrans)
            myTrans.Commit()
            Return True
        Catch ex As SqlException
            myTrans.Rollback()
            Throw ex
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function
#End Region


#Region "Function Deleted"
    ''' <summary>
    ''' Removes a receipt in one transaction: first its 'Customer Sales' ledger rows for the same
    ''' shop, then the receipt row itself. It logs each statement and the form action before
    ''' committing; errors roll back both deletes and rethrow.
    ''' </summary>
    Public Function Deleted(ByVal ObjCustomerReceipt As CustomerReceipt) As Boolean
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim myTrans As SqlClient.SqlTransaction
        myTrans = con.BeginTransaction()
        Try
            Dim sql As String
            Dim dtServerDate As Date
            Dim ConfigValue As String = Utility.GetSystemConfigurationValue("Shift_Type")
            sql = "Select Getdate()"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql)
                While dr.Read
                    dtServerDate = Convert.ToDateTime(dr(0))
                End While
                If ConfigValue = "Time" Then
                    dtServerDate = Format(dtServerDate)
                Else
                    dtServerDate = Format(dtServerDate, "dd/MMM/yyyy") & " 11:59:00 pm"
                End If
            End Using
            ' Only ledger rows tagged 'Customer Sales' are matched, which is the tag the accrual
            ' mode writes.
            sql = "Delete from  tblAccountTransactions  " & _
                  " where entity_id=" & ObjCustomerReceipt.CustomerReceiptID & "" & _
                  " and   credit_for = 'Customer Sales'   and shop_id =" & ObjCustomerReceipt.Shop.ShopID & ""
            SQLHelper.ExecuteScaler(myTrans, CommandType.Text, sql)
            ObjCustomerReceipt.ActivityLog.SQLType = "DELETE"
            ObjCustomerReceipt.ActivityLog.TableName = "tblAccountTransactions"
            ObjCustomerReceipt.ActivityLog.SQL = sql
            UtilityDAL.BuildSQLLog(ObjCustomerReceipt.ActivityLog, myTrans)
            sql = "Delete from tblMemberReceipts " & _
                 " where (member_receipt_id  = " & ObjCustomerReceipt.CustomerReceiptID & ")" & _
                 " and (shop_id =" & ObjCustomerReceipt.Shop.ShopID & ")"
            ' Runs after the ledger delete in the same transaction, so a failure here also
            ' restores the ledger rows.
            SQLHelper.ExecuteScaler(myTrans, CommandType.Text, sql)
            ObjCustomerReceipt.ActivityLog.SQLType = "DELETE"
            ObjCustomerReceipt.ActivityLog.TableName = "tblMemberReceipts"
            ObjCustomerReceipt.ActivityLog.SQL = sql
            UtilityDAL.BuildSQLLog(ObjCustomerReceipt.ActivityLog, myTrans)
            ObjCustomerReceipt.ActivityLog.FormAction = "DELETE"
            ObjCustomerReceipt.ActivityLog.LogRef = ObjCustomerReceipt.CustomerReceiptID
            ObjCustomerReceipt.ActivityLog.RefType = "Customer Receipt ID"
            UtilityDAL.BuildActivityLog(ObjCustomerReceipt.ActivityLog, myTrans)
            myTrans.Commit()
            Return True
        Catch ex As SqlException
            myTrans.Rollback()
            Throw ex
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function
#End Region

#Region "function GetLastClosing() "
    ''' <summary>
    ''' Returns the latest closing_date for a customer, optionally for one shop. Because MAX always
    ''' returns one row, a customer with no closings reads NULL and gets the year-1900 marker built
    ''' below, which CalculateSalesAgainstCustomer treats as having no closing.
    ''' </summary>
    Public Function GetLastClosing(ByVal CustomerID As Integer, Optional ByVal shopID As Integer = 0) As DateTime
        Dim da As SqlDataAdapter
        Try
            Dim sql As String
            Dim dtClosing As DateTime

            sql = "SELECT max(closing_date) as LastClosing From tblMemberClosing Where (member_id =  " & CustomerID & ")" & _
                  IIf(shopID <> 0, " AND shop_id = " & shopID, "")
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql)
                If dr.HasRows = True Then
                    While dr.Read()
                        ' A NULL maximum gives the marker instead of a conversion error.
                        If Not IsDBNull(dr("LastClosing")) Then
                            dtClosing = Convert.ToDateTime(dr("LastClosing"))
                        Else
                            dtClosing = New Date(1900, 1, 1)
                        End If
                    End While
                Else
                    dtClosing = New Date(1900, 1, 1)
                End If
            End Using
            Return dtClosing
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

#End Region

#Region "function GetClosingBalance() "
    ''' <summary>
    ''' Returns the closing balance on a given day. The row's closing_date is rendered in SQL Server
    ''' style 106 ('dd mon yyyy'), its spaces are replaced by '/', and the result is compared as
    ''' text with the date formatted 'dd/MMM/yyyy'. The time of day is therefore ignored, and the
    ''' month abbreviations on both sides must match. No matching row gives 0; several rows leave
    ''' the last one read.
    ''' </summary>
    Public Function GetClosingBalance(ByVal CustomerID As Integer, ByVal ClosingDate As Date, Optional ByVal shopID As Integer = 0) As Double
        Dim da As SqlDataAdapter

        Try
            Dim dtCurr As Date = CBOCollectionDAL.GetServerDateTime
            Dim sql As String
            Dim ClosingBalance As Double

            sql = "SELECT closing_balance From tblMemberClosing Where (member_id =  " & CustomerID & ")" & _
                  " AND  (Replace(LEFT(CONVERT(varchar, closing_date, 106), 11),' ','/')= '" & _
                  IIf(IsDBNull(ClosingDate) = True, dtCurr, Format(ClosingDate, "dd/MMM/yyyy")) & "')" & _
                  IIf(shopID <> 0, " AND shop_id = " & shopID, "")

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql)
                If dr.HasRows = True Then
                    While dr.Read()
                        ClosingBalance = Convert.ToDouble(dr("closing_balance"))
                    End While
                Else
                    ClosingBalance = 0.0
                End If
            End Using
            Return ClosingBalance
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

#End Region

#Region "Function to calculate actual sales against customer"
    ''' <summary>
    ''' Fills the receipt with the customer's figures since the last closing: the closing date and
    ''' its balance, credit sales in this shop, and the CustReceipt and CustPayment totals in this
    ''' shop. Afterwards the caller reads LastClsoingDate, LastClosingAmount, SaleAmount,
    ''' ReceiveAmount and PaidAmount from the object; the method returns True or throws.
    ''' </summary>
    Public Function CalculateSalesAgainstCustomer(ByRef ObjModalReceipt As CustomerReceipt) As Boolean
        Dim totalSales As Double
        Dim totalReceipts As Double
        Dim totalPayments As Double
        Dim TransactionReceipt As String = Utility.EnumTransactionType.CustReceipt.ToString
        Dim TransactionPayment As String = Utility.EnumTransactionType.CustPayment.ToString
        totalReceipts = 0
        totalPayments = 0
        Try
            Dim LastClosingDate As Date
            Dim dtServer As Date
            Dim ClosingBalance As Double
            Dim strSql As String
            dtServer = CBOCollectionDAL.GetServerDateTime
            ' The last closing is looked up across all shops (shop 0).
            LastClosingDate = GetLastClosing(ObjModalReceipt.Customer.memberId, 0)
            ' The year-1900 marker from GetLastClosing is more than 100 years old, so a customer
            ' without a closing starts from the Business_Start_Date setting instead.
            If LastClosingDate < Now.Date.AddYears(-100) Then
                LastClosingDate = Convert.ToDateTime(Utility.GetSystemConfigurationValue("Business_Start_Date"))
            End If
            ' The balance is that of the customer's closing on that day across all shops, or 0 if
            ' no closing exists on that day.
            ClosingBalance = GetClosingBalance(ObjModalReceipt.Customer.memberId, IIf(IsDBNull(LastClosingDate), Date.Now, LastClosingDate))
            ' Only credit sales (isCreditSale = 1) are counted, summed from NT_amount; ISNULL
            ' turns an empty set into 0.
            strSql = "SELECT ISNULL(SUM(NT_amount),0) AS totalSales From tblSales"
            strSql = strSql & " where (member_id = '" & ObjModalReceipt.Customer.memberId & "') AND " & _
                              " (isCreditSale = 1)" & _
                              " and shop_id =" & ObjModalReceipt.Shop.ShopID & ""
            ' Dates are compared as yyyy-MM-dd text, which orders the same way as the dates
            ' themselves. The window includes both the last closing day and today; for example,
            ' with a closing on day D and today being D+5, sales from D through D+5 count.
            strSql = strSql & "  and (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) >= '" & _
                    IIf(IsDBNull(LastClosingDate), dtServer, Format(LastClosingDate, "yyyy-MM-dd")) & "') " & _
                    "and (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & dtServer.ToString("yyyy-MM-dd") & "' )"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                While (dr.Read())
                    totalSales = Convert.ToDouble(dr("totalSales"))
                End While
            End Using
            'Get all receipts after last closing
            strSql = "SELECT     ISNULL(SUM(amount),0) AS total_receipts"
            strSql = strSql & " From tblMemberReceipts"
            strSql = strSql & " WHERE  (transaction_type = '" & TransactionReceipt & "')" & _
            " AND (member_id = " & ObjModalReceipt.Customer.memberId & ")"
            ' Receipts and payments use a window that starts the day after the closing; in the
            ' same example that is D+1 through D+5. left(transaction_date, 11) drops the time
            ' before the comparison.
            strSql = strSql & " AND (convert(datetime ,  left(transaction_date , 11)) BETWEEN '" & Format(LastClosingDate.AddDays(1), "yyyy-MM-dd") & "' AND " & _
                " '" & Format(dtServer, "yyyy-MM-dd") & "') and shop_id =" & ObjModalReceipt.Shop.ShopID & ""
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                While (dr.Read())
                    totalReceipts = Convert.ToString(dr("total_receipts"))
                End While
            End Using
            'Get all payments after last closing 
            strSql = "SELECT     ISNULL(SUM(amount),0) AS total_payments"
            strSql = strSql & " From tblMemberReceipts"
            ' Applies the same filters as the receipt total but on the CustPayment type, so
            ' payments stored in tblMemberReceipts are summed separately.
            strSql = strSql & " WHERE  (transaction_type = '" & TransactionPayment & "')" & _
            " AND (member_id = " & ObjModalReceipt.Customer.memberId & ") and shop_id =" & ObjModalReceipt.Shop.ShopID & ""
            strSql = strSql & " AND (convert(datetime ,  left(transaction_date , 11)) BETWEEN '" & Format(LastClosingDate.AddDays(1), "yyyy-MM-dd") & "' AND " & _
                " '" & Format(dtServer, "yyyy-MM-dd") & "')"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                While (dr.Read())
                    totalPayments = Convert.ToString(dr("total_payments"))
                End While
            End Using
            ObjModalReceipt.LastClsoingDate = LastClosingDate
            ObjModalReceipt.LastClosingAmount = ClosingBalance
            ObjModalReceipt.PaidAmount = totalPayments
            ObjModalReceipt.SaleAmount = totalSales
            ObjModalReceipt.ReceiveAmount = totalReceipts
            Return True
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns receipts dated from dptFromDate to dptToDate, both whole days inclusive. It filters
    ''' by customer when CustomerId is positive, otherwise by shop when ShopId is positive,
    ''' otherwise returns every customer and shop. The columns and joins match GetAll, but no ORDER
    ''' BY is added.
    ''' </summary>
    Public Function GetAllCustomer(ByVal dptFromDate As Date, ByVal dptToDate As Date, ByVal CustomerId As Integer, ByVal ShopId As String) As DataTable
        Dim da As SqlDataAdapter
        Dim TransactionReceipt As String = Utility.EnumTransactionType.CustReceipt.ToString
        Try
            Dim sql As String
            If CustomerId > 0 Then
                ' With a customer given, ShopId is not applied, and the customer's receipts from
                ' all shops are returned. LEFT(transaction_date, 11) takes the date part of the
                ' datetime's default text form, and style 102 turns it back into a datetime
                ' without the time.
                sql = "SELECT     dbo.tblMemberReceipts.member_receipt_id AS [Customer Payment ID], dbo.tblMemberReceipts.receipt_no AS [Customer Receipt No], " & _
                      " dbo.tblMemberReceipts.transaction_date AS [Customer Receipt Date], CONVERT(Numeric(20, 0), ROUND(dbo.tblMemberReceipts.amount, 0))  " & _
                      " AS [Customer Receipt Amount], dbo.tblMemberReceipts.bank_name AS [Bank Name], dbo.tblMemberReceipts.cheque_no AS [Cheque No],  " & _
                      " dbo.tblMemberReceipts.payment_type_id AS [Payment Type_ID]," & Utility.gstrInputLanguage & " AS [Payment Type], " & _
                      " dbo.tblMemberReceipts.comments AS Comments, dbo.tblMemberInfo.member_name AS [Customer Name], " & _
                      " dbo.tblMemberReceipts.shop_id AS [Shop ID], dbo.tblMemberReceipts.member_id AS [Customer ID], " & _
                      " RIGHT('000' + dbo.tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), dbo.tblMemberInfo.member_no), 6) " & _
                      " + '-' + CONVERT(varchar(2), dbo.tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), dbo.tblMemberInfo.card_duplicate_no),2) AS [Customer Code]," & _
                      " dbo.tblMemberInfo.credit_limit AS [Credit Limit],dbo.tblMemberReceipts.CreditCard_ID as [Credit Card ID]," & _
                      "dbo.tblDefCreditCards.field_name as [Credit Card] " & _
                      "FROM         dbo.cboTableCollection INNER JOIN " & _
                      " dbo.tblMemberReceipts ON dbo.cboTableCollection.cboID = dbo.tblMemberReceipts.payment_type_id INNER JOIN " & _
                      " dbo.tblMemberInfo ON dbo.tblMemberReceipts.member_id = dbo.tblMemberInfo.member_id AND  " & _
                      " dbo.tblMemberReceipts.shop_id = dbo.tblMemberInfo.shop_id INNER JOIN " & _
                      " dbo.tblDefShops ON dbo.tblMemberInfo.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
                      " dbo.tblDefMemberTypes ON dbo.tblMemberInfo.member_type_id = dbo.tblDefMemberTypes.member_type_id LEFT OUTER JOIN " & _
                      " dbo.tblDefCreditCards ON dbo.tblMemberReceipts.CreditCard_ID = dbo.tblDefCreditCards.credit_card_id" & _
                      " WHERE (dbo.tblMemberReceipts.transaction_type = '" & TransactionReceipt & "') " & _
                      " and  CboTableName='tblPaymentType' and CONVERT(datetime, CONVERT(varchar, LEFT(dbo.tblMemberReceipts.transaction_date, 11), 102), 102) BETWEEN Convert(Datetime,'" & Format(dptFromDate, "yyyy-MM-dd") & "',102) and Convert(Datetime,'" & Format(dptToDate, "yyyy-MM-dd") & "',102)" & _
                      " AND (tblMemberReceipts.member_id = " & CustomerId & ")"

            ElseIf ShopId > 0 And CustomerId > 0 Then
                sql = "SELECT     dbo.tblMemberReceipts.member_receipt_id AS [Customer Payment ID], dbo.tblMemberReceipts.receipt_no AS [Customer Receipt No], " & _
                 " dbo.tblMemberReceipts.transaction_date AS [Customer Receipt Date], CONVERT(Numeric(20, 0), ROUND(dbo.tblMemberReceipts.amount, 0))  " & _
                 " AS [Customer Receipt Amount], dbo.tblMemberReceipts.bank_name AS [Bank Name], dbo.tblMemberReceipts.cheque_no AS [Cheque No],  " & _
                 " dbo.tblMemberReceipts.payment_type_id AS [Payment Type_ID]," & Utility.gstrInputLanguage & " AS [Payment Type], " & _
                 " dbo.tblMemberReceipts.comments AS Comments, dbo.tblMemberInfo.member_name AS [Customer Name], " & _
                 " dbo.tblMemberReceipts.shop_id AS [Shop ID], dbo.tblMemberReceipts.member_id AS [Customer ID], " & _
                 " RIGHT('000' + dbo.tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), dbo.tblMemberInfo.member_no), 6) " & _
                 " + '-' + CONVERT(varchar(2), dbo.tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), dbo.tblMemberInfo.card_duplicate_no),2) AS [Customer Code]," & _
                 " dbo.tblMemberInfo.credit_limit AS [Credit Limit],dbo.tblMemberReceipts.CreditCard_ID as [Credit Card ID]," & _
                  "dbo.tblDefCreditCards.field_name as [Credit Card] " & _
                 "FROM         dbo.cboTableCollection INNER JOIN " & _
                 " dbo.tblMemberReceipts ON dbo.cboTableCollection.cboID = dbo.tblMemberReceipts.payment_type_id INNER JOIN " & _
                 " dbo.tblMemberInfo ON dbo.tblMemberReceipts.member_id = dbo.tblMemberInfo.member_id AND  " & _
                 " dbo.tblMemberReceipts.shop_id = dbo.tblMemberInfo.shop_id INNER JOIN " & _
                 " dbo.tblDefShops ON dbo.tblMemberInfo.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
                 " dbo.tblDefMemberTypes ON dbo.tblMemberInfo.member_type_id = dbo.tblDefMemberTypes.member_type_id LEFT OUTER JOIN " & _
                 " dbo.tblDefCreditCards ON dbo.tblMemberReceipts.CreditCard_ID = dbo.tblDefCreditCards.credit_card_id" & _
                 " WHERE (dbo.tblMemberReceipts.transaction_type = '" & TransactionReceipt & "') " & _
                 " and  CboTableName='tblPaymentType' and CONVERT(datetime, CONVERT(varchar, LEFT(dbo.tblMemberReceipts.transaction_date, 11), 102), 102) BETWEEN Convert(Datetime,'" & Format(dptFromDate, "yyyy-MM-dd") & "',102) and Convert(Datetime,'" & Format(dptToDate, "yyyy-MM-dd") & "',102)" & _
                 " AND (tblMemberReceipts.member_id = " & CustomerId & ")" & _
                 " AND (tblMemberReceipts.shop_id = '" & ShopId & "')"

            ElseIf ShopId > 0 Then
                ' Filters by shop only, with ShopId compared as quoted text.
                sql = "SELECT     dbo.tblMemberReceipts.member_receipt_id AS [Customer Payment ID], dbo.tblMemberReceipts.receipt_no AS [Customer Receipt No], " & _
                      " dbo.tblMemberReceipts.transaction_date AS [Customer Receipt Date], CONVERT(Numeric(20, 0), ROUND(dbo.tblMemberReceipts.amount, 0))  " & _
                      " AS [Customer Receipt Amount], dbo.tblMemberReceipts.bank_name AS [Bank Name], dbo.tblMemberReceipts.cheque_no AS [Cheque No],  " & _
                      " dbo.tblMemberReceipts.payment_type_id AS [Payment Type_ID]," & Utility.gstrInputLanguage & " AS [Payment Type], " & _
                      " dbo.tblMemberReceipts.comments AS Comments, dbo.tblMemberInfo.member_name AS [Customer Name], " & _
                      " dbo.tblMemberReceipts.shop_id AS [Shop ID], dbo.tblMemberReceipts.member_id AS [Customer ID], " & _
                      " RIGHT('000' + dbo.tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), dbo.tblMemberInfo.member_no), 6) " & _
                      " + '-' + CONVERT(varchar(2), dbo.tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), dbo.tblMemberInfo.card_duplicate_no),2) AS [Customer Code]," & _
                      " dbo.tblMemberInfo.credit_limit AS [Credit Limit],dbo.tblMemberReceipts.CreditCard_ID as [Credit Card ID]," & _
                      "dbo.tblDefCreditCards.field_name as [Credit Card] " & _
                      "FROM         dbo.cboTableCollection INNER JOIN " & _
                      " dbo.tblMemberReceipts ON dbo.cboTableCollection.cboID = dbo.tblMemberReceipts.payment_type_id INNER JOIN " & _
                      " dbo.tblMemberInfo ON dbo.tblMemberReceipts.member_id = dbo.tblMemberInfo.member_id AND  " & _
                      " dbo.tblMemberReceipts.shop_id = dbo.tblMemberInfo.shop_id INNER JOIN " & _
                      " dbo.tblDefShops ON dbo.tblMemberInfo.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
                      " dbo.tblDefMemberTypes ON dbo.tblMemberInfo.member_type_id = dbo.tblDefMemberTypes.member_type_id LEFT OUTER JOIN " & _
                      " dbo.tblDefCreditCards ON dbo.tblMemberReceipts.CreditCard_ID = dbo.tblDefCreditCards.credit_card_id" & _
                      " WHERE (dbo.tblMemberReceipts.transaction_type = '" & TransactionReceipt & "') " & _
                      " and  CboTableName='tblPaymentType' and CONVERT(datetime, CONVERT(varchar, LEFT(dbo.tblMemberReceipts.transaction_date, 11), 102), 102) BETWEEN Convert(Datetime,'" & Format(dptFromDate, "yyyy-MM-dd") & "',102) and Convert(Datetime,'" & Format(dptToDate, "yyyy-MM-dd") & "',102)" & _
                      " AND (tblMemberReceipts.shop_id = '" & ShopId & "') "

            Else
                ' With no customer or shop given, every receipt in the date range is returned.
                sql = "SELECT     dbo.tblMemberReceipts.member_receipt_id AS [Customer Payment ID], dbo.tblMemberReceipts.receipt_no AS [Customer Receipt No], " & _
                        " dbo.tblMemberReceipts.transaction_date AS [Customer Receipt Date], CONVERT(Numeric(20, 0), ROUND(dbo.tblMemberReceipts.amount, 0))  " & _
                        " AS [Customer Receipt Amount], dbo.tblMemberReceipts.bank_name AS [Bank Name], dbo.tblMemberReceipts.cheque_no AS [Cheque No],  " & _
                        " dbo.tblMemberReceipts.payment_type_id AS [Payment Type_ID]," & Utility.gstrInputLanguage & " AS [Payment Type], " & _
                        " dbo.tblMemberReceipts.comments AS Comments, dbo.tblMemberInfo.member_name AS [Customer Name], " & _
                        " dbo.tblMemberReceipts.shop_id AS [Shop ID], dbo.tblMemberReceipts.member_id AS [Customer ID], " & _
                        " RIGHT('000' + dbo.tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), dbo.tblMemberInfo.member_no), 6) " & _
                        " + '-' + CONVERT(varchar(2), dbo.tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), dbo.tblMemberInfo.card_duplicate_no),2) AS [Customer Code]," & _
                        " dbo.tblMemberInfo.credit_limit AS [Credit Limit],dbo.tblMemberReceipts.CreditCard_ID as [Credit Card ID]," & _
                        "dbo.tblDefCreditCards.field_name as [Credit Card] " & _
                        "FROM         dbo.cboTableCollection INNER JOIN " & _
                        " dbo.tblMemberReceipts ON dbo.cboTableCollection.cboID = dbo.tblMemberReceipts.payment_type_id INNER JOIN " & _
                        " dbo.tblMemberInfo ON dbo.tblMemberReceipts.member_id = dbo.tblMemberInfo.member_id AND  " & _
                        " dbo.tblMemberReceipts.shop_id = dbo.tblMemberInfo.shop_id INNER JOIN " & _
                        " dbo.tblDefShops ON dbo.tblMemberInfo.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
                        " dbo.tblDefMemberTypes ON dbo.tblMemberInfo.member_type_id = dbo.tblDefMemberTypes.member_type_id LEFT OUTER JOIN " & _
                        " dbo.tblDefCreditCards ON dbo.tblMemberReceipts.CreditCard_ID = dbo.tblDefCreditCards.credit_card_id" & _
                        " WHERE (dbo.tblMemberReceipts.transaction_type = '" & TransactionReceipt & "') " & _
                        " and  CboTableName='tblPaymentType' and CONVERT(datetime, CONVERT(varchar, LEFT(dbo.tblMemberReceipts.transaction_date, 11), 102), 102) BETWEEN Convert(Datetime,'" & Format(dptFromDate, "yyyy-MM-dd") & "',102) and Convert(Datetime,'" & Format(dptToDate, "yyyy-MM-dd") & "',102) "

            End If
            ' The adapter is given only the connection string, so Fill opens and closes its own
            ' connection.
            da = New SqlClient.SqlDataAdapter(sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.EnumHashTableKeyConstants.tblReceiptCustomer.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function


End Class
