' Works out a customer's outstanding balance at one shop from the last closing balance and the
' activity since that closing. Three scalar queries run one after another: credit sales, then
' customer receipts, then customer payments, all filtered by member and shop. The transaction type
' then decides how the four figures combine and which sign the result takes.
Imports Model
Imports Utility
Partial Public Class NonPaymentTillDAL
#Region "Calculate Outstanding"
    ''' <summary>
    ''' The result is rounded to a whole number by CLng, which rounds halves to the nearest even
    ''' value (2.5 becomes 2).
    ''' </summary>
    Private Shared Function CalculateOutstanding(ByVal CustomerId As Double, ByVal CustLastClosing As Date, ByVal CurrentDate As Date, ByVal LastClosingBal As Double, ByVal TranType As String, ByVal ShopId As Integer) As Int64
        Dim Strsql As String
        Dim Outstanding As Double
        Dim Total_Sales As Double
        Dim Total_Payments As Double
        Dim Total_Receipts As Double

        Try

            Strsql = "SELECT SUM(NT_amount) AS totalSales From tblSalesNPTill"
            ' Sales are counted from the end of the last closing day to the end of the current
            ' day, so closing-day sales before 11:59:59 PM are left out.
            Strsql = Strsql & " WHERE (tblSalesNPTill.sale_date  BETWEEN  '" & Format(CustLastClosing, "yyyy/MM/dd") & " 11:59:59 PM' AND  '" & Format(CurrentDate, "yyyy/MM/dd") & " 11:59:59 PM') AND"
            Strsql = Strsql & " (member_id = '" & CustomerId & "') AND  (isCreditSale = 1) and shop_id =" & ShopId & ""
            ' Prefixing "" gives Val empty text when the query returns no sum, so the total
            ' becomes 0.
            Total_Sales = Val("" & SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, Strsql, Nothing))
            Strsql = "SELECT     SUM(amount) AS total_receipts"
            Strsql = Strsql & " From tblMemberReceipts"
            Strsql = Strsql & " WHERE  (transaction_type = '" & Utility.Utility.EnumTransactionType.CustReceipt.ToString() & "') AND (member_id = " & CustomerId & ")"
            ' Receipts are compared with the exact closing timestamp, not the end-of-day boundary
            ' that the sales query uses.
            Strsql = Strsql & " AND (transaction_date >= '" & CustLastClosing.ToString("yyyy-MM-dd'T'HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "') and shop_id =" & ShopId & ""
            Total_Receipts = Val("" & SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, Strsql, Nothing))
            Strsql = "SELECT     SUM(amount) AS total_payments"
            Strsql = Strsql & " From tblMemberReceipts"
            Strsql = Strsql & " WHERE  (transaction_type = '" & Utility.Utility.EnumTransactionType.CustPayment.ToString() & "') AND (member_id = " & CustomerId & ")"
            Strsql = Strsql & " AND (transaction_date  >= '" & CustLastClosing.ToString("yyyy-MM-dd'T'HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "')and shop_id =" & ShopId & " "
            Total_Payments = Val("" & SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, Strsql, Nothing))

            ' For example, with closing 1000, sales 500, receipts 300 and payments 100, the result
            ' is 1000 + 500 - 300 + 100 = 1300.
            If TranType = Utility.Utility.EnumTransactionType.Credit.ToString Then
                Outstanding = LastClosingBal + Total_Sales - Total_Receipts + Total_Payments

                Return CLng(Outstanding)

            ElseIf TranType = Utility.Utility.EnumTransactionType.Debit.ToString Then

                ' Debit gives the same figures with the sign flipped; the example above yields
                ' -1300.
                Outstanding = Total_Receipts - Total_Payments - (LastClosingBal + Total_Sales)

                Return CLng(Outstanding)

            End If
            ' Any other TranType leaves Outstanding at its default of 0.
            Return CLng(Outstanding)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region
End Class
