Option Compare Text

Imports Model
Imports Utility
Imports System.Data.SqlClient


''' <summary>
''' Data-access class for POS cash-flow closings. Each public write method opens its own connection
''' and transaction, and passes that transaction to the lookup helpers so their reads run inside it.
''' </summary>
Public Class POSCashFlowManagementDAL
    ''' <summary>
    ''' Records a POS closing and commits it as one transaction. It inserts the cash-flow report
    ''' row, the matching tblPosOpeningBalance row, a negative Head Office transaction for the
    ''' submitted cash, and a Head Office balance increase. The untyped function returns True on
    ''' success; any failure rolls everything back and rethrows.
    ''' </summary>
    Public Function InsertData(ByVal ObjModel As ModelDailyCashFlow)
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()

        Dim sqlTransaction As SqlTransaction

        ' Every query below, helper lookups included, runs on this transaction. Otherwise the
        ' helpers could not see rows inserted earlier in the same unit of work.
        sqlTransaction = Conn.BeginTransaction

        Try
            Dim strSQL As String
            ' Text values have their single quotes doubled so an apostrophe cannot end the SQL
            ' literal. Pos_Msg is written as an N'' literal to keep Unicode text. The appended
            ' SELECT SCOPE_IDENTITY() makes the scalar call return the new row's identity.
            strSQL = " Insert Into tblPosCashFlowReport (Shop_ID, SDR_Date, Pos_Msg,Physical_Cash_5000, " & _
                " Physical_Cash_1000, Physical_Cash_500,Physical_Cash_100,Physical_Cash_50, Physical_Cash_10, Physical_Cash_5, Physical_Cash_Other, Updated_On ,Transaction_Time ,shift_Name,POS_Name,Submitted_Cash,User_Name,SDR_ID,Physical_Cash_20) VALUES (" & ObjModel.Shop.ShopID & ", '" & ObjModel.SDRDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "', N'" & Replace(ObjModel.PosMsg, "'", "''") & "', " & _
                ObjModel.PhysicalCash5000 & ", " & ObjModel.PhysicalCash1000 & ", " & ObjModel.PhysicalCash500 & ", " & ObjModel.PhysicalCash100 & ", " & ObjModel.PhysicalCash50 & ", " & ObjModel.PhysicalCash10 & ", " & ObjModel.PhysicalCash5 & ", " & ObjModel.PhysicalCashOther & ", '" & ObjModel.UpdatedOn.ToString("yyyy-MM-dd hh:mm:ss tt") & "','" & ObjModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "','" & Replace(ObjModel.ShiftName, "'", "''") & "','" & Replace(ObjModel.POSCode, "'", "''") & "',"
            strSQL += ObjModel.SumbittedCash & ",'" & Replace(ObjModel.UserName, "'", "''") & "','" & ObjModel.SDRID & "', " & ObjModel.PhysicalCash20 & " ) Select SCOPE_IDENTITY() "

            ObjModel.ActivityLog.LogRef = SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ' If the scalar call yields Nothing, LogRef is set to 0 so the log builders still get
            ' a value.
            If ObjModel.ActivityLog.LogRef Is Nothing Then
                ObjModel.ActivityLog.LogRef = 0
            End If
            ' The same ActivityLog object is reused for every logging step. Each BuildSQLLog call
            ' records whatever SQL, table and type are set at that moment, so these fields must be
            ' assigned before each call.
            ObjModel.ActivityLog.SQLType = "INSERT"
            ObjModel.ActivityLog.TableName = "tblPosCashFlowReport"
            ObjModel.ActivityLog.SQL = strSQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)

            ' ScreenTitle, FormAction, RefType and LogGroup are set once here and stay on the
            ' object for the later BuildSQLLog calls in this method.
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.ScreenTitle = "POS Cash Flow Closing"
            ObjModel.ActivityLog.FormAction = "Save"
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            ObjModel.ActivityLog.RefType = "SRD ID"
            ObjModel.ActivityLog.LogGroup = "Shop Activities"

            UtilityDAL.BuildActivityLog(ObjModel.ActivityLog, sqlTransaction)

            Dim dblPOSOpening As Double
            ' The opening balance is the closing_balance of the latest earlier closing for this
            ' shop and POS, or 0 when there is none.
            dblPOSOpening = GettingPOSOpeningBal(ObjModel.TransactionDate, ObjModel.POSCode, ObjModel.Shop.ShopID, sqlTransaction)

            Dim dblTransValue As Double
            ' Sums cash transactions after the most recent Dated closing (or the business start
            ' date) up to this closing's transaction time. funGetMaxPOSDate returns a string,
            ' which is converted implicitly to the Date parameter.
            dblTransValue = GettingTotalTransactionValueAfterLastClosing(ObjModel.Shop.ShopID, ObjModel.TransactionDate, funGetMaxPOSDate(ObjModel.Shop.ShopID, ObjModel.POSCode, sqlTransaction), ObjModel.POSCode, sqlTransaction)

            Dim dblSystemCash As Double
            ' Expected drawer cash. Example: an opening of 1000 plus 4500 of transactions gives a
            ' system cash of 5500.
            dblSystemCash = dblPOSOpening + dblTransValue

            Dim dblRetainCash As Double
            ' Cash left in the drawer after the hand-over. Example: 5200 counted minus 5000
            ' submitted leaves 200, which is stored below as closing_balance and becomes the next
            ' closing's opening balance.
            dblRetainCash = ObjModel.PhysicalCashTotal - ObjModel.SumbittedCash

            Dim dblDifference As Double
            ' A negative value is a shortage. Example: 5200 counted against a system cash of 5500
            ' gives -300.
            dblDifference = ObjModel.PhysicalCashTotal - dblSystemCash

            ' Opening_Balance recomputes the same lookup as dblPOSOpening. Pos_Ref_no comes from
            ' GettingPOSCode, whose MAX(SDR_ID) query already sees the cash-flow row inserted
            ' earlier in this transaction.
            strSQL = " Insert into tblPosOpeningBalance (Dated, Opening_Balance, shop_id, Physical_Cash, Cash_Difference, closing_balance, comments, transaction_time, Pos_name, Pos_Ref_no, System_cash ) " & _
            " values ('" & ObjModel.SDRDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "'," & GettingPOSOpeningBal(ObjModel.TransactionDate, ObjModel.POSCode, ObjModel.Shop.ShopID, sqlTransaction) & ",'" & ObjModel.Shop.ShopID & "','" & ObjModel.PhysicalCashTotal & "','" & dblDifference & "'," & dblRetainCash & ",'" & Replace(ObjModel.PosMsg, "'", "''")
            strSQL += "','" & ObjModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "','" & Replace(ObjModel.POSCode, "'", "''") & "','" & GettingPOSCode(ObjModel.Shop.ShopID, ObjModel.POSCode, sqlTransaction) & "'," & dblSystemCash & ") Select SCOPE_IDENTITY() "

            ObjModel.ActivityLog.LogRef = SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)
            ObjModel.ActivityLog.SQLType = "INSERT"
            ObjModel.ActivityLog.TableName = "tblPosOpeningBalance"
            ObjModel.ActivityLog.SQL = strSQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)

            ' The submitted cash is posted to the Head Office account as a negative amount, for
            ' example -5000. It is tagged credit_for 'POS CASH' with Entity_id set to the SDR ID.
            ' UpdateData and DeleteData find this row by those keys. transaction_date is set one
            ' minute before the closing time, so 10:30 PM becomes 10:29 PM.
            strSQL = " insert into tblAccountTransactions (shop_id, account_id, amount, transaction_date, " & _
                        " comments,credit_for,transaction_time,pos_code,Entity_id) " & _
                         " values ('" & ObjModel.Shop.ShopID & "', '" & funGetAccountID("Head Office", sqlTransaction) & "', '" & ObjModel.SumbittedCash * -1 & "', '" & DateAdd(DateInterval.Minute, -1, ObjModel.TransactionDate).ToString("yyyy-MM-dd hh:mm:ss tt") & "', 'Cash From POS', 'POS CASH', '" & ObjModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' , '" & Replace(ObjModel.POSCode, "'", "''") & "'," & ObjModel.SDRID & ") Select SCOPE_IDENTITY()"

            ObjModel.ActivityLog.LogRef = SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)
            ObjModel.ActivityLog.SQLType = "INSERT"
            ObjModel.ActivityLog.TableName = "tblAccountTransactions"
            ObjModel.ActivityLog.SQL = strSQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)

            ' The Head Office accumulated balance rises by the submitted amount, the positive
            ' counterpart of the -5000 posted above. UpdateData and DeleteData reverse it by
            ' reading that negative transaction back.
            strSQL = " Update tblAccountShopBAB set  Accumulative_balance = Accumulative_balance + " & ObjModel.SumbittedCash & "  where shop_id ='" & ObjModel.Shop.ShopID & "' and Account_id = " & funGetAccountID("Head Office", sqlTransaction)
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ObjModel.ActivityLog.SQLType = "UPDATE"
            ObjModel.ActivityLog.TableName = "tblAccountShopBAB"
            ObjModel.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)

            ' Commit happens only after every insert, update and log step has succeeded.
            sqlTransaction.Commit()
            InsertData = True
        Catch ex As SqlException
            ' Both catch blocks roll back the whole unit, so no partial closing remains, then
            ' rethrow to the caller.
            sqlTransaction.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTransaction.Rollback()
            Throw ex
        Finally
            ' The connection is closed whether the work committed or rolled back.
            Conn.Close()
            sqlTransaction = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the latest Dated closing for the shop and POS as a string. When none exists it falls
    ''' back to the configured BUSINESS_START_DATE with " 11:59 PM" appended. It is used as the
    ''' lower, exclusive bound of the transaction window.
    ''' </summary>
    Public Function funGetMaxPOSDate(ByVal ShopID As Integer, ByVal POS As String, Optional ByRef TransactionObject As Object = Nothing) As String
        ' Without GROUP BY, MAX over no matching rows still returns one row holding NULL. That is
        ' why the DBNull check below is needed.
        Dim strSQL As String = "SELECT MAX(Dated) AS dated FROM tblPosOpeningBalance " & _
                                "WHERE (shop_id = " & ShopID & ") " & _
                                    "AND (Pos_name = '" & Replace(POS, "'", "''") & "')"

        Dim objDR As System.Data.DataRow
        Dim ObjDALReports As New DALReports
        If TransactionObject IsNot Nothing Then
            objDR = ObjDALReports.ReturnDataRow(strSQL, TransactionObject)
        Else
            objDR = ObjDALReports.ReturnDataRow(strSQL, Nothing)
        End If
        If objDR IsNot Nothing Then
            If IsDBNull(objDR(0)) Then
                Return Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"
            Else
                Return objDR(0)
            End If
        Else
            Return Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"
        End If

    End Function

    ''' <summary>
    ''' Returns the latest closing Dated for the shop and POS. When SourceDate is given, only
    ''' closings strictly before it count. The fallback is the business start date at 11:59 PM,
    ''' converted implicitly to Date.
    ''' </summary>
    Public Function funGetLastClosing(ByVal ShopID As Integer, ByVal POSCode As String, Optional ByRef TransactionObject As Object = Nothing, Optional ByVal SourceDate As String = "") As Date

        Dim strSQL As String
        If SourceDate = "" Then
            ' GROUP BY shop_id makes the query return no row at all, rather than a NULL row, when
            ' nothing matches. The empty case therefore arrives as objDR being Nothing.
            strSQL = " Select max(Dated) as Closing_Date from tblPosOpeningBalance Where shop_id = '" & ShopID & "'" & _
                        " AND Pos_name ='" & Replace(POSCode, "'", "''") & "' GROUP BY shop_id "
        Else
            Dim dtxSourceDate As Date = CDate(SourceDate)
            ' The strict "<" excludes a closing whose Dated equals SourceDate. UpdateData relies
            ' on this so the row being edited is not its own lower bound.
            strSQL = " Select max(Dated) as Closing_Date from tblPosOpeningBalance Where shop_id = '" & ShopID & "'" & _
            " AND Dated < '" & Format(CDate(SourceDate), "yyyy-MM-dd hh:mm:ss tt") & "' " & _
            " AND Pos_name ='" & Replace(POSCode, "'", "''") & "' GROUP BY shop_id "
        End If


        Dim objDR As System.Data.DataRow
        Dim ObjDALReports As New DALReports
        If TransactionObject IsNot Nothing Then
            objDR = ObjDALReports.ReturnDataRow(strSQL, TransactionObject)
        Else
            objDR = ObjDALReports.ReturnDataRow(strSQL, Nothing)
        End If
        If objDR IsNot Nothing Then
            Return objDR(0)
        Else
            Return Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"
        End If

    End Function

    ''' <summary>
    ''' Gets the opening balance for a new closing. It returns the closing_balance of the
    ''' tblPosOpeningBalance row with the highest Pos_open_balance_id whose transaction_time is
    ''' before TransactionDate, or 0 when no such row exists.
    ''' </summary>
    Public Function GettingPOSOpeningBal(ByVal TransactionDate As Date, ByVal POSCode As String, ByVal ShopID As Integer, Optional ByRef TransactionObject As Object = Nothing) As Double
        Dim strSQL As String
        ' Choosing the row by the highest id, not by date, means the most recently inserted
        ' earlier closing wins. Example: ids 7 and 9 both before the date yields row 9's
        ' closing_balance.
        strSQL = " SELECT closing_balance " & _
                 " FROM  tblPosOpeningBalance " & _
                 " WHERE (Pos_open_balance_id IN " & _
                 "(SELECT MAX(Pos_open_balance_id) FROM tblPosOpeningBalance  WHERE  (Shop_id = '" & ShopID & "') AND (Pos_Name = '" & Replace(POSCode, "'", "''") & "') " & _
                 "and (transaction_time  < '" & TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' )))"

        Dim objDR As System.Data.DataRow
        Dim ObjDALReports As New DALReports
        If TransactionObject IsNot Nothing Then
            objDR = ObjDALReports.ReturnDataRow(strSQL, TransactionObject)
        Else
            objDR = ObjDALReports.ReturnDataRow(strSQL, Nothing)
        End If
        If objDR IsNot Nothing Then
            Return objDR(0)
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Sums tblAccountTransactions amounts for the shop and POS with transaction_time in the window
    ''' (lastClosingDate, newClosingDate]. This is the cash that moved through the drawer since the
    ''' last closing.
    ''' </summary>
    Public Function GettingTotalTransactionValueAfterLastClosing(ByVal ShopID As Integer, ByVal newClosingDate As Date, ByVal lastClosingDate As Date, ByVal POSCode As String, Optional ByRef TransactionObject As Object = Nothing) As Double

        Dim strSQL As String

        ' Credit sales (a non-null isCreditSales), 'Customer Alteration' rows, and Credit Card and
        ' Bank Cheque accounts are excluded. Because <> is used, rows with a NULL Credit_For are
        ' excluded as well.
        strSQL = "SELECT sum(b.amount) AS Amount  FROM tblAccountTransactions b " & _
                    " Where b.shop_id ='" & ShopID & "'  AND " & _
                    " (isCreditSales is NUll) And " & _
                    "b.transaction_time > '" & lastClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' and b.transaction_time <='" & newClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' " & _
                    "  And b.Pos_Code ='" & Replace(POSCode, "'", "''") & "' AND (Credit_For <> 'Customer Alteration') " & _
                    " AND (b.account_id NOT IN   (select account_id from tblDefAccountHeads where field_name in('Credit Card','Bank Cheque'))) "

        Dim objDR As System.Data.DataRow
        Dim ObjDALReports As New DALReports
        If TransactionObject IsNot Nothing Then
            objDR = ObjDALReports.ReturnDataRow(strSQL, TransactionObject)
        Else
            objDR = ObjDALReports.ReturnDataRow(strSQL, Nothing)
        End If

        If objDR IsNot Nothing Then

            ' SUM over no rows yields NULL. That case, like a missing row, is returned as 0.
            If Not (IsDBNull(objDR(0))) Then
                Return objDR(0)
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Returns the highest SDR_ID recorded for the shop and POS. The insert stores it as
    ''' Pos_Ref_no, and the update uses it as the activity log RefType.
    ''' </summary>
    Public Function GettingPOSCode(ByVal ShopID As Integer, ByVal POSCode As String, Optional ByRef TransactionObject As Object = Nothing) As String
        Dim strSQL As String
        strSQL = " SELECT MAX (SDR_ID) FROM tblPosCashFlowReport " & _
                 " WHERE  (Shop_id = '" & ShopID & "') AND (Pos_Name = '" & Replace(POSCode, "'", "''") & "') "

        Dim objDR As System.Data.DataRow
        Dim ObjDALReports As New DALReports
        If TransactionObject IsNot Nothing Then
            objDR = ObjDALReports.ReturnDataRow(strSQL, TransactionObject)
        Else
            objDR = ObjDALReports.ReturnDataRow(strSQL, Nothing)
        End If

        Return objDR(0)

    End Function


    ''' <summary>
    ''' Net customer cash for the POS since its latest closing: receipts minus payments in
    ''' tblMemberReceipts up to newClosingDate. Example: 800 received and 300 paid gives 500.
    ''' </summary>
    Public Function funGetCustomerBalance(ByVal ShopID As Integer, ByVal newClosingDate As Date, ByVal POSCode As String, Optional ByRef TransactionObject As Object = Nothing) As Double

        Dim CustReceipt As Double = 0
        Dim CustPayment As Double = 0
        Dim Difference As Double

        Dim strSQL As String

        ' The lower bound comes from funGetLastClosing without a SourceDate, so it is the latest
        ' closing overall. It runs inside the caller's transaction.
        strSQL = " SELECT SUM(amount) AS total_receipts " & _
            " From tblMemberReceipts " & _
            " WHERE (transaction_type = 'CustReceipt') AND (transaction_time  > '" & funGetLastClosing(ShopID, POSCode, TransactionObject).ToString("yyyy-MM-dd hh:mm:ss tt") & "') and transaction_time <='" & newClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' And Pos_code ='" & Replace(POSCode, "'", "''") & "' " & _
            " AND Shop_ID = " & ShopID

        Dim objDR As System.Data.DataRow
        Dim ObjDALReports As New DALReports
        If TransactionObject IsNot Nothing Then
            objDR = ObjDALReports.ReturnDataRow(strSQL, TransactionObject)
        Else
            objDR = ObjDALReports.ReturnDataRow(strSQL, Nothing)
        End If

        Dim objDR1 As System.Data.DataRow

        If objDR IsNot Nothing Then
            If Not (IsDBNull(objDR(0))) Then
                CustReceipt = objDR(0)
            Else
                CustReceipt = 0
            End If
        Else
            CustReceipt = 0
        End If

        ' The same window and filters as the receipts query, for transaction_type 'CustPayment'. A
        ' NULL sum or missing row counts as 0.
        strSQL = " SELECT SUM(amount) AS total_payments " & _
            " From tblMemberReceipts " & _
            " WHERE  (transaction_type = 'CustPayment') " & _
            " AND (transaction_time  > '" & funGetLastClosing(ShopID, POSCode, TransactionObject).ToString("yyyy-MM-dd hh:mm:ss tt") & "') and transaction_time <='" & newClosingDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' And Pos_code ='" & Replace(POSCode, "'", "''") & "' " & _
            " AND Shop_ID = " & ShopID

        If TransactionObject IsNot Nothing Then
            objDR1 = ObjDALReports.ReturnDataRow(strSQL, TransactionObject)
        Else
            objDR1 = ObjDALReports.ReturnDataRow(strSQL, Nothing)
        End If

        If objDR1 IsNot Nothing Then

            If Not (IsDBNull(objDR1(0))) Then
                CustPayment = objDR1(0)
            Else
                CustPayment = 0
            End If
        Else
            CustPayment = 0

        End If

        Difference = CustReceipt - CustPayment

        Return Difference

    End Function

    ''' <summary>
    ''' Looks up an account id by its field_name in tblDefAccountHeads. It returns the first column
    ''' of the row ReturnDataRow gives back, converted to Long.
    ''' </summary>
    Public Function funGetAccountID(ByVal AccountName As String, Optional ByRef TransactionObject As Object = Nothing) As Long

        Dim strSQL As String = "select account_id from tblDefAccountHeads where field_name ='" & Replace(AccountName, "'", "''") & "'"


        Dim objDR As System.Data.DataRow
        Dim ObjDALReports As New DALReports
        If TransactionObject IsNot Nothing Then
            objDR = ObjDALReports.ReturnDataRow(strSQL, TransactionObject)
        Else
            objDR = ObjDALReports.ReturnDataRow(strSQL, Nothing)
        End If

        Return objDR(0)

    End Function


    ''' <summary>
    ''' Edits an existing closing in one transaction. It rewrites the cash-flow row and recomputes
    ''' the tblPosOpeningBalance row linked by Pos_Ref_no. It then shifts the Head Office balance by
    ''' the change in submitted cash and rewrites the POS CASH transaction.
    ''' </summary>
    Public Function UpdateData(ByVal ObjModel As ModelDailyCashFlow)

        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()

        Dim sqlTransaction As SqlTransaction

        sqlTransaction = Conn.BeginTransaction

        Try
            Dim strSQL As String
            ' The row is matched on SDR_ID together with shop and POS name. Shop_ID is also in the
            ' SET list, but it is rewritten with the same value it was matched on.
            strSQL = " Update tblPosCashFlowReport  SET " & _
          " Shop_ID = " & ObjModel.Shop.ShopID & ", " & _
          " SDR_Date = '" & ObjModel.SDRDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "', " & _
          " Pos_Msg = N'" & Replace(ObjModel.PosMsg, "'", "''") & "', " & _
          " Physical_Cash_5000 = " & ObjModel.PhysicalCash5000 & ", " & _
          " Physical_Cash_1000  = " & ObjModel.PhysicalCash1000 & ", " & _
          " Physical_Cash_500 = " & ObjModel.PhysicalCash500 & ", " & _
          " Physical_Cash_100 = " & ObjModel.PhysicalCash100 & ", " & _
          " Physical_Cash_50 = " & ObjModel.PhysicalCash50 & ", " & _
          " Physical_Cash_10 = " & ObjModel.PhysicalCash10 & ", " & _
          " Physical_Cash_5 = " & ObjModel.PhysicalCash5 & ", " & _
          " Physical_Cash_Other = " & ObjModel.PhysicalCashOther & ", " & _
          " Physical_Cash_20 = " & ObjModel.PhysicalCash20 & ", " & _
          " Updated_On = '" & ObjModel.UpdatedOn.ToString("yyyy-MM-dd hh:mm:ss tt") & "', Submitted_Cash = " & ObjModel.SumbittedCash & _
          " WHERE SDR_ID = " & ObjModel.SDRID & _
          " and Shop_ID = " & ObjModel.Shop.ShopID & " and Pos_name = '" & Replace(ObjModel.POSCode, "'", "''") & "'"
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ' ShopID, UserID and ScreenTitle are not set in this method. The log builders get
            ' whatever values the caller left on ActivityLog.
            ObjModel.ActivityLog.SQLType = "Update"
            ObjModel.ActivityLog.TableName = "tblPosCashFlowReport"
            ObjModel.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)
            ObjModel.ActivityLog.FormAction = "Update"
            ObjModel.ActivityLog.LogRef = ObjModel.SDRID
            ObjModel.ActivityLog.RefType = "SDR ID"
            UtilityDAL.BuildActivityLog(ObjModel.ActivityLog, sqlTransaction)

            Dim dblPOSOpening As Double
            dblPOSOpening = GettingPOSOpeningBal(ObjModel.TransactionDate, ObjModel.POSCode, ObjModel.Shop.ShopID, sqlTransaction)


            Dim dblLastClose As Double
            ' The window starts at the last closing strictly before this record's SDRDate, not the
            ' latest closing overall. An earlier record can therefore be edited without its own or
            ' later closings narrowing the range.
            dblLastClose = dblPOSOpening + GettingTotalTransactionValueAfterLastClosing(ObjModel.Shop.ShopID, ObjModel.TransactionDate, funGetLastClosing(ObjModel.Shop.ShopID, ObjModel.POSCode, sqlTransaction, ObjModel.SDRDate), ObjModel.POSCode, sqlTransaction)

            Dim dblSystemCash As Double
            ' The system cash here also adds funGetCustomerBalance, the net of customer receipts
            ' and payments in that period.
            dblSystemCash = dblLastClose + funGetCustomerBalance(ObjModel.Shop.ShopID, ObjModel.TransactionDate, ObjModel.POSCode, sqlTransaction)

            Dim dblDifference As Double
            dblDifference = ObjModel.PhysicalCashTotal - dblSystemCash

            ' The opening-balance row is found by Pos_Ref_no = SDR ID. closing_balance is
            ' recomputed as counted cash minus submitted cash, the same rule the insert uses.
            strSQL = " Update tblPosOpeningBalance  SET Opening_Balance = " & GettingPOSOpeningBal(ObjModel.TransactionDate, ObjModel.POSCode, ObjModel.Shop.ShopID, sqlTransaction) & ", " & _
                     " Dated ='" & ObjModel.SDRDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "', Physical_Cash ='" & ObjModel.PhysicalCashTotal & "', Cash_Difference = '" & dblDifference & "', " & _
                     "closing_balance = " & (ObjModel.PhysicalCashTotal - ObjModel.SumbittedCash) & "," & _
                     " transaction_time = '" & ObjModel.TransactionDate.ToString("yyyy-MM-dd hh:mm:ss tt") & "' Where (Pos_Ref_no = " & ObjModel.SDRID & ") And (shop_id = " & ObjModel.Shop.ShopID & ") And (Pos_name = '" & Replace(ObjModel.POSCode, "'", "''") & "')"


            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ObjModel.ActivityLog.SQLType = "Update"
            ObjModel.ActivityLog.TableName = "tblPosOpeningBalance"
            ObjModel.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)
            ObjModel.ActivityLog.FormAction = "Update"
            ObjModel.ActivityLog.LogRef = ObjModel.SDRID
            ' RefType receives the highest SDR_ID for this shop and POS, from GettingPOSCode.
            ObjModel.ActivityLog.RefType = GettingPOSCode(ObjModel.Shop.ShopID, ObjModel.POSCode, sqlTransaction)
            UtilityDAL.BuildActivityLog(ObjModel.ActivityLog, sqlTransaction)

            ' The new submitted amount is added, plus the existing POS CASH amount, which is the
            ' old submitted value negated. Example: old 5000 stored as -5000, new 6000 gives +6000
            ' - 5000 = +1000. This must run before the amount update below, or the subquery would
            ' read the new value.
            strSQL = " Update tblAccountShopBAB set  Accumulative_balance = Accumulative_balance + " & ObjModel.SumbittedCash & " + (SELECT ISNULL(SUM(amount), 0) FROM tblAccountTransactions WHERE (Entity_id = " & ObjModel.SDRID & ")" & _
            " AND (pos_code = '" & Replace(ObjModel.POSCode, "'", "''") & "') AND (credit_for = 'POS CASH') And (shop_id ='" & ObjModel.Shop.ShopID & "')) " & _
            " where shop_id ='" & ObjModel.Shop.ShopID & "' and Account_id = " & funGetAccountID("Head Office", sqlTransaction)
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ' Rewrites the Head Office transaction to the negated new submitted cash, matched by
            ' Entity_id, POS, 'POS CASH' and shop.
            strSQL = " UPDATE tblAccountTransactions SET amount = " & ObjModel.SumbittedCash * -1 & "  WHERE (Entity_id = " & ObjModel.SDRID & ")" & _
            " AND (pos_code = '" & Replace(ObjModel.POSCode, "'", "''") & "') AND (credit_for = 'POS CASH') And (shop_id ='" & ObjModel.Shop.ShopID & "')"

            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ObjModel.ActivityLog.SQLType = "Update"
            ObjModel.ActivityLog.TableName = "tblAccountTransactions"
            ObjModel.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)
            ObjModel.ActivityLog.FormAction = "Update"
            ObjModel.ActivityLog.LogRef = ObjModel.SDRID
            ObjModel.ActivityLog.RefType = "Entity_id"
            UtilityDAL.BuildActivityLog(ObjModel.ActivityLog, sqlTransaction)


            sqlTransaction.Commit()
            UpdateData = True

        Catch ex As SqlException
            sqlTransaction.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTransaction.Rollback()
            Throw ex
        Finally
            Conn.Close()
            sqlTransaction = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Removes a closing in one transaction. It deletes the cash-flow and opening-balance rows for
    ''' the SDR ID and POS, reverses the Head Office balance, and deletes the POS CASH transaction.
    ''' </summary>
    Public Function DeleteData(ByVal ObjModel As ModelDailyCashFlow)

        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()

        Dim sqlTransaction As SqlTransaction

        sqlTransaction = Conn.BeginTransaction

        Try
            Dim strSQL As String
            ' Rows are matched on SDR_ID and POS name only, without the shop id.
            strSQL = "Delete FROM tblPosCashFlowReport  WHERE SDR_ID = '" & ObjModel.SDRID & "' And Pos_Name = '" & Replace(ObjModel.POSCode, "'", "''") & "'"
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ObjModel.ActivityLog.SQLType = "Delete"
            ObjModel.ActivityLog.TableName = "tblPosCashFlowReport"
            ObjModel.ActivityLog.SQL = strSQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)

            ObjModel.ActivityLog.ScreenTitle = "POS Cash Flow Report"
            ObjModel.ActivityLog.FormAction = "Delete"
            ObjModel.ActivityLog.LogRef = ObjModel.SDRID
            ObjModel.ActivityLog.RefType = "SDR ID"
            ObjModel.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(ObjModel.ActivityLog, sqlTransaction)

            strSQL = " Delete tblPosOpeningBalance  Where (Pos_Ref_no = '" & ObjModel.SDRID & "') And Pos_Name = '" & Replace(ObjModel.POSCode, "'", "''") & "' "

            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ObjModel.ActivityLog.SQLType = "Delete"
            ObjModel.ActivityLog.TableName = "tblPosOpeningBalance"
            ObjModel.ActivityLog.SQL = strSQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)

            ' Adding the stored negative POS CASH amount reverses the earlier increase. Example:
            ' -5000 lowers the balance by 5000. This has to run before the DELETE below, or the
            ' subquery would find no rows and add 0.
            strSQL = " Update tblAccountShopBAB set  Accumulative_balance = Accumulative_balance + (SELECT ISNULL(SUM(amount), 0) FROM tblAccountTransactions WHERE (Entity_id = " & ObjModel.SDRID & ")" & _
                    " AND (pos_code = '" & Replace(ObjModel.POSCode, "'", "''") & "') AND (credit_for = 'POS CASH') And (shop_id ='" & ObjModel.Shop.ShopID & "')) " & _
                    " where shop_id ='" & ObjModel.Shop.ShopID & "' and Account_id = " & funGetAccountID("Head Office", sqlTransaction)
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            strSQL = " DELETE FROM tblAccountTransactions WHERE (Entity_id = " & ObjModel.SDRID & ")" & _
                    " AND (pos_code = '" & Replace(ObjModel.POSCode, "'", "''") & "') AND (credit_for = 'POS CASH') And (shop_id ='" & ObjModel.Shop.ShopID & "') "

            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL, Nothing)

            ObjModel.ActivityLog.SQLType = "DELETE"
            ObjModel.ActivityLog.TableName = "tblAccountTransactions"
            ObjModel.ActivityLog.SQL = strSQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTransaction)

            sqlTransaction.Commit()
            DeleteData = True

        Catch ex As SqlException
            sqlTransaction.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTransaction.Rollback()
            Throw ex
        Finally
            Conn.Close()
            sqlTransaction = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Refills tbltmpPosReport for one shop and POS. Existing rows for that pair are cleared, then
    ''' the caller's strSQL is appended to an INSERT INTO. Both steps commit together or not at all.
    ''' </summary>
    Public Function SetReport(ByVal strSQL As String, ByVal POSCode As String, ByVal ShopID As Integer) As Boolean

        Dim Conn As SqlConnection
        Dim sqlTransaction As SqlTransaction
        Dim strSQL1 As String = ""

        Conn = New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()

        sqlTransaction = Conn.BeginTransaction

        Try
            strSQL1 = "DELETE FROM tbltmpPosReport WHERE (ShopID = " & ShopID & ") AND (POS_name = '" & Replace(POSCode, "'", "''") & "')"
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL1, Nothing)
            ' strSQL must be a SELECT or VALUES clause whose columns fit tbltmpPosReport, because
            ' it follows the table name directly.
            strSQL1 = " INSERT INTO tbltmpPosReport " & strSQL
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL1, Nothing)
            sqlTransaction.Commit()
            Return True
        Catch sqlError As SqlException
            sqlTransaction.Rollback()
            Throw sqlError
        Catch ex As Exception
            sqlTransaction.Rollback()
            Throw ex
        Finally
            Conn.Close()
            sqlTransaction = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Replaces the dbo.vwShiftInv view with one defined by the caller's SELECT text. SQL Server
    ''' DDL is transactional, so if the CREATE fails the DROP is rolled back too.
    ''' </summary>
    Public Sub ReportShiftInventory(ByVal strSQL As String)

        Dim Conn As SqlConnection
        Dim sqlTransaction As SqlTransaction
        Dim strSQL1 As String = ""

        Conn = New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()

        sqlTransaction = Conn.BeginTransaction

        Try

            ' DROP VIEW raises a SqlException if the view does not exist, so the view must already
            ' be present. The error causes a rollback and is rethrown.
            strSQL1 = "Drop VIEW dbo.vwShiftInv"
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL1, Nothing)

            ' CREATE VIEW has to be the only statement in its batch, which is why it is sent as a
            ' separate command after the DROP.
            strSQL1 = "Create VIEW dbo.vwShiftInv " & " As " & vbLf & strSQL
            SQLHelper.ExecuteScaler(sqlTransaction, CommandType.Text, strSQL1, Nothing)
            sqlTransaction.Commit()

        Catch sqlError As SqlException
            sqlTransaction.Rollback()
            Throw sqlError
        Catch ex As Exception
            sqlTransaction.Rollback()
            Throw ex
        Finally
            Conn.Close()
            sqlTransaction = Nothing
        End Try

    End Sub

End Class
