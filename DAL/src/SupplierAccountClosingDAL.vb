Imports System.Data.SqlClient
Imports Utility.clsDataAccess
Imports Model
''' <summary>
''' Records, removes and reads supplier account closings in SQL Server. Add and Delete each open
''' their own connection and transaction and pass that transaction to every helper, so the closing
''' row, the dummy "ClosingInv" credit invoice, each SQL log and the final activity log commit or
''' roll back as one unit. SaveDummyInvoice and GetNewBatchNo run only inside that transaction, and
''' GetNewBatchNo reads the batch number that SaveDummyInvoice then stores. The read methods run
''' their queries on a new connection from the connection string, outside any transaction. One
''' ActivityLog object, supplied by the caller, is reused for every log call and is overwritten
''' before each one.
''' </summary>
Public Class SupplierAccountClosingDAL


    ''' <summary>
    ''' Inserts the closing, logs it, and creates the dummy opening invoice only for a supplier's
    ''' first closing. Any exception rolls everything back and is rethrown.
    ''' </summary>
    Public Function Add(ByVal objClosing As Model.SupplierAccountClosing) As Boolean
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim trans As SqlTransaction = Con.BeginTransaction()
        Try
            Dim strSQL As String
            ' The closing date is kept to the minute in 24-hour time. The comment text is trimmed
            ' and its single quotes are doubled, so it cannot end the N'' literal. The trailing
            ' SELECT SCOPE_IDENTITY() returns the closing_id that this insert generated.
            strSQL = "insert into tblSupplierClosingBalance (supplier_id, closing_date, closing_balance,  comments,user_id ) values ('" & objClosing.Supplier.SupplierID & "','" & Format(objClosing.ClosingDate, "yyyy-MM-dd") & " " & Format(objClosing.ClosingDate, "HH:mm") & "'," & objClosing.ClosingBalance & ",N'" & objClosing.Comments.Trim.Replace("'", "''") & "' ,'" & objClosing.User.UserID & "') Select SCOPE_IDENTITY()"

            objClosing.ID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))
            objClosing.ActivityLog.SQLType = "INSERT"
            objClosing.ActivityLog.TableName = "tblSupplierClosingBalance"
            objClosing.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objClosing.ActivityLog, trans)

            ' The query runs on the transaction's connection, so the count includes the row just
            ' inserted. A count of exactly 1 means this is the supplier's first closing.
            strSQL = "SELECT  closing_date From tblSupplierClosingBalance WHERE (supplier_id = '" & objClosing.Supplier.SupplierID & "')"
            If GetDataTable(strSQL, objClosing.Supplier.SupplierID, trans).Rows.Count = 1 Then
                SaveDummyInvoice(objClosing.ClosingDate, Utility.Utility.gintFirstWareHouseShopID, objClosing.Supplier.SupplierID, objClosing.ClosingBalance, objClosing.ActivityLog, trans)
            End If

            ' LogRef is set only here, after ExecuteScaler has filled objClosing.ID, so the
            ' activity log points at the new closing.
            objClosing.ActivityLog.FormAction = "Save"
            objClosing.ActivityLog.LogRef = objClosing.ID
            objClosing.ActivityLog.RefType = "Closing ID"
            UtilityDAL.BuildActivityLog(objClosing.ActivityLog, trans)

            ' Commit comes only after all inserts and logs succeed. If it is never reached, the
            ' Catch blocks undo the closing, the dummy invoice and the SQL logs together.
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex

        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try

    End Function
    ''' <summary>
    ''' Runs the query with both the connection and the transaction from trans. This lets it read
    ''' rows that the same transaction has not yet committed.
    ''' </summary>
    Private Function GetDataTable(ByVal strSQL As String, ByVal SupplierID As Integer, ByVal trans As SqlTransaction) As DataTable
        Try
            Dim cmd As New SqlCommand(strSQL, trans.Connection, trans)
            Dim da As New SqlDataAdapter(cmd)
            Dim ds As New DataTable
            da.Fill(ds)

            Return ds
        Catch ex As SqlException

            Throw ex
        Catch ex As Exception

            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inserts a credit invoice whose amount is the closing balance, with invoice_no 'ClosingInv'
    ''' and bill_no 'DummBill'. The invoice date, due date and bill date are all the closing date
    ''' with a 12-hour time. Delete later finds this row by 'ClosingInv', the date, the supplier and
    ''' the shop.
    ''' </summary>
    Public Sub SaveDummyInvoice(ByVal ClosingDate As Date, ByVal ShopID As Integer, ByVal SupplierID As Integer, ByVal ClosingBalance As Double, ByVal Log As Model.ActivityLog, ByVal trans As SqlTransaction)
        Try

            Dim strBatchNo As String
            Dim intInvoiceNo As Integer
            ' The batch number is taken from tblProductionInventory for the same shop, within the
            ' caller's transaction.
            strBatchNo = GetNewBatchNo(ShopID, trans)
            Dim InvSQL As String = String.Empty

            InvSQL = "Insert Into tblSupplierInvoice (invoice_no,invoice_date,shop_id,supplier_id,invoice_amount,payment_mode,due_date,bill_no,bill_date,batch_no,adjustment_amount) " _
                & "Values ('ClosingInv','" & Format(ClosingDate, "yyyy-MM-dd") & " " _
                & Format(ClosingDate, "hh:mm tt") & "','" & ShopID & "','" & SupplierID _
                & "'," & ClosingBalance & ",'Credit','" & Format(ClosingDate, "yyyy-MM-dd") & " " & Format(ClosingDate, "hh:mm tt") & "','DummBill','" _
                & Format(ClosingDate, "yyyy-MM-dd") & " " & Format(ClosingDate, "hh:mm tt") & "','" & strBatchNo & "','0') Select Ident_Current('tblSupplierInvoice')"

            intInvoiceNo = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, InvSQL)

            Log.SQLType = "INSERT"
            Log.TableName = "tblSupplierInvoice"
            Log.SQL = InvSQL
            UtilityDAL.BuildSQLLog(Log, trans)

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the shop's highest batch_no plus one. For example, a maximum of 41 gives "42". When
    ''' no row comes back, the result is "1".
    ''' </summary>
    Private Function GetNewBatchNo(ByVal ShopID As Integer, ByVal trans As SqlTransaction) As String
        Try
            Dim strSQL, strBatchNo As String
            strSQL = "select distinct max(batch_no) from tblProductionInventory  WHERE shop_id = " & ShopID

            Dim dal As New DALReports
            Dim row As DataRow = dal.ReturnDataRow(strSQL, trans)

            If Not row Is Nothing Then
                strBatchNo = Val(row(0).ToString) + 1
            Else
                strBatchNo = 1
            End If
            Return strBatchNo

        Catch ex As SqlException
            Throw ex

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Adds the credit purchases and subtracts the payments of a one-day window, plus the returns
    ''' and receipts terms, to the caller's Balance through ByRef. The caller's starting value, such
    ''' as the last closing balance, is therefore carried forward.
    ''' </summary>
    Public Function GetLastClosing(ByVal LastClosing As Date, ByVal SupplierID As Integer, ByRef Balance As Double)
        Try

            Dim strSQL As String


            ' Each BETWEEN covers LastClosing through LastClosing plus one day, inclusive at both
            ' ends. Purchases count only credit invoices, as amount plus adjustment, grossed up by
            ' sales_tax percent. For example, 100 with no adjustment and 17 tax gives 117. The
            ' outer query is an aggregate without GROUP BY, so it returns one row even when there
            ' are no payments.
            strSQL = "SELECT SUM(amount) AS payment_amount, " & _
                     "(SELECT SUM(amount) AS return_amount From tblSupplierAccounts " & _
                     "WHERE (supplier_id = '" & SupplierID & "') AND (transaction_type = 'Return') AND (tranaction_date " & _
                     "between CONVERT(DATETIME, '" & LastClosing & "', 102) and CONVERT(DATETIME, '" & LastClosing.AddDays(1) & "', 102))) AS return_amount, " & _
                      "(SELECT SUM(amount) AS return_amount From tblSupplierAccounts " & _
                     "WHERE (supplier_id = '" & SupplierID & "') AND (transaction_type = 'Receipts') AND (tranaction_date " & _
                     "between CONVERT(DATETIME, '" & LastClosing & "', 102) and CONVERT(DATETIME, '" & LastClosing.AddDays(1) & "', 102))) AS receipts_amount, " & _
                      "( SELECT  SUM(invoice_amount+ isnull(adjustment_amount,0) + ((invoice_amount+ isnull(adjustment_amount,0)) * (sales_tax/100))) AS purchase_amount " & _
                     " From tblSupplierInvoice WHERE (supplier_id = '" & SupplierID & "') AND (invoice_date BETWEEN CONVERT(DATETIME, '" & LastClosing & "', 102) AND CONVERT(DATETIME,'" & LastClosing.AddDays(1) & "', 102)) AND (payment_mode = 'Credit'))  AS purchase_amount" & _
                     " From tblSupplierAccounts " & _
                     "WHERE (supplier_id = '" & SupplierID & "') AND (transaction_type = 'Payment') AND (tranaction_date " & _
                     "between CONVERT(DATETIME, '" & LastClosing & "', 102) and CONVERT(DATETIME, '" & LastClosing.AddDays(1) & "', 102))"


            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If dr.HasRows Then
                    dr.Read()
                    ' Each SUM is NULL when nothing matched, so the IsDBNull checks leave Balance
                    ' unchanged for empty categories.
                    If Not IsDBNull(dr.Item("purchase_amount")) Then Balance += dr.Item("purchase_amount")
                    If Not IsDBNull(dr.Item("payment_amount")) Then Balance -= dr.Item("payment_amount")
                    If Not IsDBNull(dr.Item("return_amount")) Then Balance -= -dr.Item("return_amount")
                    If Not IsDBNull(dr.Item("receipts_amount")) Then Balance += -dr.Item("receipts_amount")
                    Return True

                Else
                    Return False
                End If
            End Using

        Catch ex As SqlException
            Throw ex

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads the closing with the highest closing_id for the supplier. That is the most recently
    ''' inserted closing, which is not necessarily the one with the latest date. The outputs go back
    ''' through ByRef parameters.
    ''' </summary>
    Public Function GetLastClosing(ByVal SupplierID As Integer, ByRef LastClosing As Date, ByRef ClosingBalance As Double) As Boolean
        Try
            Dim strSQL As String

            strSQL = "SELECT  closing_date AS last_closing_date,closing_balance From tblSupplierClosingBalance WHERE " _
                & "(closing_id = (SELECT     MAX(closing_id) AS last_closing_id From tblSupplierClosingBalance WHERE (supplier_id = '" & SupplierID & "')))"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If dr.HasRows Then
                    dr.Read()
                    If Not IsDBNull(dr.Item(0)) Then
                        ' The time part is dropped, so callers get midnight of the closing day.
                        LastClosing = Convert.ToDateTime(dr.Item(0)).Date
                    End If
                    ' Each output is assigned only when its column is not NULL. Otherwise the
                    ' caller's value stays as it was.
                    If Not IsDBNull(dr.Item(1)) Then
                        ClosingBalance = dr.Item(1)
                    End If

                    Return False
                Else
                    Return True
                End If
            End Using

        Catch ex As SqlException
            Throw ex

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes the closing and then its dummy records for the same date and the first warehouse
    ''' shop, all in one transaction. Each delete is logged before the next runs.
    ''' </summary>
    Public Function Delete(ByVal objmodel As Model.SupplierAccountClosing) As Boolean
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim trans As SqlTransaction = Con.BeginTransaction()
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM tblSupplierClosingBalance  WHERE     (closing_id = " & objmodel.ID & "   )"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            objmodel.ActivityLog.SQLType = "DELETE"
            objmodel.ActivityLog.TableName = "tblSupplierClosingBalance"
            objmodel.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(objmodel.ActivityLog, trans)


            ' invoice_date is converted back to a date from its first 11 characters and compared
            ' with the closing date as dd/MMM/yyyy. This matches any 'ClosingInv' for that
            ' supplier and shop on that day, whatever its time.
            strSQL = "DELETE FROM tblSupplierInvoice  WHERE     (invoice_no = 'ClosingInv') AND (convert(datetime,left(invoice_date,11))= '" & objmodel.ClosingDate.ToString("dd/MMM/yyyy") & "') AND (supplier_id = '" & objmodel.Supplier.SupplierID & "') AND (shop_id = '" & Utility.Utility.gintFirstWareHouseShopID & "')"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            objmodel.ActivityLog.SQLType = "DELETE"
            objmodel.ActivityLog.TableName = "tblSupplierInvoice"
            objmodel.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(objmodel.ActivityLog, trans)

            'Delete Dummy Entries in tblPRoductionInventory
            strSQL = "DELETE FROM  tblProductionInventory Where comments= 'Dummy Purchase Invoice' and shop_id ='" & Utility.Utility.gintFirstWareHouseShopID & "' and transaction_date='" & objmodel.ClosingDate.ToString("dd/MMM/yyyy") & "' and batch_type='Purchase'"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            objmodel.ActivityLog.SQLType = "DELETE"
            objmodel.ActivityLog.TableName = "tblProductionInventory"
            objmodel.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(objmodel.ActivityLog, trans)

            ' The same ActivityLog object has been overwritten by every earlier step. Only these
            ' final values, with the deleted closing's ID, describe the activity entry.
            objmodel.ActivityLog.FormAction = "Delete"
            objmodel.ActivityLog.LogRef = objmodel.ID
            objmodel.ActivityLog.RefType = "Closing ID"
            UtilityDAL.BuildActivityLog(objmodel.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex

        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try

    End Function
    ''' <summary>
    ''' Returns the date of the supplier's earliest closing, chosen by the lowest closing_id. If
    ''' there are no closings, it returns a date 100 years before today.
    ''' </summary>
    Public Shared Function GetFirstOpeningDate(ByVal Supplier_id As Integer) As Date
        Dim dtClosing As Date
        Try

            Dim SQL As String = "Select closing_date from tblSupplierClosingBalance where Closing_id=(Select Min(Closing_id) from tblSupplierClosingBalance where Supplier_id= " & Supplier_id & ")"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL)
                If dr.HasRows = True Then
                    Do While dr.Read
                        ' The subquery yields at most one closing_id, so the loop reads at most
                        ' one row.
                        dtClosing = Convert.ToDateTime(dr("closing_date"))

                    Loop
                Else
                    dtClosing = Now.Date.AddYears(-100)
                End If

                Return dtClosing
            End Using


        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
