''' <summary>
''' Checks supplier payments against the supplier's latest closing date, reports balances since a
''' closing, saves payments and lists them. The two validation methods read MAX(closing_date) from
''' tblSupplierClosingBalance and throw instead of returning False. Add, Update and Deleted each
''' open their own connection and transaction. They pass it through the payment row write (Add and
''' Update only), the supplier ledger, the customer/vendor account entry and the activity logs,
''' committing at the end and rolling back on any exception. GetPaymentDetail, GetAll and
''' GetAllSupplierDetail read totals or DataTables, filtering on a closing date when asked. No state
''' is kept between calls.
''' </summary>
Public Class SupplierPaymentDAL

#Region "Business Logic Function"

    ''' <summary>
    ''' Returns True or throws, never False. A payment passes when the supplier has no closing yet,
    ''' or when PaymentDate is strictly later than the latest closing.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objPayments As Model.SupplierPayments) As Boolean

        Try

            ' MAX over zero matching rows still yields one row holding NULL. So HasRows is true
            ' even for a supplier that was never closed, and the DBNull check below covers that
            ' case.
            Dim strLastClosing As String = "SELECT max(closing_date) as LastClosing From tblSupplierClosingBalance Where (Supplier_id =  " & objPayments.Supplier.SupplierID & ")"

            Using dtrLastClosing As SqlClient.SqlDataReader = SqlHelper.ExecuteReader( _
                   SQLHelper.CON_STR, CommandType.Text, strLastClosing)

                If dtrLastClosing.HasRows Then
                    dtrLastClosing.Read()

                    ' With no closing recorded, any payment date is accepted.
                    If IsDBNull(dtrLastClosing("LastClosing")) Then Return True

                    ' The test uses >=, so a payment stamped exactly at the closing instant is
                    ' rejected too. The message appends column 0, the same closing value, with no
                    ' separator.
                    If Convert.ToDateTime(dtrLastClosing("LastClosing")) >= objPayments.PaymentDate Then
                        Throw New Exception("Payment date must be greater than Last Closing of Supplier" & dtrLastClosing(0).ToString)
                    End If

                End If
                Return True

            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' dtTrans is the date of the payment as currently stored, and PaymentDate is its new date.
    ''' Both must be after the latest closing. For example, with a closing on day 10, a stored
    ''' payment on day 12 and a new date of day 9, the first check passes (12 &gt; 10) and the
    ''' second throws.
    ''' </summary>
    Public Function IsValidateForUpdateDelete(ByVal objPayments As Model.SupplierPayments, ByVal dtTrans As Date) As Boolean

        Try

            Dim strLastClosing As String = "SELECT max(closing_date) as LastClosing From tblSupplierClosingBalance Where (Supplier_id =  " & objPayments.Supplier.SupplierID & ")"

            Using dtrLastClosing As SqlClient.SqlDataReader = SqlHelper.ExecuteReader( _
                   SQLHelper.CON_STR, CommandType.Text, strLastClosing)

                If dtrLastClosing.HasRows Then
                    dtrLastClosing.Read()

                    ' No closing exists, so neither date can fall inside a closed period.
                    If IsDBNull(dtrLastClosing("LastClosing")) Then Return True

                    ' Rejects changing or deleting a payment that already lies on or before the
                    ' closing date. Equal dates also fail.
                    If dtTrans <= Convert.ToDateTime(dtrLastClosing("LastClosing")) Then
                        Throw New Exception("Payment can not be Deleted\Updated because " & vbNewLine & "Last closing date [" & dtrLastClosing("LastClosing") & "] is greater than  the payment date")
                    End If

                    ' Rejects moving a payment back onto or before the closing date, using the
                    ' same >= rule as IsValidateForSave.
                    If Convert.ToDateTime(dtrLastClosing("LastClosing")) >= objPayments.PaymentDate Then
                        Throw New Exception("Payment date must be greater than Last Closing of Supplier [" & dtrLastClosing("LastClosing") & "]")
                    End If
                End If
                Return True
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the supplier's latest closing date, or the BUSINESS_START_DATE configuration value
    ''' when none exists. Every path shown returns a date or throws, so Nothing is not produced
    ''' here.
    ''' </summary>
    Public Function GetPurchaseLastClosingDate(ByVal SupplierID As Integer) As DateTime?

        Try
            Dim strLastClosing As String = "SELECT max(closing_date) as LastClosing From tblSupplierClosingBalance Where (Supplier_id =  " & SupplierID & ")"

            Using dtrLastClosing As SqlClient.SqlDataReader = SqlHelper.ExecuteReader( _
              SQLHelper.CON_STR, CommandType.Text, strLastClosing)

                If dtrLastClosing.HasRows Then
                    dtrLastClosing.Read()
                    ' The reader value is an Object and is converted to DateTime? on return. A
                    ' NULL value falls through to the configuration fallback.
                    If Not IsDBNull(dtrLastClosing("LastClosing")) Then Return dtrLastClosing("LastClosing")
                End If
            End Using

            ' Reached both when no closing row matched and when MAX returned NULL. CDate throws if
            ' the configured text is not a date.
            Return CDate(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE"))

        Catch SqlExp As SqlClient.SqlException
            Throw SqlExp
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs four independent queries, each on its own connection, and fills OpeningBalance,
    ''' TotalPurchases, PaidAmount and TotalReturns. A total stays at the model's default when its
    ''' query returns NULL or no row. Because nothing is in a transaction, the four figures are read
    ''' at slightly different moments.
    ''' </summary>
    Public Function GetPaymentDetail(ByVal SupplierID As Integer, ByVal ClosingDate As DateTime) As Model.SupplierPayments
        Try
            Dim strSQL As String
            Dim objPayments As New Model.SupplierPayments

            ' The closing balance is matched by exact equality on closing_date. ClosingDate must
            ' therefore equal a stored closing timestamp, normally the one from
            ' GetPurchaseLastClosingDate. The invariant yyyyMMdd format keeps the literal
            ' independent of the client culture and the server language.
            strSQL = " SELECT closing_balance From tblSupplierClosingBalance Where (Supplier_id =  " & _
                        SupplierID & ") AND (closing_date=  '" & _
                        ClosingDate.ToString("yyyyMMdd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "')"

            Using dr As SqlClient.SqlDataReader = SqlHelper.ExecuteReader( _
             SQLHelper.CON_STR, CommandType.Text, strSQL)

                If dr.HasRows Then
                    dr.Read()
                    If IsDBNull(dr(0)) = False Then
                        objPayments.OpeningBalance = Convert.ToDouble(dr(0))
                    End If
                End If
            End Using

            ' Sums each credit invoice as (invoice + adjustment) * (1 + sales_tax/100). For
            ' example, an invoice of 1000 with adjustment -100 and 10% tax counts as 900 + 90 =
            ' 990. Only invoices strictly after the closing are counted, and the row numbered
            ' 'ClosingInv' is excluded.
            strSQL = "SELECT     SUM(invoice_amount+ isnull(adjustment_amount,0) + ((invoice_amount+ isnull(adjustment_amount,0)) * (sales_tax/100))) AS Total  FROM         tblSupplierInvoice  WHERE     (invoice_date > CONVERT(DATETIME, '" & _
                        ClosingDate.ToString("yyyyMMdd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "', 102)) AND (payment_mode = 'Credit')  AND (supplier_id =" & _
                        SupplierID & ") AND (invoice_no <> 'ClosingInv')"

            Using dr As SqlClient.SqlDataReader = SqlHelper.ExecuteReader( _
                SqlHelper.CON_STR, CommandType.Text, strSQL)

                If dr.HasRows Then
                    dr.Read()
                    If IsDBNull(dr(0)) = False Then
                        objPayments.TotalPurchases = Convert.ToDouble(dr(0))
                    End If
                End If
            End Using


            ' Totals account entries of type Payment whose transaction_id is one of this
            ' supplier's payment IDs, dated strictly after the closing. SUM returns NULL when
            ' nothing matches, leaving PaidAmount unchanged.
            strSQL = "SELECT SUM(tblSupplierAccounts.amount) as total_payment_amount " & _
                        "FROM tblSupplierPayments INNER JOIN tblSupplierAccounts ON " & _
                        "tblSupplierPayments.supplier_payment_id = tblSupplierAccounts.transaction_id " & _
                        "WHERE (tblSupplierPayments.supplier_id = " & SupplierID & _
                        ") AND (tblSupplierAccounts.tranaction_date > CONVERT(DATETIME, '" & _
                        ClosingDate.ToString("yyyyMMdd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "', 102)) " & _
                        "AND (tblSupplierAccounts.transaction_type = '" & Utility.EnumTransactionType.Payment.ToString & "')"

            Using dr As SqlClient.SqlDataReader = SqlHelper.ExecuteReader( _
                    sqlhelper.CON_STR, CommandType.Text, strSQL)

                If dr.HasRows Then
                    dr.Read()
                    If IsDBNull(dr(0)) = False Then
                        objPayments.PaidAmount = Convert.ToDouble(dr(0))
                    End If
                End If
            End Using


            ' ISNULL turns an empty sum into 0, so TotalReturns is set to 0 rather than left
            ' untouched. The join matches on both shop_id and return_id.
            strSQL = "SELECT ISNULL(SUM(tblSupplierAccounts.amount),0) AS total_return_amount " & _
                        "FROM tblSuppPurchaseReturn INNER JOIN " & _
                        "tblSupplierAccounts ON tblSuppPurchaseReturn.shop_id = tblSupplierAccounts.shop_id AND " & _
                        "tblSuppPurchaseReturn.return_id = tblSupplierAccounts.transaction_id " & _
                        "WHERE (tblSuppPurchaseReturn.supplier_id = " & SupplierID & _
                        ") AND (tblSupplierAccounts.tranaction_date > CONVERT(DATETIME, '" & _
                        ClosingDate.ToString("yyyyMMdd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "', 102)) AND (tblSupplierAccounts.transaction_type = '" & _
                        Utility.EnumTransactionType.Return.ToString & "')"

            Using dr As SqlClient.SqlDataReader = SqlHelper.ExecuteReader( _
                 SqlHelper.CON_STR, CommandType.Text, strSQL)

                If dr.HasRows Then
                    dr.Read()
                    If IsDBNull(dr(0)) = False Then
                        objPayments.TotalReturns = Convert.ToDouble(dr(0))
                    End If

                End If
            End Using

            Return objPayments

        Catch SqlExp As SqlClient.SqlException
            Throw SqlExp
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Inserts the payment row and takes its new identity. It then writes the ledger with that ID,
    ''' then the account entry, then the activity log, all in one transaction. Returns True on
    ''' commit; every failure surfaces as a rethrown exception.
    ''' </summary>
    Public Function Add(ByVal objPayments As Model.SupplierPayments) As Boolean

        ' The connection and transaction are created before Try. A failure to open therefore
        ' propagates without a rollback, while Finally closes the connection once the transaction
        ' exists.
        Dim objSQLConection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objSQLConection.Open()
        Dim objSQLTrans As SqlClient.SqlTransaction = objSQLConection.BeginTransaction

        Try
            ' An InvoiceID of 0 is written as SQL NULL. Text fields have single quotes doubled and
            ' use N'' literals so Unicode survives. A Nothing BankName, ChequeNo or Comments
            ' throws here, before any SQL runs, and the rollback below then runs. SELECT
            ' SCOPE_IDENTITY() in the same batch returns the identity created by this insert.
            Dim strSQL As String = "insert into tblSupplierPayments (shop_id, supplier_id, invoice_id," & _
                                    "bank_name,  cheque_no, payment_type_id, comments) " & _
                                    " values ('" & objPayments.Shop.ShopID & "','" & _
                                                    objPayments.Supplier.SupplierID & "'," & _
                                                    IIf(objPayments.Invoice.InvoiceID = 0, "NULL", objPayments.Invoice.InvoiceID) & _
                                                    " ,N'" & objPayments.BankName.Replace("'", "''") & _
                                                    "' , N'" & objPayments.ChequeNo.Replace("'", "''") & _
                                                     "' ," & objPayments.PaymentMode.ID & _
                                                    ",N'" & objPayments.Comments.Replace("'", "''") & "') Select SCOPE_IDENTITY()"

            ' The new supplier_payment_id is stored back on the model. The ledger link and the
            ' activity-log reference below depend on it.
            objPayments.ID = CInt(SQLHelper.ExecuteScaler(objSQLTrans, CommandType.Text, strSQL))
            objPayments.ActivityLog.SQLType = "INSERT"
            objPayments.ActivityLog.TableName = "tblSupplierPayments"
            objPayments.ActivityLog.SQL = strSQL
            ' The SQL log is written through the same transaction, so it is rolled back along with
            ' the payment if a later step fails.
            UtilityDAL.BuildSQLLog(objPayments.ActivityLog, objSQLTrans)

            Dim objCommonDAL As New CommonDAL

            With objPayments
                ' Ties the ledger row to the payment just inserted. Setting this before
                ' SaveSupplierLedger is what links the two.
                .SupplierLedger.TransactionID = .ID
            End With

            objCommonDAL.SaveSupplierLedger(objPayments.SupplierLedger, objSQLTrans)

            Dim objAccounts As New CustomerANDVendorAccounts
            ' SupplierAccountID is read from the ledger object after SaveSupplierLedger has run on
            ' it.
            objAccounts.EntityTransactionID = objPayments.SupplierLedger.SupplierAccountID
            objAccounts.Shop = objPayments.Shop
            ' The payment amount is posted negated, so a payment of 500 becomes a NetTotal of
            ' -500.
            objAccounts.NetTotal = objPayments.PaymentAmount * (-1)
            objAccounts.TransactionDate = objPayments.SupplierLedger.TransactionDate
            ' Mode IDs 1, 2 and 3 get Cash, Cheque and Bank Transfer texts. Any other ID leaves
            ' TransactionComments at its default.
            If objPayments.PaymentMode.ID = 1 Then
                objAccounts.TransactionComments = "Payment made to vendor '" & objPayments.Supplier.SupplierName & "' by Cash"
            End If

            If objPayments.PaymentMode.ID = 2 Then
                objAccounts.TransactionComments = "Payment made to vendor '" & objPayments.Supplier.SupplierName & "' by Cheque"
            End If

            If objPayments.PaymentMode.ID = 3 Then
                objAccounts.TransactionComments = "Payment made to vendor '" & objPayments.Supplier.SupplierName & "' by Bank Transfer"
            End If

            objAccounts.Action = Utility.DataAction.Add
            objAccounts.TransactionEntity = "Vendor Purchase"
            objAccounts.User = objPayments.User
            objAccounts.ActivityLog = objPayments.ActivityLog
            ' The third argument is False for cash (mode 1) and True for every other mode. IIf
            ' returns Object, which is converted to the parameter type.
            objCommonDAL.SaveCustomerAndVendorAccounts(objAccounts, objSQLTrans, IIf(objPayments.PaymentMode.ID = 1, False, True))


            ' These fields are set after the ledger and account saves, so the activity log records
            ' the Save action against the new payment ID.
            objPayments.ActivityLog.FormAction = "Save"
            objPayments.ActivityLog.LogRef = objPayments.ID
            objPayments.ActivityLog.RefType = "Supplier Payment ID"

            UtilityDAL.BuildActivityLog(objPayments.ActivityLog, objSQLTrans)

            ' Commit comes only after every write has succeeded.
            objSQLTrans.Commit()
            Return True
        Catch SqlExp As SqlClient.SqlException
            ' Rolls back all writes made so far, including the SQL log, then rethrows so the
            ' caller sees the original error.
            objSQLTrans.Rollback()
            Throw SqlExp
        Catch ex As Exception
            objSQLTrans.Rollback()
            Throw ex
        Finally
            objSQLConection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Follows the same sequence as Add, but updates the existing row by objPayments.ID and calls
    ''' UpdateSupplierLedger instead of saving a new ledger row. The ledger object is passed as
    ''' supplied, with no ID assigned here.
    ''' </summary>
    Public Function Update(ByVal objPayments As Model.SupplierPayments) As Boolean


        Dim objSQLConection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objSQLConection.Open()
        Dim objSQLTrans As SqlClient.SqlTransaction = objSQLConection.BeginTransaction

        Try

            ' invoice_id is not in the SET list, so the linked invoice stays as first saved.
            ' Numeric IDs are sent as quoted strings and converted by the server.
            Dim strSQL As String = "update tblSupplierPayments set shop_id ='" & objPayments.Shop.ShopID & "', supplier_id = '" & _
                                      objPayments.Supplier.SupplierID & "',  bank_name = N'" & _
                                       objPayments.BankName.Replace("'", "''") & "' , cheque_no = N'" & objPayments.ChequeNo.Replace("'", "''") & "' , payment_type_id= '" & _
                                       objPayments.PaymentMode.ID & _
                                       "', comments = N'" & objPayments.Comments.Replace("'", "''") & "' where (supplier_payment_id = '" & _
                                      objPayments.ID & "')  "

            ' An update that matches no row raises no error here, and the method carries on with
            ' the ledger and account writes.
            SQLHelper.ExecuteNonQuery(objSQLTrans, CommandType.Text, strSQL)

            objPayments.ActivityLog.SQLType = "UPDATE"
            objPayments.ActivityLog.TableName = "tblSupplierPayments"
            objPayments.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objPayments.ActivityLog, objSQLTrans)

            Dim objCommonDAL As New CommonDAL

            objCommonDAL.UpdateSupplierLedger(objPayments.SupplierLedger, objSQLTrans)

            Dim objAccounts As New CustomerANDVendorAccounts
            objAccounts.EntityTransactionID = objPayments.SupplierLedger.SupplierAccountID
            objAccounts.Shop = objPayments.Shop
            ' Negated as in Add, so the account entry reflects the payment amount as now edited.
            objAccounts.NetTotal = objPayments.PaymentAmount * (-1)
            objAccounts.TransactionDate = objPayments.SupplierLedger.TransactionDate
            If objPayments.PaymentMode.ID = 1 Then
                objAccounts.TransactionComments = "Payment made to vendor '" & objPayments.Supplier.SupplierName & "' by Cash"
            End If

            If objPayments.PaymentMode.ID = 2 Then
                objAccounts.TransactionComments = "Payment made to vendor '" & objPayments.Supplier.SupplierName & "' by Cheque"
            End If

            If objPayments.PaymentMode.ID = 3 Then
                objAccounts.TransactionComments = "Payment made to vendor '" & objPayments.Supplier.SupplierName & "' by Bank Transfer"
            End If
            ' Action Update tells SaveCustomerAndVendorAccounts to change the existing entry
            ' identified by EntityTransactionID rather than add one.
            objAccounts.Action = Utility.DataAction.Update
            objAccounts.TransactionEntity = "Vendor Purchase"
            objAccounts.User = objPayments.User
            objAccounts.ActivityLog = objPayments.ActivityLog
            objCommonDAL.SaveCustomerAndVendorAccounts(objAccounts, objSQLTrans, IIf(objPayments.PaymentMode.ID = 1, False, True))

            ' Logged as an Update against the same payment ID that the SQL log above refers to.
            objPayments.ActivityLog.FormAction = "Update"
            objPayments.ActivityLog.LogRef = objPayments.ID
            objPayments.ActivityLog.RefType = "Supplier Payment ID"

            UtilityDAL.BuildActivityLog(objPayments.ActivityLog, objSQLTrans)

            objSQLTrans.Commit()

            Return True
        Catch SqlExp As SqlClient.SqlException
            objSQLTrans.Rollback()
            Throw SqlExp
        Catch ex As Exception
            objSQLTrans.Rollback()
            Throw ex
        Finally
            objSQLConection.Close()
        End Try


    End Function

    ''' <summary>
    ''' Sends the account entry with Action Delete first, then deletes the ledger rows for this
    ''' payment, then writes the activity log, all in one transaction. No SQL log is written in this
    ''' path.
    ''' </summary>
    Public Function Deleted(ByVal objPayments As Model.SupplierPayments) As Boolean
        Dim objSQLConection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objSQLConection.Open()
        Dim objSQLTrans As SqlClient.SqlTransaction = objSQLConection.BeginTransaction

        Try

            Dim objAccounts As New CustomerANDVendorAccounts
            ' The account ID comes from the ledger object before DeleteSupplierLedger runs, so the
            ' caller must supply a populated SupplierLedger.
            objAccounts.EntityTransactionID = objPayments.SupplierLedger.SupplierAccountID
            objAccounts.Shop = objPayments.Shop
            objAccounts.NetTotal = objPayments.PaymentAmount * (-1)
            objAccounts.TransactionDate = objPayments.SupplierLedger.TransactionDate
            ' A fixed comment is used here whatever the payment mode.
            objAccounts.TransactionComments = "Payment made to vendor."
            objAccounts.Action = Utility.DataAction.Delete
            objAccounts.TransactionEntity = "Vendor Purchase"
            objAccounts.User = objPayments.User
            objAccounts.ActivityLog = objPayments.ActivityLog

            Dim objCommonDAL As New CommonDAL
            objCommonDAL.SaveCustomerAndVendorAccounts(objAccounts, objSQLTrans, IIf(objPayments.PaymentMode.ID = 1, False, True))

            ' Ledger rows are identified by payment ID, transaction type Payment and shop, so only
            ' this payment's entries in this shop are removed.
            objCommonDAL.DeleteSupplierLedger(objPayments.ID, Utility.EnumTransactionType.Payment.ToString, objPayments.Shop.ShopID, objSQLTrans)

            objPayments.ActivityLog.FormAction = "Delete"
            objPayments.ActivityLog.LogRef = objPayments.ID
            objPayments.ActivityLog.RefType = "Supplier Payment ID"

            UtilityDAL.BuildActivityLog(objPayments.ActivityLog, objSQLTrans)

            objSQLTrans.Commit()
            Return True
        Catch SqlExp As SqlClient.SqlException
            objSQLTrans.Rollback()
            Throw SqlExp
        Catch ex As Exception
            objSQLTrans.Rollback()
            Throw ex
        Finally
            objSQLConection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns one row per Payment-type account entry of the supplier. PayClosingValue 1 limits
    ''' rows to entries after ClosingDate, and any other value returns the supplier's full history.
    ''' </summary>
    Public Function GetAll(ByVal SupplierID As Integer, ByVal PayClosingValue As Byte, ByVal ClosingDate As DateTime, Optional ByVal strCondition As String = "") As DataTable

        Dim SupplPayAdapter As SqlClient.SqlDataAdapter
        Try
            ' gstrSystemLanguage names the cboTableCollection column used for the payment type
            ' label. The INNER JOIN on the type lookup drops payments whose type has no lookup
            ' row. The LEFT JOIN on invoices keeps unlinked payments, with ISNULL giving '' and 0.
            Dim strSQL As String = "SELECT tblSupplierPayments.supplier_payment_id, " & _
            " tblSupplierAccounts.tranaction_date   as [Payment Date], ISNULL(tblSupplierAccounts.amount,0) as Amount, ISNULL(tblSupplierInvoice.invoice_no,'') as   [Invoice No], ISNULL((tblSupplierInvoice.invoice_amount + ISNULL(tblSupplierInvoice.adjustment_amount,0)),0) as  [Invoice Amount],  " & _
            " tblSuppPaymentType.payment_type, tblSupplierPayments.cheque_no,  tblSupplierPayments.bank_name ," & _
            " tblSupplierAccounts.cheque_bounce_status,  ISNULL(tblSupplierPayments.invoice_id,0),tblSupplierPayments.comments as [Comments],  " & _
            " tblSupplierPayments.shop_id,ISNULL(tblSupplierInvoice.adjustment_amount,0) As adjustment_amount, " & _
            " tblSupplierAccounts.supp_account_id FROM tblSupplierPayments INNER JOIN " & _
            " (select cboID, " & Utility.gstrSystemLanguage & " as payment_type from cboTableCollection where cboTableName = 'tblSuppPaymentType')as tblSuppPaymentType ON  " & _
            " tblSupplierPayments.payment_type_id = tblSuppPaymentType.cboID  INNER JOIN tblSupplierAccounts ON tblSupplierPayments.shop_id = tblSupplierAccounts.shop_id  " & _
            "AND tblSupplierPayments.supplier_payment_id = tblSupplierAccounts.transaction_id " & _
            " LEFT OUTER JOIN tblSupplierInvoice ON  tblSupplierPayments.invoice_id = tblSupplierInvoice.invoice_id  WHERE (tblSupplierAccounts.transaction_type = '" & Utility.EnumTransactionType.Payment.ToString & "') and  (tblSupplierPayments.supplier_id = '" & _
                                    SupplierID & "')"

            If PayClosingValue = 1 Then
                ' Strict greater-than, so an entry stamped exactly at the closing is left out,
                ' matching GetPaymentDetail.
                strSQL = strSQL & " AND   (tblSupplierAccounts.tranaction_date > CONVERT(DATETIME, '" & ClosingDate.ToString("yyyyMMdd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "', 102))"
            End If

            ' The adapter opens and closes its own connection during Fill, so no connection is
            ' left open.
            SupplPayAdapter = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtPayments As New DataTable
            SupplPayAdapter.Fill(dtPayments)
            Return dtPayments
        Catch sqlEx As SqlClient.SqlException
            Throw sqlEx
        Catch Ex As Exception
            Throw Ex
        Finally
            SupplPayAdapter = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Lists payment entries with supplier names within an inclusive date range. A SupplierID above
    ''' 0 restricts to that supplier, while 0 or below covers all suppliers. PayClosingValue 1 also
    ''' applies the closing cutoff.
    ''' </summary>
    Public Function GetAllSupplierDetail(ByVal dptFromDate As Date, ByVal dptToDate As Date, ByVal SupplierID As Integer, ByVal PayClosingValue As Byte, ByVal ClosingDate As DateTime, Optional ByVal strCondition As String = "") As DataTable

        Dim SupplPayAdapter As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            If SupplierID > 0 Then
                ' The RIGHT OUTER JOIN keeps payments whose supplier has no tblDefSuppliers row,
                ' giving a NULL Supplier Name. Invoice columns have no ISNULL here, so unlinked
                ' payments return DBNull. LEFT(date, 11) keeps only the month, day and year part
                ' of the default datetime text. The BETWEEN therefore compares whole days, so an
                ' entry at 15:30 on dptToDate is included.
                strSQL = " SELECT     " & _
                     "tblSupplierPayments.supplier_payment_id, " & _
                     "tblSupplierAccounts.tranaction_date AS [Payment Date], " & _
                     "tblSupplierAccounts.amount AS Amount, " & _
                      " tblSupplierInvoice.invoice_no AS [Invoice No]," & _
                      " tblSupplierInvoice.invoice_amount + ISNULL(tblSupplierInvoice.adjustment_amount, 0) AS [Invoice Amount], " & _
                      " tblSuppPaymentType.payment_type," & _
                     " tblSupplierPayments.cheque_no," & _
                      " tblSupplierPayments.bank_name," & _
                      " tblSupplierAccounts.cheque_bounce_status, " & _
                      " tblSupplierPayments.invoice_id, " & _
                       "tblSupplierPayments.comments AS Comments," & _
                       " tblSupplierPayments.shop_id, " & _
                       "tblSupplierInvoice.adjustment_amount, " & _
                       " tblSupplierAccounts.supp_account_id, tblDefSuppliers.field_name As [Supplier Name]  " & _
                      "FROM         tblDefSuppliers RIGHT OUTER JOIN " & _
                     " tblSupplierPayments INNER JOIN " & _
                     " (SELECT     CboID, " & Utility.gstrSystemLanguage & " AS payment_type " & _
                        " FROM cboTableCollection " & _
                       " WHERE      CboTableName = 'tblSuppPaymentType') AS tblSuppPaymentType ON " & _
                     " tblSupplierPayments.payment_type_id = tblSuppPaymentType.CboID INNER JOIN " & _
                     " tblSupplierAccounts ON tblSupplierPayments.shop_id = tblSupplierAccounts.shop_id AND  " & _
                     " tblSupplierPayments.supplier_payment_id = tblSupplierAccounts.transaction_id ON  " & _
                     " tblDefSuppliers.supplier_id = tblSupplierPayments.supplier_id LEFT OUTER JOIN " & _
                     " tblSupplierInvoice ON tblSupplierPayments.invoice_id = tblSupplierInvoice.invoice_id " & _
                     " WHERE     (tblSupplierAccounts.transaction_type = '" & Utility.EnumTransactionType.Payment.ToString & "') and  (tblSupplierPayments.supplier_id = '" & _
                                    SupplierID & "') and CONVERT(datetime, CONVERT(varchar, LEFT(tblSupplierAccounts.tranaction_date, 11), 102), 102) " & _
                                    "BETWEEN Convert(Datetime,'" & Format(dptFromDate, "yyyy-MM-dd") & "',102) and Convert(Datetime,'" & _
                                    Format(dptToDate, "yyyy-MM-dd") & "',102)"
                ' The same closing cutoff as GetAll. It narrows the date range further only when
                ' ClosingDate falls inside it.
                If PayClosingValue = 1 Then
                    strSQL = strSQL & " AND   (tblSupplierAccounts.tranaction_date > CONVERT(DATETIME, '" & ClosingDate.ToString("yyyyMMdd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "', 102))"
                End If
            Else
                ' Same query as above but without the supplier filter, so payments of every
                ' supplier in the range are returned.
                strSQL = " SELECT     " & _
                 "tblSupplierPayments.supplier_payment_id, " & _
                 "tblSupplierAccounts.tranaction_date AS [Payment Date], " & _
                 "tblSupplierAccounts.amount AS Amount, " & _
                  " tblSupplierInvoice.invoice_no AS [Invoice No]," & _
                  " tblSupplierInvoice.invoice_amount + ISNULL(tblSupplierInvoice.adjustment_amount, 0) AS [Invoice Amount], " & _
                  " tblSuppPaymentType.payment_type," & _
                 " tblSupplierPayments.cheque_no," & _
                  " tblSupplierPayments.bank_name," & _
                  " tblSupplierAccounts.cheque_bounce_status, " & _
                  " tblSupplierPayments.invoice_id, " & _
                   "tblSupplierPayments.comments AS Comments," & _
                   " tblSupplierPayments.shop_id, " & _
                   "tblSupplierInvoice.adjustment_amount, " & _
                   " tblSupplierAccounts.supp_account_id, tblDefSuppliers.field_name As [Supplier Name]  " & _
                  "FROM         tblDefSuppliers RIGHT OUTER JOIN " & _
                 " tblSupplierPayments INNER JOIN " & _
                 " (SELECT     CboID, " & Utility.gstrSystemLanguage & " AS payment_type " & _
                    " FROM cboTableCollection " & _
                   " WHERE      CboTableName = 'tblSuppPaymentType') AS tblSuppPaymentType ON " & _
                 " tblSupplierPayments.payment_type_id = tblSuppPaymentType.CboID INNER JOIN " & _
                 " tblSupplierAccounts ON tblSupplierPayments.shop_id = tblSupplierAccounts.shop_id AND  " & _
                 " tblSupplierPayments.supplier_payment_id = tblSupplierAccounts.transaction_id ON  " & _
                 " tblDefSuppliers.supplier_id = tblSupplierPayments.supplier_id LEFT OUTER JOIN " & _
                 " tblSupplierInvoice ON tblSupplierPayments.invoice_id = tblSupplierInvoice.invoice_id " & _
                 " WHERE     (tblSupplierAccounts.transaction_type = '" & Utility.EnumTransactionType.Payment.ToString & "') and " & _
                                  "CONVERT(datetime, CONVERT(varchar, LEFT(tblSupplierAccounts.tranaction_date, 11), 102), 102) " & _
                                  "BETWEEN Convert(Datetime,'" & Format(dptFromDate, "yyyy-MM-dd") & "',102) and Convert(Datetime,'" & _
                                  Format(dptToDate, "yyyy-MM-dd") & "',102)"
                ' The cutoff uses one ClosingDate for all suppliers, even though each supplier may
                ' have a different closing date.
                If PayClosingValue = 1 Then
                    strSQL = strSQL & " AND   (tblSupplierAccounts.tranaction_date > CONVERT(DATETIME, '" & ClosingDate.ToString("yyyyMMdd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "', 102))"
                End If
            End If

            ' Filled through a self-managed connection, as in GetAll. The column names in brackets
            ' are the display headers the grid receives.
            SupplPayAdapter = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtPayments As New DataTable
            SupplPayAdapter.Fill(dtPayments)
            Return dtPayments
        Catch sqlEx As SqlClient.SqlException
            Throw sqlEx
        Catch Ex As Exception
            Throw Ex
        Finally
            SupplPayAdapter = Nothing
        End Try

    End Function

#End Region

End Class
