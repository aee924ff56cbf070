Imports System.Data.SqlClient
Imports Utility
Imports Utility.Utility
Imports Model
Imports System.Transactions
Imports System.Collections.Generic


''' <summary>
''' Builds a one-day cash position for each chosen shop. It joins the shop list to several per-shop
''' aggregate subqueries, and any shop with no matching rows in a subquery shows zero for that
''' column.
''' </summary>
Public Class DailyShopPositionReport

    ''' <summary>
    ''' Returns one row per shop ID in strShopIDs, ordered by the bracketed shop code and name. Only
    ''' the date part of strStartDate is used, formatted as yyyy-MM-dd. The ID list is normalized by
    ''' SafeShopIDList before it is spliced into the IN clauses, so a malformed list raises
    ''' ArgumentException before any SQL is built.
    ''' </summary>
    Public Function GetRecords(ByVal strStartDate As Date, ByVal strShopIDs As String) As DataTable
        Dim tdap As SqlDataAdapter
        Dim tds As DataTable

        ' The connection and transaction opened here are separate from the query below. The
        ' adapter opens its own connection from the same connection string, so the SELECT does not
        ' run inside tran.
        Dim objCon As New SqlConnection(SQLHelper.CON_STR)
        objCon.Open()
        Dim tran As SqlTransaction = objCon.BeginTransaction

        Try
            strShopIDs = SafeShopIDList(strShopIDs)
            Dim strSQL As String = ""
            ' LC is the opening cash: the closing_balance with the latest dated before the day,
            ' plus transactions after that date and before the day (excluding 'Credit Card' heads
            ' and rows marked isCreditSales). Total is Cash + SalesAmount - ReturnAmount - NetDisc
            ' + LC. For example, LC 500, Cash 200, Sales 1000, Returns 100 and NetDisc 50 give
            ' 1550. Expense, Deposit and Transfer take the absolute value of the sum of their
            ' negative transactions. They are reported beside Total, not subtracted from it.
            strSQL = " SELECT TOP 100 PERCENT '[  ' + dbo.tblDefShops.shop_code + ' ] ' + dbo.tblDefShops.shop_name AS Shop, " & _
                    "ISNULL(LC.closing_balance, 0) + ISNULL(B.Amount, 0) AS LC, " & _
                    "ISNULL(S.SalesAmount, 0) AS SalesAmount, " & _
                    "ISNULL(CustOrder.Cash, 0) AS Cash, " & _
                    "ISNULL(S.ReturnAmount, 0) " & _
                    " AS ReturnAmount, ISNULL(ABS(S.NetDisc), 0) AS NetDisc, " & _
                    "ISNULL(CustOrder.Cash, 0) + ISNULL(S.SalesAmount, 0) - ISNULL(S.ReturnAmount, 0) " & _
                    " - ISNULL(ABS(S.NetDisc), 0) + ISNULL(LC.closing_balance, 0) + ISNULL(B.Amount, 0) AS Total, " & _
                    "ISNULL(Abs(Expense.Expense), 0) AS Expense, " & _
                    "ISNULL(Abs(Deposit.Deposits), 0) AS Deposit, ISNULL(abs(Transfer.Transfer), 0) AS Transfer " & _
                    " FROM dbo.tblDefShops LEFT OUTER JOIN " & _
                    " (SELECT tblSales.shop_id, SUM(CASE WHEN tblsaleslineitems.qty > 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.unit_price) " & _
                    "END) " & _
                    " AS SalesAmount, Isnull(SUM(CASE WHEN tblsaleslineitems.qty < 0 THEN ABS(tblsaleslineitems.qty * tblsaleslineitems.unit_price) " & _
                    "END), 0) " & _
                    "AS ReturnAmount, SUM(IsNull(tblSalesLineItems.product_discount_amount, 0) * IsNull(tblSalesLineItems.Qty, 0)) " & _
                    " + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) " & _
                    "+ SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS NetDisc, " & _
                    " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) - " & _
                    "(SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) " & _
                    " * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " & _
                    "  + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) " & _
                    "AS TotalValue " & _
                    " FROM tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND " & _
                    "tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN " & _
                    " tblDefShops ON tblSales.shop_id = tblDefShops.shop_id WHERE (tblSales.shop_id IN (" & strShopIDs & ")) " & _
                    "AND (tblSales.credit_card_id IS NULL) " & _
                    "AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) = '" & Format(strStartDate, "yyyy-MM-dd") & "')  " & _
                    "GROUP BY tblSales.shop_id) S ON dbo.tblDefShops.shop_id = S.shop_id LEFT OUTER JOIN  " & _
                    "(SELECT shop_id, ISNULL(SUM(CASE WHEN Credit_Card_id_forAdvance IS NULL " & _
                    "THEN (advance_received) END), 0) + ISNULL(SUM(CASE WHEN Credit_Card_id_forBalance IS NULL THEN (balance_Amount) " & _
                    "END), 0) AS Cash  FROM tblShopOrderAlteration " & _
                    "WHERE (shop_id IN (" & strShopIDs & ")) AND (order_date = '" & Format(strStartDate, "yyyy-MM-dd") & "')  " & _
                    "GROUP BY shop_id) CustOrder " & _
                    "ON dbo.tblDefShops.shop_id = CustOrder.shop_id LEFT OUTER JOIN " & _
                    "(SELECT tblDefShops.shop_id, SUM(dbo.tblAccountTransactions.amount) AS Deposits  " & _
                    "FROM dbo.tblAccountTransactions INNER JOIN dbo.tblDefShops ON dbo.tblAccountTransactions.shop_id = dbo.tblDefShops.shop_id " & _
                    "INNER JOIN  dbo.tblDefAccountHeads ON dbo.tblAccountTransactions.account_id = dbo.tblDefAccountHeads.account_id " & _
                    "WHERE (dbo.tblDefAccountHeads.field_name = 'Bank Account') " & _
                    "AND (dbo.tblAccountTransactions.amount < 0) AND  " & _
                    "(tblDefShops.shop_id IN (" & strShopIDs & ")) " & _
                    "AND (dbo.tblAccountTransactions.transaction_date = '" & Format(strStartDate, "yyyy-MM-dd") & "') " & _
                    "GROUP BY tblDefShops.shop_id) Deposit ON dbo.tblDefShops.shop_id = Deposit.shop_id " & _
                    "LEFT OUTER JOIN (SELECT tblDefShops.shop_id, SUM(dbo.tblAccountTransactions.amount) AS Transfer  " & _
                    "FROM dbo.tblAccountTransactions INNER JOIN dbo.tblDefShops ON dbo.tblAccountTransactions.shop_id = dbo.tblDefShops.shop_id " & _
                    "INNER JOIN  dbo.tblDefAccountHeads ON dbo.tblAccountTransactions.account_id = dbo.tblDefAccountHeads.account_id WHERE (dbo.tblDefAccountHeads.field_name = 'Head Office') " & _
                    "AND (dbo.tblAccountTransactions.amount < 0) AND (tblDefShops.shop_id IN (" & strShopIDs & ")) " & _
                    "AND (dbo.tblAccountTransactions.transaction_date = '" & Format(strStartDate, "yyyy-MM-dd") & "') " & _
                    " GROUP BY tblDefShops.shop_id) Transfer ON dbo.tblDefShops.shop_id = Transfer.shop_id " & _
                    "LEFT OUTER JOIN (SELECT tblDefShops.shop_id, " & _
                    "SUM(dbo.tblAccountTransactions.amount) AS Expense " & _
                    "FROM  dbo.tblAccountTransactions INNER JOIN  " & _
                    "dbo.tblDefShops ON dbo.tblAccountTransactions.shop_id = dbo.tblDefShops.shop_id INNER JOIN " & _
                    "dbo.tblDefAccountHeads ON dbo.tblAccountTransactions.account_id = dbo.tblDefAccountHeads.account_id " & _
                    " WHERE (dbo.tblDefAccountHeads.account_type = 'Expense') AND (dbo.tblAccountTransactions.amount < 0) " & _
                    "AND (tblDefShops.shop_id IN (" & strShopIDs & ")) " & _
                    "AND (dbo.tblAccountTransactions.transaction_date = '" & Format(strStartDate, "yyyy-MM-dd") & "') " & _
                    "GROUP BY tblDefShops.shop_id) Expense ON dbo.tblDefShops.shop_id = Expense.shop_id LEFT OUTER JOIN " & _
                    "(SELECT shop_id, closing_balance AS closing_balance FROM tblDefShopOpenBalance  " & _
                    " WHERE (dated = (SELECT MAX(c.dated) FROM tblDefShopOpenBalance C " & _
                    "WHERE (C.shop_id = tblDefShopOpenBalance.shop_id) AND C.dated < '" & Format(strStartDate, "yyyy-MM-dd") & "' " & _
                    "GROUP BY C.shop_id)) AND (tblDefShopOpenBalance.shop_id IN (" & strShopIDs & "))) LC " & _
                    "ON dbo.tblDefShops.shop_id = LC.shop_id LEFT OUTER JOIN " & _
                    "(SELECT tblAccountTransactions.shop_id, " & _
                    "SUM(amount) AS Amount  FROM tblAccountTransactions INNER JOIN tblDefAccountHeads " & _
                    "ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id " & _
                    "WHERE (transaction_date > (SELECT MAX(dated)  FROM tblDefShopOpenBalance WHERE (tblDefShopOpenBalance.shop_id = tblAccountTransactions.shop_id) AND dated < '" & Format(strStartDate, "yyyy-MM-dd") & "' " & _
                    "GROUP BY tblDefShopOpenBalance.shop_id)) AND (tblAccountTransactions.shop_id IN (" & strShopIDs & ")) " & _
                    "AND (transaction_date < '" & Format(strStartDate, "yyyy-MM-dd") & "') " & _
                    "AND (tblDefAccountHeads.field_name NOT IN ('Credit Card')) AND  " & _
                    "tblAccountTransactions.isCreditSales Is NULL GROUP BY shop_id) B ON dbo.tblDefShops.shop_id = B.shop_id WHERE " & _
                    "(dbo.tblDefShops.shop_id IN (" & strShopIDs & ")) " & _
                    "ORDER BY '[  ' + dbo.tblDefShops.shop_code + ' ] ' + dbo.tblDefShops.shop_name "
            ' Fill opens and closes the adapter's own connection itself. The result is a single
            ' untyped table whose columns are named by the aliases in the SELECT.
            tdap = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            tds = New DataTable
            tdap.Fill(tds)
            Return tds
        Catch ex As SqlException
            ' Only SqlException triggers the rollback. Throw without an argument rethrows it with
            ' its original stack trace.
            tran.Rollback()
            Throw
        Finally
            ' The Finally block runs after the Return as well as after a rethrow, so the
            ' explicitly opened connection is closed on every path.
            tdap = Nothing
            objCon.Close()
            objCon = Nothing
            tran = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each comma-separated item is trimmed and kept only if it parses as a Long or is a
    ''' single-quoted token. Numeric items are rewritten in canonical form, so " 007" becomes "7".
    ''' Any other item throws, including the empty item in "1,,2" and the single empty item produced
    ''' by an empty input.
    ''' </summary>
    Private Function SafeShopIDList(ByVal strShopIDs As String) As String
        Dim parts As New List(Of String)
        For Each strPart As String In strShopIDs.Split(","c)
            Dim strID As String = strPart.Trim()
            Dim lngID As Long
            If Long.TryParse(strID, lngID) Then
                parts.Add(lngID.ToString())
            ElseIf strID.Length >= 2 AndAlso strID.StartsWith("'") AndAlso strID.IndexOf("'"c, 1) = strID.Length - 1 Then
                parts.Add(strID)
            Else
                Throw New ArgumentException("Invalid shop ID list.", "strShopIDs")
            End If
        Next
        ' Items are rejoined with bare commas, so " 3 , 'X' " becomes "3,'X'", ready to be placed
        ' inside an IN (...) clause.
        Return String.Join(",", parts.ToArray())
    End Function
End Class
