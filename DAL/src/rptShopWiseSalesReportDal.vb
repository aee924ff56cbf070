Imports System.Text

Public Class rptShopWiseSalesReportDal

#Region "Select"
    ''' <summary>
    ''' Builds one T-SQL query that totals sales, returns and discounts per shop over a date range
    ''' and returns its result table. ShopIds is pasted verbatim inside IN(...), so it must already
    ''' be a comma-separated list valid in SQL. WhereString follows an AND, so it must be a
    ''' non-empty boolean condition.
    ''' </summary>
    Public Function GetRecords(ByVal fromDate As Date, ByVal ToDate As Date, ByVal ShopIds As String, ByVal WhereString As String) As DataTable
        Try
            Dim sb As New StringBuilder
            ' The outer query sums the per-line columns of the derived table per shop. Total
            ' Discount, Net Sale and Net Value are always NULL in this result.
            sb.AppendLine(" SELECT DISTINCT sales.shopname [Shop Name], isnull(SUM(sales.salesqty), 0) AS [Sales Qty], isnull(SUM(sales.salesamount), 0) AS [Sales Value], ")
            sb.AppendLine(" isnull(SUM(sales.returnqty), 0) AS [Return Qty], isnull(SUM(sales.returnamount), 0) AS [Return Value], SUM(sales.Discount) AS [Product Discount],  ")
            sb.AppendLine(" SUM(sales.Mem_Discount) AS [Member Discount], SUM(sales.mark_discount) AS [Market Discount], SUM(sales.adjustment_amount) AS [Adj Discount], Null as [Total Discount], ")
            sb.AppendLine(" null as [Net Sale], null as [Net Value] FROM         (SELECT     tblsales.sale_id, tblSales.shop_id, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS ShopName, ")
            ' A line with qty >= 0 counts as a sale and one with qty < 0 as a return. The other
            ' CASE yields NULL, which SUM ignores. For example, qty 3 at price 50 gives SalesQty 3
            ' and SalesAmount 150, while qty -2 gives ReturnQty -2 and ReturnAmount -100, so
            ' returns stay negative.
            sb.AppendLine("  CASE WHEN isnull(tblsaleslineitems.qty, 0) >= 0 THEN (isnull(tblsaleslineitems.qty, 0)) END AS SalesQty, ")
            sb.AppendLine(" CASE WHEN isnull(tblsaleslineitems.qty, 0) >= 0 THEN (tblSalesLineItems.Unit_price * isnull(abs(tblSalesLineItems.qty), 0)) ")
            sb.AppendLine(" END AS SalesAmount, CASE WHEN isnull(tblsaleslineitems.qty, 0) < 0 THEN (isnull(tblsaleslineitems.qty, 0)) END AS ReturnQty, ")
            sb.AppendLine(" CASE WHEN isnull(tblsaleslineitems.qty, 0) < 0 THEN (isnull(tblsaleslineitems.qty, 0) * tblsaleslineitems.unit_price) END AS ReturnAmount, ")
            ' Product and member discounts are per-unit amounts times qty, so they turn negative
            ' on returns. Market and adjustment discounts below are taken as stored.
            sb.AppendLine(" isnull(tblsaleslineitems.product_discount_amount, 0) * isnull(tblsaleslineitems.qty, 0) AS Discount, ")
            sb.AppendLine(" isnull(tblsaleslineitems.mem_discount_amount, 0) * isnull(tblsaleslineitems.qty, 0) AS Mem_Discount, ")
            sb.AppendLine(" (isnull(tblsaleslineitems.product_mkt_Discount, 0)) AS mark_discount, (isnull(tblsaleslineitems.product_adj_Discount, 0))")
            sb.AppendLine(" AS adjustment_amount, tblSales.Sale_date ")
            ' All joins are inner, so a sale line with no matching product, size, combination,
            ' price or shop row is left out of every total.
            sb.AppendLine(" FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN ")
            sb.AppendLine(" tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND ")
            sb.AppendLine(" tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN ")
            sb.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ON  ")
            sb.AppendLine(" tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
            sb.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN ")
            sb.AppendLine(" tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id ")
            sb.AppendLine(" Where  tblsales.shop_id IN(" + ShopIds + ")")
            ' Only the open price row is kept. Two open price rows for one item would count its
            ' sale line twice.
            sb.AppendLine(" AND tblDefProductPrice.End_date Is Null")
            sb.AppendLine(String.Format(" AND {0} ", WhereString))
            If sb.Length = 0 Then
                sb.AppendLine(" Order By tbldefshops.shop_name,tblsales.sale_Date, tblsales.sale_id")
            Else
                ' Both dates are compared as yyyy-MM-dd text, so time of day is ignored and both
                ' end days are included in full.
                sb.AppendLine(" And  LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & ToDate.Date.ToString("yyyy-MM-dd") & "' And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) >= '" _
                            & fromDate.Date.ToString("yyyy-MM-dd") & "'")
                ' Closes the derived table aliased Sales. Because shopname carries the shop code,
                ' shops with equal names still group apart.
                sb.AppendLine(" )Sales Group by shopname order by shopname ")
            End If
            Dim db As New ShopSalesReportDAL
            Return db.GetRecords(sb.ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
