' Builds and runs one SQL query that returns the highest-numbered non-payment-till sale for a shop
' as a DataTable of at most one row, optionally narrowed to a POS code and a sale ID. The query
' joins the sale header to its member, shop, member type, employee and credit card. It also joins
' an aggregate of the sale's line items. Money and quantity columns are rounded to the digit
' counts held in gintAmountRound and gintQtyRound. The grouped rows are then wrapped so that
' TOP(1) and the ORDER BY can pick the newest sale.
Imports Model
Imports Utility
Imports System.Data.SqlClient
Imports SMSUtility
Partial Public Class NonPaymentTillDAL

#Region "Functions"

    ''' <summary>
    ''' A blank or whitespace-only POSCode or SaleID drops that filter. When nothing matches, the
    ''' result is an empty table named SaleSearchInfo rather than Nothing.
    ''' </summary>
    Public Shared Function Maxinvoice(ByVal ShopID As Integer, Optional ByVal POSCode As String = "", Optional ByVal SaleID As String = "") As System.Data.DataTable
        Dim da As SqlDataAdapter
        Try
            Dim Sql As String
            Sql = ""
            ' The rounding digit counts are joined into the SQL text, so CONVERT(numeric(18, n))
            ' and ROUND use the same n. Customer Code pads each part: ShopMembershipCode '7',
            ' member_no 42, percentage_code 5 and card_duplicate_no 1 give '007-000042-5-01'.
            ' Customer Discount, Marketing Discount, Adjustment and Qty are sums over the sale's
            ' line items. All other columns are single header values kept by the GROUP BY.
            Sql = "Select top(1) * from ( SELECT    tblSalesNPTill.sale_id AS [Invoice #], tblSalesNPTill.shop_id, tblMemberInfo.member_id AS [Customer ID], " & _
                                                "RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), " & _
                                                "tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer Code], tblMemberInfo.member_name AS [Customer Name], " & _
                                                "tblDefShopEmployees.shop_employee_id AS [Sale Person ID], tblDefShopEmployees.field_Code AS [Sale Person Code], tblDefShopEmployees.field_name AS [Sale Person Name], tblSalesNPTill.sale_date AS [Sale Date], " & _
                                                "tblSalesNPTill.invoice_no AS [Invoice No], CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.GT_amount, " & gintAmountRound & " )) AS [Gross Total], " & _
                                                "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Mark_Discount, " & gintAmountRound & " )) AS [Marketing Discount Total], " & _
                                                "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.adjustment_amount, " & gintAmountRound & " )) AS [Adjustment Total], " & _
                                               "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.NT_amount, " & gintAmountRound & " )) AS [Net Total], tblSalesNPTill.adjustment_comments AS Comments, " & _
                                               "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.cust_cash, " & gintAmountRound & " )) AS [Customer Cash], CONVERT(numeric(18, " & gintAmountRound & " ), " & _
                                                "ROUND(tblSalesNPTill.cust_bal, " & gintAmountRound & " )) AS [Customer Balance], CONVERT(numeric(18, " & gintAmountRound & " ), " & _
                                                "ROUND(tblSalesNPTill.isCreditSale, " & gintAmountRound & " )) AS [Is Credit Sale], tblSalesNPTill.isMixSale AS [Is Mix Sale], " & _
                                                "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Cash_amt, " & gintAmountRound & " )) AS [Cash Amount], " & _
                                                "CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.Card_amt, " & gintAmountRound & " )) AS [Card Amount], CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(tblSalesNPTill.vat, " & gintAmountRound & " )) AS VAT, " & _
                                                "tblSalesNPTill.credit_card_id AS [Credit Card ID], CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItemsNPTill.CustomerDiscount), " & _
                                                "" & gintAmountRound & " )) AS [Customer Discount], CONVERT(numeric(18, " & gintAmountRound & " ), ROUND(SUM(tblSalesLineItemsNPTill.MarketingDiscount), " & _
                                                "" & gintAmountRound & " )) AS [Marketing Discount], CONVERT(numeric(18, " & gintAmountRound & " ), " & _
                                                "ROUND(SUM(tblSalesLineItemsNPTill.Adjustment),  " & gintAmountRound & ")) AS Adjustment, " & _
                                                "tblMemberInfo.Shop_ID as [Customer Shop ID], tblSalesNPTill.invoice_Type AS [Invoice Type], CONVERT(numeric(18, " & gintQtyRound & "), ROUND(SUM(tblSalesLineItemsNPTill.qty), " & gintQtyRound & ")) AS Qty , " & _
                                                "'Delete' as [Delete], tblSalesNPTill.IsScanned, tblSalesNPTill.pos_code as Pos_Code  "
            ' The shop, member type and member inner joins bind first and are then left-joined to
            ' the sale on member_id and memberShopID. This way a sale with no matching member
            ' still returns, with null member columns. The line-item subquery is limited to the
            ' same shop and multiplies per-unit discounts by qty: mem_discount_amount 2.5 with qty
            ' 4 gives 10 for that line before summing. The POS and sale filters are appended only
            ' for non-blank inputs, and the GROUP BY repeats every non-aggregated expression,
            ' including the full customer-code formula.
            Sql = Sql & " FROM         tblSalesNPTill LEFT OUTER JOIN tblDefShops INNER JOIN tblDefMemberTypes INNER JOIN tblMemberInfo ON tblDefMemberTypes.member_type_id = tblMemberInfo.member_type_id " & _
                                                "ON tblDefShops.shop_id = tblMemberInfo.shop_id ON tblSalesNPTill.member_id = tblMemberInfo.member_id AND tblSalesNPTill.memberShopID = tblMemberInfo.shop_id LEFT OUTER JOIN tblDefShopEmployees " & _
                                               "ON tblSalesNPTill.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN " & _
                                                " " & vbTab & "(SELECT     sale_id, shop_id, mem_discount_amount * qty AS CustomerDiscount, qty, product_adj_Discount AS Adjustment,  product_mkt_Discount * qty AS MarketingDiscount, pro_vat * qty AS VAT FROM tblSalesLineItemsNPTill AS tblSalesLineItemsNPTill_1 WHERE      (shop_id = '" & ShopID & "')) AS tblSalesLineItemsNPTill  " & _
                                                " ON tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND  tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id LEFT OUTER JOIN tblDefCreditCards ON tblSalesNPTill.credit_card_id = tblDefCreditCards.credit_card_id " & _
                                                " WHERE  tblSalesNPTill.shop_id = @ShopID " & IIf(POSCode.Trim = "", "", " and pos_code = @POSCode") & IIf(SaleID.Trim = "", "", " and tblSalesNPTill.Sale_ID = @SaleID") & _
                                                " Group BY tblSalesNPTill.sale_id, tblSalesNPTill.shop_id, tblMemberInfo.member_id, tblMemberInfo.member_no, " & _
                                                "tblMemberInfo.member_name, tblDefShopEmployees.shop_employee_id " & _
                                                ", tblDefShopEmployees.field_Code " & _
                                                ", tblDefShopEmployees.field_name " & _
                                                ", tblSalesNPTill.sale_date " & _
                                                ", tblSalesNPTill.invoice_no " & _
                                                ", tblSalesNPTill.GT_amount " & _
                                                ", tblSalesNPTill.Mark_Discount " & _
                                                ", tblSalesNPTill.adjustment_amount " & _
                                                ", tblSalesNPTill.NT_amount " & _
                                                ", tblSalesNPTill.adjustment_comments " & _
                                                ", tblSalesNPTill.cust_cash " & _
                                                ", tblSalesNPTill.cust_bal " & _
                                                ", tblSalesNPTill.isCreditSale " & _
                                                ", tblSalesNPTill.isMixSale " & _
                                                ", tblSalesNPTill.Cash_amt " & _
                                                ", tblSalesNPTill.Card_amt " & _
                                                ", tblSalesNPTill.vat" & _
                                                ", tblSalesNPTill.credit_card_id, RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + " & _
                                                "RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), " & _
                                                "tblMemberInfo.card_duplicate_no), 2), tblMemberInfo.shop_id  " & _
                                                ", tblSalesNPTill.invoice_Type, IsScanned, tblSalesNPTill.pos_code "

            ' Closing the derived table lets the outer TOP(1) and ORDER BY work on one finished
            ' row per sale.
            Sql = Sql & ") as tblSalesMaster"
            ' Sorting by sale_id descending makes TOP(1) return the highest sale ID among the
            ' filtered sales.
            Sql = Sql & " ORDER BY [Invoice #] desc"

            ' The adapter opens and closes its own connection during Fill, so no connection is
            ' held after the call.
            da = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
            ' @ShopID is always bound because the WHERE clause always references it.
            da.SelectCommand.Parameters.AddWithValue("@ShopID", ShopID)
            ' This test matches the IIf that appended the POS clause, so @POSCode is bound exactly
            ' when the SQL expects it.
            If POSCode.Trim <> "" Then
                da.SelectCommand.Parameters.AddWithValue("@POSCode", POSCode)
            End If
            ' This follows the same rule for @SaleID. Both checks trim first, so whitespace-only
            ' input skips the clause and the parameter together.
            If SaleID.Trim <> "" Then
                da.SelectCommand.Parameters.AddWithValue("@SaleID", SaleID)
            End If

            Dim dt As New DataTable("SaleSearchInfo")
            ' Fill loads at most one row because of TOP(1).
            da.Fill(dt)
            Return dt
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            ' This runs on both success and failure. It only drops the local reference, and the
            ' returned table does not depend on it.
            da = Nothing
        End Try
    End Function

#End Region

End Class
