Imports System.Data.SqlClient
Imports Utility
Imports Utility.Utility
Imports Model
Imports System.Transactions


''' <summary>
''' Supplies the list of expense account heads and expense totals for chosen shops, accounts and
''' dates.
''' </summary>
Public Class ShopExpenseReport

    ''' <summary>
    ''' Returns every account head whose account_type is 'Expense', ordered by sort_order and then
    ''' name. The account_id column holds the values that GetRecords compares against strAccountIDs.
    ''' </summary>
    Public Function GetExpense() As DataTable
        Dim tdap As SqlDataAdapter
        Dim tds As DataTable

        Try
            Dim strSQL As String = " SELECT field_name AS Name, account_id  FROM tblDefAccountHeads WHERE (account_type = 'Expense') order by sort_order,field_name "
            tdap = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            tds = New DataTable(Utility.EnumHashTableKeyConstants.StockTrans.ToString)
            tdap.Fill(tds)
            Return tds
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            tdap = Nothing
        End Try
    End Function

    ''' <summary>
    ''' When strMode is "Detail", returns one row per account head, date and comment. Any other
    ''' value returns one row per account head. Amounts are summed as absolute values, so
    ''' transactions of -200 and -50 report 250. Both ID lists are spliced directly into IN clauses.
    ''' </summary>
    Public Function GetRecords(ByVal strStartDate As Date, ByVal strEndDate As Date, ByVal strShopIDs As String, ByVal strAccountIDs As String, ByVal strMode As String) As DataTable
        Dim tdap As SqlDataAdapter
        Dim tds As DataTable

        Try
            Dim strSQL As String = ""
            If strMode = "Detail" Then
                ' Converting transaction_date to varchar(10) with style 102 keeps only yyyy.mm.dd,
                ' which is then compared against the start and end dates. A transaction at 18:30
                ' on the end date is therefore still counted.
                strSQL = " SELECT '[ ' + tblDefAccountHeads.field_code + ' ]  ' + tblDefAccountHeads.field_name AS Name, tblAccountTransactions.transaction_date AS Date, " & _
                         " SUM(ABS(tblAccountTransactions.amount)) AS Amount, tblAccountTransactions.comments FROM tblAccountTransactions INNER JOIN " & _
                         " tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id  WHERE (tblAccountTransactions.shop_id IN (" & strShopIDs & ")) " & _
                         "AND (tblDefAccountHeads.account_type = 'Expense') AND " & _
                         " (Convert(varchar(10),tblAccountTransactions.transaction_date ,102)>= Convert(Datetime,'" & Format(strStartDate, "yyyy-MM-dd") & "',102)) AND (Convert(varchar(10),tblAccountTransactions.transaction_date ,102)<= Convert(Datetime,'" & Format(strEndDate, "yyyy-MM-dd") & "',102)) AND " & _
                         " (tblAccountTransactions.account_id IN (" & strAccountIDs & ")) GROUP BY '[ ' + tblDefAccountHeads.field_code + ' ]  ' + tblDefAccountHeads.field_name, tblAccountTransactions.transaction_date, " & _
                         " tblAccountTransactions.comments "
            Else
                ' SUM(0) fills the Date and comments columns with 0. Summary rows thus carry the
                ' same four column names as detail rows without grouping on those fields.
                strSQL = " SELECT  '[ ' + tblDefAccountHeads.field_code + ' ]  ' + tblDefAccountHeads.field_name AS Name, SUM(0) AS Date, SUM(ABS(tblAccountTransactions.amount)) " & _
                         " AS Amount, SUM(0) AS comments FROM tblAccountTransactions INNER JOIN " & _
                         " tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id WHERE (tblAccountTransactions.shop_id IN (" & strShopIDs & ")) AND (tblDefAccountHeads.account_type = 'Expense') AND" & _
                         " (Convert(varchar(10),tblAccountTransactions.transaction_date ,102)>= Convert(Datetime,'" & Format(strStartDate, "yyyy-MM-dd") & "',102)) AND (Convert(varchar(10),tblAccountTransactions.transaction_date ,102)<= Convert(Datetime,'" & Format(strEndDate, "yyyy-MM-dd") & "',102)) AND " & _
                         " (tblAccountTransactions.account_id IN (" & strAccountIDs & ")) GROUP BY '[ ' + tblDefAccountHeads.field_code + ' ]  ' + tblDefAccountHeads.field_name "
            End If
            ' The adapter opens and closes its own connection during Fill. No transaction is
            ' involved in either method of this class.
            tdap = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            tds = New DataTable(Utility.EnumHashTableKeyConstants.StockTrans.ToString)
            tdap.Fill(tds)
            Return tds
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            tdap = Nothing
        End Try
    End Function


End Class
