' Works out a customer's current outstanding balance and looks up the shop's last closing dates.
' funGetLastClosingDate and GetLastClosingDate both read tblDefShopOpenBalance and fall back to
' the BUSINESS_START_DATE configuration value when no usable row comes back.
' GetCustomerCurrentOutStanding finds the member's newest row in tblMemberClosing, or the business
' start date with a zero balance when there is none. It passes that starting point to
' CalculateOutstanding, which sums credit sales, receipts and payments since then and combines
' them with the closing balance.
Imports Model

Imports Utility.Constants
Imports Utility
Imports System.Data.SqlClient

Partial Public Class SaleAndReturnDAL

    ''' <summary>
    ''' An omitted SourceDate is Date.MinValue, which selects the second query. With a SourceDate,
    ''' the result is the transaction_time of the latest row strictly before it, whether or not
    ''' closing_balance is set. Without one, the result is the latest transaction_time among rows
    ''' that have a closing balance.
    ''' </summary>
    Public Function funGetLastClosingDate(ByVal ShopID As Integer, Optional ByVal SourceDate As Date = Nothing) As Date

        Dim lastclosing As Date
        Dim strQuery As String
        Dim params As SqlParameter()

        'data opration
        If SourceDate <> Date.MinValue Then
            strQuery = "select transaction_time as closing_date from tblDefShopOpenBalance  where transaction_time < @SourceDate  AND shop_id = @ShopID Order by transaction_time desc"
            params = New SqlParameter() {New SqlParameter("@SourceDate", SqlDbType.DateTime) With {.Value = SourceDate}, _
                                         New SqlParameter("@ShopID", SqlDbType.Int) With {.Value = ShopID}}
        Else
            ' Because of GROUP BY shop_id, a shop with no matching rows gives no row at all rather
            ' than a single NULL row, so that case reaches the HasRows = False branch.
            strQuery = " select max(transaction_time) as Closing_Date from tblDefShopOpenBalance  where shop_id = @ShopID and  closing_balance is not null  GROUP BY shop_id"
            params = New SqlParameter() {New SqlParameter("@ShopID", SqlDbType.Int) With {.Value = ShopID}}
        End If

        Using dr As SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strQuery, params)
            If dr.HasRows Then
                dr.Read()
                ' IIf evaluates both arguments, so the configuration value is read and passed to
                ' CDate even when a date was found. The " 11:59 PM" suffix places the fallback at
                ' the end of the start day.
                lastclosing = IIf(IsDBNull(dr("Closing_Date")), CDate(GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"), dr("Closing_Date"))
            Else
                lastclosing = CDate(GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM")
            End If
        End Using


        Return lastclosing

    End Function


    ''' <summary>
    ''' Same lookup as funGetLastClosingDate, but it uses the dated column. Its fallback is the bare
    ''' start date, which is midnight.
    ''' </summary>
    Public Function GetLastClosingDate(ByVal ShopID As Integer, Optional ByVal SourceDate As Date = Nothing) As Date

        Dim lastclosing As Date
        Dim strQuery As String
        Dim params As SqlParameter()

        'data opration
        If SourceDate <> Date.MinValue Then
            strQuery = "select dated as closing_date from tblDefShopOpenBalance  where dated <= @SourceDate  AND shop_id = @ShopID Order by dated desc"
            ' Subtracting a day makes the cutoff exactly one day before SourceDate, time part
            ' included. Combined with <=, this skips any row dated within the last day before
            ' SourceDate.
            params = New SqlParameter() {New SqlParameter("@SourceDate", SqlDbType.DateTime) With {.Value = SourceDate.AddDays(-1)}, _
                                         New SqlParameter("@ShopID", SqlDbType.Int) With {.Value = ShopID}}
        Else
            strQuery = " select max(dated) as Closing_Date from tblDefShopOpenBalance  where shop_id = @ShopID and  closing_balance is not null  GROUP BY shop_id"
            params = New SqlParameter() {New SqlParameter("@ShopID", SqlDbType.Int) With {.Value = ShopID}}
        End If

        Using dr As SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strQuery, params)
            If dr.HasRows Then
                dr.Read()
                lastclosing = IIf(IsDBNull(dr("Closing_Date")), CDate(GetSystemConfigurationValue("BUSINESS_START_DATE")), dr("Closing_Date"))
            Else
                lastclosing = CDate(GetSystemConfigurationValue("BUSINESS_START_DATE"))
            End If
        End Using


        Return lastclosing

    End Function

    ''' <summary>
    ''' Always computes a DR-oriented balance as of today's date.
    ''' </summary>
    Public Shared Function GetCustomerCurrentOutStanding(ByVal ShopId As Integer, ByVal CustomerID As Integer) As Int64

        Dim dr As SqlDataReader = Nothing
        Dim CustLastClosing As Date
        Dim CustLastClosingBal As Int64
        Dim strQuery As String

        Try


            ' The subquery picks the member's latest closing_date in this shop. If several rows
            ' share that date, only the first one read is used.
            strQuery = "SELECT member_id, closing_date, closing_balance " & _
                        " From tblMemberClosing " & _
                        " WHERE (member_id = @MemberID) AND Shop_id = @ShopID AND closing_date =(SELECT MAX(closing_date) FROM tblMemberClosing WHERE (member_id = @MemberID) AND Shop_id = @ShopID)"

            dr = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strQuery, _
                                         New SqlParameter() {New SqlParameter("@MemberID", SqlDbType.Int) With {.Value = CustomerID}, _
                                                             New SqlParameter("@ShopID", SqlDbType.Int) With {.Value = ShopId}})
            If dr.HasRows Then
                dr.Read()
                CustLastClosing = CDate(dr.Item("closing_date"))
                CustLastClosingBal = CalculateOutstanding(CustomerID, CustLastClosing, Now().Date, dr.Item("closing_balance"), EnumTransactionType.DR.ToString, ShopId)

            Else
                ' With no closing row, counting starts at the start date with an opening balance
                ' of 0.
                CustLastClosing = CDate(GetSystemConfigurationValue("BUSINESS_START_DATE"))
                CustLastClosingBal = CalculateOutstanding(CustomerID, CustLastClosing, Now().Date, 0, EnumTransactionType.DR.ToString, ShopId)
            End If
            dr.Close()
            Return CustLastClosingBal
        Catch ex As Exception
            Throw ex
        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try

    End Function

    ''' <summary>
    ''' The Double total is returned as Int64, which rounds to the nearest even integer, so 10.5
    ''' becomes 10 and 11.5 becomes 12. A TranType other than DR or CR falls through and returns 0.
    ''' </summary>
    Private Shared Function CalculateOutstanding(ByVal CustomerId As Double, ByVal CustLastClosing As Date, ByVal CurrentDate As Date, _
                                                 ByVal LastClosingBal As Double, ByVal TranType As String, ByVal ShopId As Integer) As Int64
        Dim total_Balance As Double
        Dim total_receipts As Double
        Dim total_payments As Double
        Dim total_sales As Double
        Dim strQuery As String
        ' Drops the sub-second ticks, so a closing at 18:30:15.750 becomes 18:30:15.000. The >=
        ' filters below then also count receipts and payments stamped within that same second.
        Dim closingToSecond As Date = CustLastClosing.AddTicks(-(CustLastClosing.Ticks Mod TimeSpan.TicksPerSecond))


        Try

            strQuery = "SELECT SUM(NT_amount) AS totalSales From tblSales"
            strQuery &= " WHERE (tblSales.sale_date  BETWEEN  @FromDate AND  @ToDate) AND"
            strQuery &= " (member_id = @MemberID) AND  (isCreditSale = 1) and shop_id = @ShopID"

            ' The sales window runs from 23:59:59 on the closing day to 23:59:59 on CurrentDate,
            ' and BETWEEN includes both ends. SUM over no rows gives NULL; "" & turns it into an
            ' empty string, which Val converts to 0.
            total_sales = Val("" & SqlHelper.ExecuteScaler(SqlHelper.CON_STR, CommandType.Text, strQuery, _
                                    New SqlParameter() {New SqlParameter("@FromDate", SqlDbType.DateTime) With {.Value = CustLastClosing.Date.Add(New TimeSpan(23, 59, 59))}, _
                                                        New SqlParameter("@ToDate", SqlDbType.DateTime) With {.Value = CurrentDate.Date.Add(New TimeSpan(23, 59, 59))}, _
                                                        New SqlParameter("@MemberID", SqlDbType.Float) With {.Value = CustomerId}, _
                                                        New SqlParameter("@ShopID", SqlDbType.Int) With {.Value = ShopId}}))

            'receipts
            strQuery = "SELECT     SUM(amount) AS total_receipts"
            strQuery += " From tblMemberReceipts"
            strQuery &= " WHERE  (transaction_type = @TransactionType) AND (member_id = @MemberID)"
            ' Unlike the sales query, this one has no upper bound, so receipts dated after
            ' CurrentDate are also counted.
            strQuery &= " AND (transaction_date >= @FromDate) and shop_id = @ShopID"
            total_receipts = Val("" & SqlHelper.ExecuteScaler(SqlHelper.CON_STR, CommandType.Text, strQuery, _
                                    New SqlParameter() {New SqlParameter("@TransactionType", SqlDbType.NVarChar) With {.Value = EnumTransactionType.CustReceipt.ToString}, _
                                                        New SqlParameter("@MemberID", SqlDbType.Float) With {.Value = CustomerId}, _
                                                        New SqlParameter("@FromDate", SqlDbType.DateTime) With {.Value = closingToSecond}, _
                                                        New SqlParameter("@ShopID", SqlDbType.Int) With {.Value = ShopId}}))

            'payments
            strQuery = "SELECT     SUM(amount) AS total_payments"
            strQuery += " From tblMemberReceipts"
            strQuery &= " WHERE  (transaction_type = @TransactionType) AND (member_id = @MemberID)"
            strQuery &= " AND (transaction_date  >= @FromDate)and shop_id = @ShopID "

            ' Same query as for receipts, but filtered on CustPayment.
            total_payments = Val("" & SqlHelper.ExecuteScaler(SqlHelper.CON_STR, CommandType.Text, strQuery, _
                                    New SqlParameter() {New SqlParameter("@TransactionType", SqlDbType.NVarChar) With {.Value = EnumTransactionType.CustPayment.ToString}, _
                                                        New SqlParameter("@MemberID", SqlDbType.Float) With {.Value = CustomerId}, _
                                                        New SqlParameter("@FromDate", SqlDbType.DateTime) With {.Value = closingToSecond}, _
                                                        New SqlParameter("@ShopID", SqlDbType.Int) With {.Value = ShopId}}))


            If TranType = EnumTransactionType.DR.ToString Then
                ' Example: closing 1000, sales 500, receipts 300, payments 50 gives 1000 + 500 -
                ' 300 + 50 = 1250. Payments add to the debt and receipts reduce it.
                total_Balance = LastClosingBal + total_sales - total_receipts + total_payments

                Return total_Balance

            ElseIf TranType = EnumTransactionType.CR.ToString Then
                ' The CR result is the DR result negated; the same figures give 300 - 50 - 1500 =
                ' -1250.
                total_Balance = total_receipts - total_payments - (LastClosingBal + total_sales)
                Return total_Balance

            End If

        Catch ex As Exception
            Throw ex
        End Try



    End Function

End Class
