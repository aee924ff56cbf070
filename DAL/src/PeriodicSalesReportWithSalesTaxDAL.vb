Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Builds and runs the SQL for the periodic sales report with sales tax: a product list for the
''' chosen line items, and per-sale figures for sales, returns, discounts and tax.
''' </summary>
Public Class PeriodicSalesReportWithSalesTaxDAL
    ''' <summary>
    ''' strSelectedLineItemIds is pasted into IN (...), so it must be a comma-separated list of ids;
    ''' an empty string leaves "IN ()", which SQL Server rejects. The inner joins keep only products
    ''' that have at least one product item and combination row, and DISTINCT collapses the repeats
    ''' those joins produce. Only products whose status is not 0 are listed, labelled "(number)
    ''' name".
    ''' </summary>
    Public Function GetProducts(ByVal strSelectedLineItemIds As String) As DataTable
        Dim dtProductInfo As DataTable
        Try
            Dim strSql As String
            Dim DAObject As SqlDataAdapter
            dtProductInfo = New DataTable
            strSql = "SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name AS [Product Name], " & _
                    " tblDefProducts.product_id AS [Product ID] " & _
                    " FROM tblDefProducts  " & _
                    "INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id   " & _
                     "INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.product_id  " & _
                    "INNER JOIN tblDefCombinitions ON tblProductItem.combinition_id = tblDefCombinitions.combinition_id  " & _
                    "WHERE (tblDefProducts.status <> 0) and (tblDefLineItems.line_item_id in (" + strSelectedLineItemIds + "))  " & _
                    "ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
            ' An adapter built from a connection string opens and closes its own connection during
            ' Fill.
            DAObject = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            DAObject.Fill(dtProductInfo)
            Return dtProductInfo
        Catch err As Exception
            Throw err
        End Try
    End Function
    ''' <summary>
    ''' Returns one row per sale, because grouping includes sale_id, so shop and date repeat across
    ''' a shop's sales. strShopIds goes into IN (...), and strStandardColors is appended after AND,
    ''' so it must be a complete SQL condition. Dates are compared as the first ten characters of
    ''' style 120, yyyy-mm-dd text, so both ends are whole days, inclusive, and the time of day is
    ''' ignored.
    ''' </summary>
    Public Function DisplayReport(ByVal strShopIds As String, ByVal strStandardColors As String, ByVal dtFromDate As Date, ByVal dtToDate As Date) As DataTable
        Dim dtReports As DataTable
        Dim DAObject As SqlDataAdapter
        Dim strSQL As String
        Try
            dtReports = New DataTable()
            ' Lines with a positive qty count as sales and lines with a negative qty as returns,
            ' while the Net columns take all lines. A Sale or Return column is NULL for a sale
            ' with no line of that sign, because its CASE has no ELSE. Product and membership
            ' discounts are per-unit amounts times qty, and market and adjustment discounts are
            ' summed as stored. Total Tax is the shop's STPercentage plus its ITPercentage.
            strSQL = " SELECT  tblDefShops.shop_name AS [Shop], " & _
                     "tblSales.sale_date As [Sale Date], " & _
                    "SUM(CASE WHEN tblSalesLineItems.qty > 0 THEN tblSalesLineItems.qty END) AS [Sale Qty],  " & _
                     "SUM(CASE WHEN tblSalesLineItems.qty > 0 THEN tblSalesLineItems.qty * tblSalesLineItems.Unit_price END) AS [Sale Value],  " & _
                    "SUM(CASE WHEN tblSalesLineItems.qty < 0 THEN tblSalesLineItems.qty END) AS [Return Qty],  " & _
                    "SUM(CASE WHEN tblSalesLineItems.qty < 0 THEN tblSalesLineItems.qty * tblSalesLineItems.Unit_price END) AS [Return Value],  " & _
                    "SUM(tblSalesLineItems.qty) AS NetSaleQty, SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price)" & _
                     "AS [Net Sale Value], " & _
                     "Sum(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Product Discount], " & _
                    "Sum(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Membership Discount],  " & _
                    "Sum(  ISNULL( tblSalesLineItems.product_mkt_Discount, 0)) " & _
                     " AS [Market Discount] ,tblSales.sale_id,  " & _
                    "Sum( ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS [Adjustment Discount],  tblDefShops.STPercentage AS [Sales Tax], tblDefShops.ITPercentage " & _
                     " [Income Tax], tblDefShops.STPercentage + tblDefShops.ITPercentage AS [Total Tax] " & _
                     "FROM    tblSales INNER JOIN " & _
                    " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id INNER JOIN      " & _
                    "    tblProductItem ON tblProductItem.Product_Item_ID = tblSalesLineItems.Product_Item_ID INNER JOIN " & _
                     "        tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN  " & _
                       "       tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN" & _
                     "        tblDefCombinitions ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID INNER JOIN" & _
     "        tblDefLineItems ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id AND tblDefLineItems.line_item_id = tblDefSizes.line_item_id INNER JOIN" & _
     "        tblDefShops ON tblDefShops.shop_id = tblSales.shop_id AND tblDefShops.shop_id = tblSalesLineItems.shop_id inner join " & _
     "tblDefProductPrice on tblProductItem.Product_Item_ID = tblDefProductPrice.Product_Item_ID  " & _
      "WHERE (tblSalesLineItems.shop_id IN (" + strShopIds + ")) AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) " & _
       "BETWEEN '" + Format(dtFromDate, "yyyy-MM-dd") + "' AND '" + Format(dtToDate, "yyyy-MM-dd") + "') and " + strStandardColors + "  " & _
     "GROUP BY tblDefShops.sort_order, tblDefShops.shop_name, tblSales.sale_id , tblSales.sale_date, tblDefShops.STPercentage , tblDefShops.ITPercentage  "


            DAObject = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            DAObject.Fill(dtReports)
            Return dtReports
        Catch err As Exception
            Throw err
        End Try
    End Function

End Class
