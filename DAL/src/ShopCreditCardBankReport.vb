Imports System.Data.SqlClient


Imports Utility
Imports Utility.Utility
Imports Model
Imports System.Transactions
Imports DAL.CommonDB
''' <summary>
''' Rebuilds the database view vwCCBanks, which totals card payments per day and per card name for
''' the chosen shops.
''' </summary>
Public Class ShopCreditCardBankReport

    ''' <summary>
    ''' Follows the same drop-then-create pattern as the bank deposit view. The view is a UNION ALL
    ''' of three sources: sales paid by card, customer-order advances paid by card, and member
    ''' receipts posted against a card account. The table filled here only detects whether the view
    ''' exists, and the function's result is never assigned.
    ''' </summary>
    Public Function GetRecords(ByVal strStartDate As Date, ByVal strEndDate As Date, ByVal strShopIDs As String, ByVal chkRange As Integer) As DataTable
        Dim tdap As SqlDataAdapter
        Dim tds As DataTable

        Dim objCon As New SqlConnection(SQLHelper.CON_STR)
        objCon.Open()
        Dim tran As SqlTransaction = objCon.BeginTransaction

        Try
            Dim strSQL As String = ""
            ' This lookup runs on the adapter's own connection, not inside tran.
            strSQL = "select * from dbo.sysobjects where id = object_id(N'dbo.vwCCBanks') and OBJECTPROPERTY(id, N'IsView') = 1"
            tdap = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            tds = New DataTable(Utility.EnumHashTableKeyConstants.StockTrans.ToString)
            tdap.Fill(tds)
            Dim val As Boolean
            If tds.Rows.Count > 0 Then
                strSQL = " drop view [dbo].[vwCCBanks] "
                val = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)
            End If

            ' Date is built from the first 11 characters of sale_date's text form, converted back
            ' to datetime with style 104. Grouping on that value rather than on sale_date itself
            ' is what merges sales made at different times on one day. Only sales with a matching
            ' card row are included, through the inner join.
            strSQL = " SELECT TOP 100 PERCENT CONVERT(datetime, LEFT(dbo.tblSales.sale_date, 11), 104) AS [Date], SUM(dbo.tblSales.NT_amount) AS Amt, " & _
                    " dbo.tblDefCreditCards.field_name FROM dbo.tblSales INNER JOIN dbo.tblDefCreditCards ON dbo.tblSales.credit_card_id = dbo.tblDefCreditCards.credit_card_id " & _
                    " WHERE dbo.tblSales.shop_id IN (" & strShopIDs & ") "
            ' As in the other branches, the range filter is applied only when chkRange is -1 and
            ' compares yyyy-MM-dd text, so both end dates are included.
            If chkRange = -1 Then
                strSQL = strSQL & "  AND" & _
                        " (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(strStartDate, "yyyy-MM-dd") & "' AND '" & Format(strEndDate, "yyyy-MM-dd") & "') "
            End If
            ' UNION ALL keeps identical rows from different branches. The view's column names come
            ' from the first SELECT, so this branch's Amount alias is exposed as Amt. The second
            ' branch ties each order to its account transaction through customer_order_id and
            ' takes the card from Credit_Card_id_forAdvance.
            strSQL = strSQL & " GROUP BY CONVERT(datetime, LEFT(dbo.tblSales.sale_date, 11), 104), " & _
                        "dbo.tblDefCreditCards.field_name " & _
                          " UNION ALL " & _
                          " SELECT CONVERT(datetime, LEFT(tblAccountTransactions.transaction_date, 11), 104) AS [Date], SUM(tblShopOrderAlteration.advance_received) AS Amount, " & _
                          " tblDefCreditCards.field_name FROM tblShopOrderAlteration INNER JOIN tblAccountTransactions ON tblShopOrderAlteration.shop_id = tblAccountTransactions.shop_id AND " & _
                          " tblShopOrderAlteration.order_altration_id = tblAccountTransactions.customer_order_id INNER JOIN tblDefCreditCards ON tblShopOrderAlteration.Credit_Card_id_forAdvance = tblDefCreditCards.credit_card_id " & _
                          " WHERE tblShopOrderAlteration.shop_id IN (" & strShopIDs & ") "
            If chkRange = -1 Then
                strSQL = strSQL & " AND" & _
                        " (LEFT(CONVERT(varchar, tblAccountTransactions.transaction_date, 120), 10) BETWEEN '" & Format(strStartDate, "yyyy-MM-dd") & "' AND '" & Format(strEndDate, "yyyy-MM-dd") & "') "
            End If
            ' The third branch matches member receipts through Entity_id and joins account_id
            ' directly to credit_card_id to get the card name.
            strSQL = strSQL & " GROUP BY CONVERT(datetime, LEFT(tblAccountTransactions.transaction_date, 11), 104), tblDefCreditCards.field_name " & _
                            " UNION ALL " & _
                            " SELECT CONVERT(datetime, LEFT(tblAccountTransactions.transaction_date, 11), 104) AS [Date], Sum(tblMemberReceipts.amount) As Amount,  " & _
                            " tblDefCreditCards.field_name  FROM tblAccountTransactions INNER JOIN " & _
                            " tblMemberReceipts ON tblAccountTransactions.shop_id = tblMemberReceipts.shop_id AND " & _
                            " tblAccountTransactions.Entity_id = tblMemberReceipts.member_receipt_id INNER JOIN " & _
                            " tblDefCreditCards ON tblAccountTransactions.account_id = tblDefCreditCards.credit_card_id " & _
                            " WHERE tblAccountTransactions.shop_id IN (" & strShopIDs & ") "
            If chkRange = -1 Then
                strSQL = strSQL & " AND" & _
                        " (LEFT(CONVERT(varchar, tblAccountTransactions.transaction_date, 120), 10) BETWEEN '" & Format(strStartDate, "yyyy-MM-dd") & " ' AND '" & Format(strEndDate, "yyyy-MM-dd") & "') "
            End If
            strSQL = strSQL & " GROUP BY CONVERT(datetime, LEFT(tblAccountTransactions.transaction_date, 11), 104), tblDefCreditCards.field_name "

            ' The three unioned branches become the body of a single CREATE VIEW statement, run on
            ' the same transaction as the drop.
            strSQL = "CREATE VIEW vwCCBanks As " & vbCrLf & _
                     strSQL
            val = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)
            ' Committing applies the drop and create together.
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
