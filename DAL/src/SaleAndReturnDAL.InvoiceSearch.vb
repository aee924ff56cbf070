' Builds and runs invoice summary queries for one shop, where each row is a sale with its header
' amounts, customer, salesperson, and the summed discounts, adjustment and quantity of its line
' items. MaxInvoices returns only the row with the highest sale id, and passes its POS code, sale
' id and product filters as SqlCommand parameters. SearchInvoices returns every matching row
' within a date range and embeds its filters in the SQL text as quoted literals. Both get the tail
' of the customer code from CustomerCardCodeSQL and put it in the SELECT list and again in GROUP
' BY, so the two copies always match. Amounts are rounded to gintAmountRound places and quantities
' to gintQtyRound places.
Imports System.Data.SqlClient
Imports Utility.Utility

Partial Public Class SaleAndReturnDAL

    ''' <summary>
    ''' Returns a table named SaleSearchInfo holding at most one row: the invoice of this shop with
    ''' the greatest sale id among those that match the given filters. A POSCode, SaleID or
    ''' ProductId that is empty or only spaces adds no condition.
    ''' </summary>
    Public Shared Function MaxInvoices(ByVal ShopID As Integer, Optional ByVal POSCode As String = "", Optional ByVal SaleID As String = "", Optional ByVal FromDate As Date = #12:00:00 AM#, Optional ByVal ToDate As Date = #12:00:00 AM#, Optional ByVal ProductId As String = "") As DataTable
        ' Declared outside Try so that Finally can clear it whichever way the block exits.
        Dim da As SqlDataAdapter
        Try
            Dim dtInvoices As DataTable
            Dim strSQL As String = ""
            ' Customer Code pads each part with RIGHT and takes the form of the list the customer
            ' code box looks it up in: with IsMembershipSecurity on, shop code 7, member 42,
            ' duplicate 1 and security code X give 007-000042-01X; off, with member type
            ' percentage code 5, 007-000042-5-01. A three-digit duplicate number keeps only its
            ' last two digits.
            Dim strCardCode As String = CustomerCardCodeSQL()
            ' The inner grouped query yields one row per sale, and the outer TOP(1) over ORDER BY
            ' [Invoice #] desc keeps only the first of them. Member, shop and member type are
            ' inner-joined to each other and then left-joined to the sale. A sale with no matching
            ' member therefore still appears, with its name taken from cust_name and a null
            ' customer code. Because line items are also left-joined, a sale with no lines gets
            ' null sums. Each amount is rounded and then cast: with 2 places, 12.345 becomes
            ' 12.35, and a value needing more than 10 integer digits makes the query fail with an
            ' overflow.
            strSQL = "Select top(1) * from (" & _
              " SELECT    tblSales.sale_id AS [Invoice #], tblSales.shop_id, tblMemberInfo.member_id AS [Customer ID], RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + " & strCardCode & " AS [Customer Code], ISNULL(tblMemberInfo.member_name, tblSales.cust_name) AS [Customer Name], tblDefShopEmployees.shop_employee_id AS [Sale Person ID], tblDefShopEmployees.field_Code AS [Sale Person Code], tblDefShopEmployees.field_name AS [Sale Person Name], tblSales.sale_date AS [Sale Date], tblSales.invoice_no AS [Invoice No], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.GT_amount, " & gintAmountRound & " )) AS [Gross Total], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.Mark_Discount, " & gintAmountRound & " )) AS [Marketing Discount Total], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.adjustment_amount, " & gintAmountRound & " )) AS [Adjustment Total], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.NT_amount, " & gintAmountRound & " )) AS [Net Total], tblSales.adjustment_comments AS Comments, CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.cust_cash, " & gintAmountRound & " )) AS [Customer Cash], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.cust_bal, " & gintAmountRound & " )) AS [Customer Balance], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.isCreditSale, " & gintAmountRound & " )) AS [Is Credit Sale], tblSales.isMixSale AS [Is Mix Sale], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.Cash_amt, " & gintAmountRound & " )) AS [Cash Amount], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.Card_amt, " & gintAmountRound & " )) AS [Card Amount], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.vat, " & gintAmountRound & " )) AS VAT, tblSales.credit_card_id AS [Credit Card ID], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItems.CustomerDiscount), " & gintAmountRound & " )) AS [Customer Discount], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItems.MarketingDiscount), " & gintAmountRound & " )) AS [Marketing Discount], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItems.Adjustment),  " & gintAmountRound & ")) AS Adjustment, tblMemberInfo.Shop_ID as [Customer Shop ID], tblSales.invoice_Type AS [Invoice Type], CONVERT(numeric(12, " & gintQtyRound & "), ROUND(SUM(tblSalesLineItems.qty), " & gintQtyRound & ")) AS Qty  , external_ref_id  as [External RefID] " & _
             " FROM         tblSales LEFT OUTER JOIN tblDefShops INNER JOIN tblDefMemberTypes INNER JOIN tblMemberInfo ON tblDefMemberTypes.member_type_id = tblMemberInfo.member_type_id ON tblDefShops.shop_id = tblMemberInfo.shop_id ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = tblMemberInfo.shop_id LEFT OUTER JOIN tblDefShopEmployees ON tblSales.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN " & _
             " 	(SELECT     sale_id, shop_id, mem_discount_amount * qty AS CustomerDiscount, qty, product_adj_Discount AS Adjustment,  product_mkt_Discount * qty AS MarketingDiscount, pro_vat * qty AS VAT FROM tblSalesLineItems AS tblSalesLineItems_1 WHERE      (shop_id = '" & ShopID & "')) AS tblSalesLineItems  " & _
             " ON tblSales.sale_id = tblSalesLineItems.sale_id AND  tblSales.shop_id = tblSalesLineItems.shop_id LEFT OUTER JOIN tblDefCreditCards ON tblSales.credit_card_id = tblDefCreditCards.credit_card_id " & _
             " WHERE     (tblSales.shop_id = '" & ShopID & "')   " & IIf(POSCode.Trim = "", "", " and pos_code = @POSCode") & IIf(SaleID.Trim = "", "", " and tblSales.Sale_ID = @SaleID")

            ' The product test keeps whole invoices that contain the product, so the summed
            ' line-item columns still cover every line of the sale, not only that product's lines.
            ' GROUP BY must list every non-aggregated expression of the SELECT list, including the
            ' same customer code expression built from strCardCode.
            strSQL += IIf(ProductId.Trim = "", "", " and tblSales.Sale_ID in (select sale_id from tblSalesLineItems where product_item_id=@ProductId and shop_id=" & ShopID & ")") + " Group BY tblSales.sale_id, tblSales.shop_id, tblMemberInfo.member_id, tblMemberInfo.member_no,ISNULL(tblMemberInfo.member_name, tblSales.cust_name) , tblDefShopEmployees.shop_employee_id , tblDefShopEmployees.field_Code , tblDefShopEmployees.field_name , tblSales.sale_date , tblSales.invoice_no , tblSales.GT_amount , tblSales.Mark_Discount , tblSales.adjustment_amount , tblSales.NT_amount , tblSales.adjustment_comments , tblSales.cust_cash , tblSales.cust_bal , tblSales.isCreditSale , tblSales.isMixSale , tblSales.Cash_amt , tblSales.Card_amt , tblSales.vat, tblSales.credit_card_id, RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + " & strCardCode & ", tblMemberInfo.shop_id  , tblSales.invoice_Type , external_ref_id  " & ") as tblSalesMaster" & " ORDER BY [Invoice #] desc"
            ' SqlDataAdapter opens and closes its own connection during Fill.
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' All three parameters are added on every call. A parameter that the built text does
            ' not reference is simply left unused, so empty filter values cause no error.
            da.SelectCommand.Parameters.AddWithValue("@POSCode", POSCode)
            da.SelectCommand.Parameters.AddWithValue("@SaleID", SaleID)
            da.SelectCommand.Parameters.AddWithValue("@ProductId", ProductId)
            dtInvoices = New DataTable("SaleSearchInfo")
            da.Fill(dtInvoices)
            Return dtInvoices
        Catch exp As SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns every invoice of the shop whose sale_date falls on any day from FromDate to ToDate
    ''' inclusive. It uses the same columns, joins and optional filters as MaxInvoices, and sorts
    ''' the rows newest sale id first.
    ''' </summary>
    Public Shared Function SearchInvoices(ByVal ShopID As Integer, Optional ByVal POSCode As String = "", Optional ByVal SaleID As String = "", Optional ByVal FromDate As Date = #12:00:00 AM#, Optional ByVal ToDate As Date = #12:00:00 AM#, Optional ByVal ProductId As String = "") As DataTable

        Try
            Dim dtInvoices As DataTable
            Dim strSQL As String = ""
            Dim strCardCode As String = CustomerCardCodeSQL()
            ' Times are dropped from both dates, and the upper bound is the start of the day after
            ' ToDate, so a ToDate of 3 PM still includes sales made late that evening. The
            ' yyyyMMdd form is read the same way whatever the server's language setting. Filter
            ' values are embedded as literals with each single quote doubled, so a code such as
            ' AB'1 is sent as 'AB''1'.
            strSQL = "Select * from (" & _
              " SELECT    tblSales.sale_id AS [Invoice #], tblSales.shop_id, tblMemberInfo.member_id AS [Customer ID], RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + " & strCardCode & " AS [Customer Code], ISNULL(tblMemberInfo.member_name, tblSales.cust_name) AS [Customer Name], tblDefShopEmployees.shop_employee_id AS [Sale Person ID], tblDefShopEmployees.field_Code AS [Sale Person Code], tblDefShopEmployees.field_name AS [Sale Person Name], tblSales.sale_date AS [Sale Date], tblSales.invoice_no AS [Invoice No], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.GT_amount, " & gintAmountRound & " )) AS [Gross Total], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.Mark_Discount, " & gintAmountRound & " )) AS [Marketing Discount Total], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.adjustment_amount, " & gintAmountRound & " )) AS [Adjustment Total], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.NT_amount, " & gintAmountRound & " )) AS [Net Total], tblSales.adjustment_comments AS Comments, CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.cust_cash, " & gintAmountRound & " )) AS [Customer Cash], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.cust_bal, " & gintAmountRound & " )) AS [Customer Balance], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.isCreditSale, " & gintAmountRound & " )) AS [Is Credit Sale], tblSales.isMixSale AS [Is Mix Sale], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.Cash_amt, " & gintAmountRound & " )) AS [Cash Amount], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.Card_amt, " & gintAmountRound & " )) AS [Card Amount], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(tblSales.vat, " & gintAmountRound & " )) AS VAT, tblSales.credit_card_id AS [Credit Card ID], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItems.CustomerDiscount), " & gintAmountRound & " )) AS [Customer Discount], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItems.MarketingDiscount), " & gintAmountRound & " )) AS [Marketing Discount], CONVERT(numeric(12, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItems.Adjustment),  " & gintAmountRound & ")) AS Adjustment, tblMemberInfo.Shop_ID as [Customer Shop ID], tblSales.invoice_Type AS [Invoice Type], CONVERT(numeric(12, " & gintQtyRound & "), ROUND(SUM(tblSalesLineItems.qty), " & gintQtyRound & ")) AS Qty  , external_ref_id  as [External RefID] " & _
             " FROM         tblSales LEFT OUTER JOIN tblDefShops INNER JOIN tblDefMemberTypes INNER JOIN tblMemberInfo ON tblDefMemberTypes.member_type_id = tblMemberInfo.member_type_id ON tblDefShops.shop_id = tblMemberInfo.shop_id ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = tblMemberInfo.shop_id LEFT OUTER JOIN tblDefShopEmployees ON tblSales.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN " & _
             " 	(SELECT     sale_id, shop_id, mem_discount_amount * qty AS CustomerDiscount, qty, product_adj_Discount AS Adjustment,  product_mkt_Discount * qty AS MarketingDiscount, pro_vat * qty AS VAT FROM tblSalesLineItems AS tblSalesLineItems_1 WHERE      (shop_id = '" & ShopID & "')) AS tblSalesLineItems  " & _
             " ON tblSales.sale_id = tblSalesLineItems.sale_id AND  tblSales.shop_id = tblSalesLineItems.shop_id LEFT OUTER JOIN tblDefCreditCards ON tblSales.credit_card_id = tblDefCreditCards.credit_card_id " & _
             " WHERE     (tblSales.shop_id = '" & ShopID & "')  and sale_date >= '" & Format(FromDate.Date, "yyyyMMdd") & "' and sale_date < '" & Format(ToDate.Date.AddDays(1), "yyyyMMdd") & "'   " & IIf(POSCode.Trim = "", "", " and pos_code = '" & POSCode.Replace("'", "''") & "'") & IIf(SaleID.Trim = "", "", " and tblSales.Sale_ID = '" & SaleID.Replace("'", "''") & "'")

            ' The product id is embedded as a quoted literal with its quotes doubled. ShopID needs
            ' no escaping because it is an Integer, so its text can only hold digits and a minus
            ' sign.
            strSQL += IIf(ProductId.Trim = "", "", " and tblSales.Sale_ID in (select sale_id from tblSalesLineItems where product_item_id='" & ProductId.Replace("'", "''") & "' and shop_id=" & ShopID & ")") + " Group BY tblSales.sale_id, tblSales.shop_id, tblMemberInfo.member_id, tblMemberInfo.member_no, ISNULL(tblMemberInfo.member_name, tblSales.cust_name), tblDefShopEmployees.shop_employee_id , tblDefShopEmployees.field_Code , tblDefShopEmployees.field_name , tblSales.sale_date , tblSales.invoice_no , tblSales.GT_amount , tblSales.Mark_Discount , tblSales.adjustment_amount , tblSales.NT_amount , tblSales.adjustment_comments , tblSales.cust_cash , tblSales.cust_bal , tblSales.isCreditSale , tblSales.isMixSale , tblSales.Cash_amt , tblSales.Card_amt , tblSales.vat, tblSales.credit_card_id, RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + " & strCardCode & "  , tblMemberInfo.shop_id  , tblSales.invoice_Type , external_ref_id  " & ") as tblSalesMaster" & " ORDER BY [Invoice #] desc"
            dtInvoices = New DataTable("SaleSearchInfo")
            Dim objDAL As New DALReports

            ' No parameter list is passed because every value is already in the SQL text. The
            ' table that GetDataTable returns is the one handed back to the caller.
            dtInvoices = objDAL.GetDataTable(strSQL, Nothing, CommandType.Text)
            Return dtInvoices
        Catch exp As SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally

        End Try
    End Function

    ''' <summary>
    ''' The customer code's part after the member number, in the form of the list the customer code
    ''' box looks codes up in: with IsMembershipSecurity on, the duplicate number and the security
    ''' code; off, the member type's percentage code and the duplicate number.
    ''' </summary>
    Private Shared Function CustomerCardCodeSQL() As String
        ' The setting is read on every call, so a change applies to the next search. Any value
        ' other than the text True chooses the percentage-code form. For duplicate number 3,
        ' RIGHT('0' + '3', 2) gives 03, and the same expression is placed in both the SELECT list
        ' and the GROUP BY of each query.
        Return IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", "RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) + tblMemberInfo.Member_Security_Code", "CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2)")
    End Function

End Class
