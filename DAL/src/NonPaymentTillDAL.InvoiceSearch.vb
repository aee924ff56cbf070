Imports Utility
Imports System.Data
Imports System.Data.SqlClient
Imports Model
Partial Public Class NonPaymentTillDAL

#Region "Updation"

#Region "Methods/Functions"

    ''' <summary>
    ''' Returns one row per non-payment till invoice in the date range, highest Invoice # first,
    ''' with header amounts and summed line-item discounts and quantity. Nothing for a Date is its
    ''' minimum value, so leaving out FromDate or ToDate does not remove the date filter. A blank or
    ''' whitespace-only POSCode or SaleID adds no condition.
    ''' </summary>
    Shared Function SearchInvoices(ByVal ShopID As Integer, Optional ByVal POSCode As String = "", Optional ByVal SaleID As String = "", Optional ByVal FromDate As Date = Nothing, Optional ByVal ToDate As Date = Nothing) As DataTable

        ' Declared before the Try so the Finally block can clear it on every exit, including when
        ' building the SQL text or the adapter fails.
        Dim objDAPurc As SqlDataAdapter = Nothing
        ' Any failure, from building the SQL text to filling the table, ends in one of the two
        ' Catch blocks, which pass it on to the caller, so an error never comes back as an empty
        ' table.
        Try
            ' FromDate and ToDate are cut to their date part. The range runs from midnight of
            ' FromDate up to, but not including, midnight after ToDate, so sales late on the
            ' ToDate day still count. The bounds are written as yyyyMMdd text, a form SQL Server
            ' reads the same way under any language setting. POSCode and SaleID must not be
            ' Nothing, since Trim is called on them while the text is built.
            Dim strSql As String = ""
            ' Only invoices of ShopID are returned, and ShopID limits the line-item subquery too.
            strSql = "Select * from ( " _
            & "SELECT   " _
            & " tblSalesNPTill.sale_id AS [Invoice #], " _
            & "tblSalesNPTill.shop_id, " _
            & "tblMemberInfo.member_id AS [Customer ID], " _
            & "RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), " _
            & "tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer Code], " _
            & "tblMemberInfo.member_name AS [Customer Name], " _
            & "tblDefShopEmployees.shop_employee_id AS [Sale Person ID], " _
            & "tblDefShopEmployees.field_Code AS [Sale Person Code], " _
            & "tblDefShopEmployees.field_name AS [Sale Person Name], " _
            & "tblSalesNPTill.sale_date AS [Sale Date], " _
            & "tblSalesNPTill.invoice_no AS [Invoice No], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.GT_amount, " & gintAmountRound & " )) AS [Gross Total], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Mark_Discount, " & gintAmountRound & " )) AS [Marketing Discount Total], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.adjustment_amount, " & gintAmountRound & " )) AS [Adjustment Total], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.NT_amount, " & gintAmountRound & " )) AS [Net Total], " _
            & "tblSalesNPTill.adjustment_comments AS Comments, " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.cust_cash, " & gintAmountRound & " )) AS [Customer Cash], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.cust_bal, " & gintAmountRound & " )) AS [Customer Balance], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.isCreditSale, " & gintAmountRound & " )) AS [Is Credit Sale], " _
            & "tblSalesNPTill.isMixSale AS [Is Mix Sale], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Cash_amt, " & gintAmountRound & " )) AS [Cash Amount], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Card_amt, " & gintAmountRound & " )) AS [Card Amount], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.vat, " & gintAmountRound & " )) AS VAT, " _
            & "tblSalesNPTill.credit_card_id AS [Credit Card ID], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItemsNPTill.CustomerDiscount), " & gintAmountRound & " )) AS [Customer Discount], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItemsNPTill.MarketingDiscount), " & gintAmountRound & " )) AS [Marketing Discount], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItemsNPTill.Adjustment),  " & gintAmountRound & ")) AS Adjustment, " _
            & "tblMemberInfo.Shop_ID as [Customer Shop ID], " _
           & "tblSalesNPTill.invoice_Type AS [Invoice Type]," _
            & " CONVERT(numeric(18, " & gintQtyRound & "), ROUND(SUM(tblSalesLineItemsNPTill.qty), " & gintQtyRound & ")) AS Qty , 'Delete' as [Delete], tblSalesNPTill.IsScanned, tblSalesNPTill.pos_code as [Pos Code]  " _
            & " FROM         tblSalesNPTill LEFT OUTER JOIN " _
            & "tblDefShops INNER JOIN " _
            & "tblDefMemberTypes INNER JOIN " _
             & "tblMemberInfo ON tblDefMemberTypes.member_type_id = tblMemberInfo.member_type_id ON tblDefShops.shop_id = tblMemberInfo.shop_id ON " _
             & "tblSalesNPTill.member_id = tblMemberInfo.member_id AND tblSalesNPTill.memberShopID = tblMemberInfo.shop_id LEFT OUTER JOIN " _
            & "tblDefShopEmployees ON tblSalesNPTill.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN " _
            & " " & vbTab & "(SELECT     sale_id, shop_id, mem_discount_amount * qty AS CustomerDiscount, qty, product_adj_Discount AS Adjustment,  " _
            & "product_mkt_Discount * qty AS MarketingDiscount, pro_vat * qty AS VAT FROM tblSalesLineItemsNPTill AS tblSalesLineItemsNPTill_1 WHERE      (shop_id = '" & ShopID & "')) AS tblSalesLineItemsNPTill  " _
            & " ON tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND  tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id LEFT OUTER JOIN " _
            & "tblDefCreditCards ON tblSalesNPTill.credit_card_id = tblDefCreditCards.credit_card_id " _
            & " WHERE    tblSalesNPTill.shop_id = @ShopID and sale_date >= '" & Format(FromDate.Date, "yyyyMMdd") & "' and sale_date < '" & Format(ToDate.Date.AddDays(1), "yyyyMMdd") & "'   " _
            & IIf(POSCode.Trim = "", "", _
            " and pos_code = '" & Replace(POSCode, "'", "''") & "'") _
            & IIf(SaleID.Trim = "", "", " and tblSalesNPTill.Sale_ID = '" & Replace(SaleID, "'", "''") & "'") _
            & " Group BY tblSalesNPTill.sale_id, tblSalesNPTill.shop_id, tblMemberInfo.member_id, tblMemberInfo.member_no, tblMemberInfo.member_name, " _
            & "tblDefShopEmployees.shop_employee_id , tblDefShopEmployees.field_Code , tblDefShopEmployees.field_name , tblSalesNPTill.sale_date , " _
            & "tblSalesNPTill.invoice_no , tblSalesNPTill.GT_amount , tblSalesNPTill.Mark_Discount , tblSalesNPTill.adjustment_amount , tblSalesNPTill.NT_amount ," _
            & " tblSalesNPTill.adjustment_comments , tblSalesNPTill.cust_cash , tblSalesNPTill.cust_bal , tblSalesNPTill.isCreditSale , " _
            & "tblSalesNPTill.isMixSale , tblSalesNPTill.Cash_amt , tblSalesNPTill.Card_amt , tblSalesNPTill.vat, " _
            & "tblSalesNPTill.credit_card_id, RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), " _
            & "tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2), tblMemberInfo.shop_id  , " _
            & "tblSalesNPTill.invoice_Type, IsScanned, tblSalesNPTill.pos_code " _
            & ") as tblSalesMaster" _
            & " ORDER BY [Invoice #] desc"

            ' Fill makes one column for each alias in the select list. Amounts are rounded to
            ' gintAmountRound places and then fixed at that scale: with 3, ROUND(7.12345, 3) gives
            ' 7.12300, which CONVERT turns into 7.123. The summed columns add up per-line totals.
            ' The member discount is multiplied by qty first, so lines with discount 1.5 and
            ' quantities 2 and 4 give 3 + 6 = 9 in Customer Discount, while Adjustment sums
            ' product_adj_Discount as stored.
            Dim ds As New DataTable("SaleSearchInfo")
            ' The adapter builds its own connection from CON_STR, so this query runs apart from
            ' any transaction the caller may hold.
            objDAPurc = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            ' @ShopID is the only real parameter and filters the outer WHERE. The line-item
            ' subquery has the same ShopID written into the text as a quoted literal, so both
            ' filters always carry one value.
            objDAPurc.SelectCommand.Parameters.Add(SQLHelper.CreateParameter("@ShopID", SqlDbType.Int, ShopID))
            ' When no sale matches, the table still gets its columns but has zero rows, so callers
            ' can test Rows.Count.
            objDAPurc.Fill(ds)
            Return ds
        Catch exp As SqlException
            Throw exp
        Catch ex As Exception
            ' Errors other than SqlException land here, such as the NullReferenceException raised
            ' when POSCode or SaleID is Nothing.
            Throw ex
        Finally
            ' Only the local reference is cleared here. The returned table does not depend on the
            ' adapter.
            objDAPurc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the same columns, joins, date rule and optional filters as SearchInvoices, but only
    ''' for invoices whose scanned flag is not set.
    ''' </summary>
    Shared Function GetNonPaymentTillinvoices(ByVal ShopID As Integer, Optional ByVal POSCode As String = "", Optional ByVal SaleID As String = "", Optional ByVal FromDate As Date = Nothing, Optional ByVal ToDate As Date = Nothing) As DataTable

        Dim objDAPurc As SqlDataAdapter = Nothing
        Try
            ' Apart from the IsScanned condition, this SQL text matches SearchInvoices in its
            ' select list, joins, date range, optional filters, grouping and ordering. Any change
            ' to columns or joins must be made in both, or the two results will no longer share a
            ' layout.
            Dim strSql As String = ""
            ' isnull(IsScanned, 0) = 'False' treats a null flag as not scanned. SQL Server
            ' converts 'False' to bit 0, so only rows with 0 or null pass.
            strSql = "Select * from ( " _
            & "SELECT   " _
            & " tblSalesNPTill.sale_id AS [Invoice #], " _
            & "tblSalesNPTill.shop_id, " _
            & "tblMemberInfo.member_id AS [Customer ID], " _
            & "RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), " _
            & "tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer Code], " _
            & "tblMemberInfo.member_name AS [Customer Name], " _
            & "tblDefShopEmployees.shop_employee_id AS [Sale Person ID], " _
            & "tblDefShopEmployees.field_Code AS [Sale Person Code], " _
            & "tblDefShopEmployees.field_name AS [Sale Person Name], " _
            & "tblSalesNPTill.sale_date AS [Sale Date], " _
            & "tblSalesNPTill.invoice_no AS [Invoice No], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.GT_amount, " & gintAmountRound & " )) AS [Gross Total], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Mark_Discount, " & gintAmountRound & " )) AS [Marketing Discount Total], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.adjustment_amount, " & gintAmountRound & " )) AS [Adjustment Total], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.NT_amount, " & gintAmountRound & " )) AS [Net Total], " _
            & "tblSalesNPTill.adjustment_comments AS Comments, " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.cust_cash, " & gintAmountRound & " )) AS [Customer Cash], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.cust_bal, " & gintAmountRound & " )) AS [Customer Balance], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.isCreditSale, " & gintAmountRound & " )) AS [Is Credit Sale], " _
            & "tblSalesNPTill.isMixSale AS [Is Mix Sale], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Cash_amt, " & gintAmountRound & " )) AS [Cash Amount], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Card_amt, " & gintAmountRound & " )) AS [Card Amount], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.vat, " & gintAmountRound & " )) AS VAT, " _
            & "tblSalesNPTill.credit_card_id AS [Credit Card ID], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItemsNPTill.CustomerDiscount), " & gintAmountRound & " )) AS [Customer Discount], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItemsNPTill.MarketingDiscount), " & gintAmountRound & " )) AS [Marketing Discount], " _
            & "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItemsNPTill.Adjustment),  " & gintAmountRound & ")) AS Adjustment, " _
            & "tblMemberInfo.Shop_ID as [Customer Shop ID], " _
            & "tblSalesNPTill.invoice_Type AS [Invoice Type]," _
            & " CONVERT(numeric(18, " & gintQtyRound & "), ROUND(SUM(tblSalesLineItemsNPTill.qty), " & gintQtyRound & ")) AS Qty , 'Delete' as [Delete], tblSalesNPTill.IsScanned, tblSalesNPTill.pos_code as [Pos Code]  " _
            & " FROM         tblSalesNPTill LEFT OUTER JOIN " _
            & "tblDefShops INNER JOIN " _
            & "tblDefMemberTypes INNER JOIN " _
             & "tblMemberInfo ON tblDefMemberTypes.member_type_id = tblMemberInfo.member_type_id ON tblDefShops.shop_id = tblMemberInfo.shop_id ON " _
             & "tblSalesNPTill.member_id = tblMemberInfo.member_id AND tblSalesNPTill.memberShopID = tblMemberInfo.shop_id LEFT OUTER JOIN " _
            & "tblDefShopEmployees ON tblSalesNPTill.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN " _
            & " " & vbTab & "(SELECT     sale_id, shop_id, mem_discount_amount * qty AS CustomerDiscount, qty, product_adj_Discount AS Adjustment,  " _
            & "product_mkt_Discount * qty AS MarketingDiscount, pro_vat * qty AS VAT FROM tblSalesLineItemsNPTill AS tblSalesLineItemsNPTill_1 WHERE      (shop_id = '" & ShopID & "')) AS tblSalesLineItemsNPTill  " _
            & " ON tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND  tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id LEFT OUTER JOIN " _
            & "tblDefCreditCards ON tblSalesNPTill.credit_card_id = tblDefCreditCards.credit_card_id " _
            & " WHERE    tblSalesNPTill.shop_id = @ShopID and sale_date >= '" & Format(FromDate.Date, "yyyyMMdd") & "' and sale_date < '" & Format(ToDate.Date.AddDays(1), "yyyyMMdd") & "'   " _
            & IIf(POSCode.Trim = "", "", _
            " and pos_code = '" & Replace(POSCode, "'", "''") & "'") _
            & IIf(SaleID.Trim = "", "", " and tblSalesNPTill.Sale_ID = '" & Replace(SaleID, "'", "''") & "'") _
            & " and isnull(tblSalesNPTill.IsScanned, 0) = 'False' " _
            & " Group BY tblSalesNPTill.sale_id, tblSalesNPTill.shop_id, tblMemberInfo.member_id, tblMemberInfo.member_no, tblMemberInfo.member_name, " _
            & "tblDefShopEmployees.shop_employee_id , tblDefShopEmployees.field_Code , tblDefShopEmployees.field_name , tblSalesNPTill.sale_date , " _
            & "tblSalesNPTill.invoice_no , tblSalesNPTill.GT_amount , tblSalesNPTill.Mark_Discount , tblSalesNPTill.adjustment_amount , tblSalesNPTill.NT_amount ," _
            & " tblSalesNPTill.adjustment_comments , tblSalesNPTill.cust_cash , tblSalesNPTill.cust_bal , tblSalesNPTill.isCreditSale , " _
            & "tblSalesNPTill.isMixSale , tblSalesNPTill.Cash_amt , tblSalesNPTill.Card_amt , tblSalesNPTill.vat, " _
            & "tblSalesNPTill.credit_card_id, RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), " _
            & "tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2), tblMemberInfo.shop_id  , " _
            & "tblSalesNPTill.invoice_Type, IsScanned, tblSalesNPTill.pos_code " _
            & ") as tblSalesMaster" _
            & " ORDER BY [Invoice #] desc"

            ' The table gets the same name as the result of SearchInvoices, so code that reads one
            ' can read the other. IsScanned is still selected, although every row here has it at 0
            ' or null.
            Dim ds As New DataTable("SaleSearchInfo")
            objDAPurc = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            ' ShopID goes in as a typed Int parameter. POSCode and SaleID are placed in the text
            ' with each apostrophe doubled, so a value that contains one is still matched
            ' literally.
            objDAPurc.SelectCommand.Parameters.Add(SQLHelper.CreateParameter("@ShopID", SqlDbType.Int, ShopID))
            ' A shop whose invoices in the range are all scanned yields a table that has the
            ' columns but no rows.
            objDAPurc.Fill(ds)
            Return ds
        Catch exp As SqlException
            Throw exp
        Catch ex As Exception
            Throw ex
        Finally
            objDAPurc = Nothing
        End Try
    End Function


#End Region

#End Region

End Class
