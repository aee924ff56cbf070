Imports System.Data.SqlClient

Imports Utility
Imports Utility.Utility
Imports Model
Imports System.Transactions
Imports DAL.CommonDB
''' <summary>
''' Rebuilds the database view vwGrnDateWiseReport so that it holds grouped bank-account transaction
''' totals for the chosen shops.
''' </summary>
Public Class ShopBankDepositReport

    ''' <summary>
    ''' Drops any existing view of that name and then recreates it for the given shops and optional
    ''' date range. The table filled here is used only for the existence check. The function's own
    ''' result is never assigned.
    ''' </summary>
    Public Function GetRecords(ByVal strStartDate As Date, ByVal strEndDate As Date, ByVal strShopIDs As String, ByVal chkRange As Integer) As DataTable
        Dim tdap As SqlDataAdapter
        Dim tds As DataTable

        Dim objCon As New SqlConnection(SQLHelper.CON_STR)
        objCon.Open()
        Dim tran As SqlTransaction = objCon.BeginTransaction

        Try
            Dim strSQL As String = ""
            ' The existence check runs through the adapter's own connection, outside tran. Only
            ' the DROP and CREATE that follow run inside the transaction.
            strSQL = "select * from dbo.sysobjects where id = object_id(N'dbo.vwGrnDateWiseReport') and OBJECTPROPERTY(id, N'IsView') = 1"
            tdap = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            tds = New DataTable(Utility.EnumHashTableKeyConstants.StockTrans.ToString)
            tdap.Fill(tds)
            Dim val As Boolean
            If tds.Rows.Count > 0 Then
                strSQL = " drop view [dbo].[vwGrnDateWiseReport] "
                ' CREATE VIEW has to be the first statement in its batch, so the drop is sent as a
                ' separate command on the same transaction.
                val = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)
            End If

            strSQL = " SELECT tblDefShops.shop_name, tblAccountTransactions.transaction_date, tblAccountTransactions.comments, sum(tblAccountTransactions.amount) " & _
                        " AS Amount FROM tblAccountTransactions INNER JOIN tblDefShops ON tblAccountTransactions.shop_id = tblDefShops.shop_id INNER JOIN " & _
                        " tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
                        " WHERE (tblDefAccountHeads.field_name = 'Bank Account') AND (tblDefShops.shop_id IN (" & strShopIDs & "))  "
            ' The date filter is added only when chkRange is -1. For any other value the view
            ' covers every date. The comparison is on the yyyy-MM-dd text of transaction_date, so
            ' both ends of the range are inclusive whatever the time of day.
            If chkRange = -1 Then
                strSQL = strSQL & " AND " & _
                      " (LEFT(CONVERT(varchar, tblAccountTransactions.transaction_date, 120), 10) BETWEEN '" & Format(strStartDate, "yyyy-MM-dd") & "' AND '" & Format(strEndDate, "yyyy-MM-dd") & "') "
            End If

            ' Grouping uses the full transaction_date value, so two transactions on the same day
            ' with different times or comments stay on separate rows.
            strSQL = strSQL & " GROUP BY tblDefShops.shop_name, tblAccountTransactions.transaction_date, tblAccountTransactions.comments "

            strSQL = "CREATE VIEW vwGrnDateWiseReport As " & vbCrLf & _
                     strSQL
            val = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)
            ' Committing makes the drop and the new definition take effect together. A
            ' SqlException before this point rolls both back.
            tran.Commit()

            tds = Nothing

        Catch ex As SqlException
            tran.Rollback()
            Throw
        Finally
            tdap = Nothing
            objCon.Close()
            objCon = Nothing
            tran = Nothing
        End Try
    End Function


End Class
