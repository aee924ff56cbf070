Imports System.Data
Imports System.Data.SqlClient


''' <summary>
''' Builds the product-wise sales and profit margin query in Summary or Detail form, then returns
''' its result with two extra empty columns.
''' </summary>
Public Class ProductWiseSalesProfitMarginDAL


    ''' <summary>
    ''' strCondition is inserted after WHERE, so it may use columns of tblSales, tblSalesLineItems,
    ''' tblProductItem and tblDefProducts, plus tblDefSizes and tblDefCombinitions in Detail. Sales
    ''' and line items are joined on both sale_id and shop_id. strReportType must be exactly
    ''' "Summary" or "Detail"; any other value leaves strSql empty when it reaches GetDataTable.
    ''' </summary>
    Public Function DisplayReport(ByVal strCondition As String, ByVal strReportType As String) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String = ""
            If strReportType = "Summary" Then
                strSql = " SELECT tblDefProducts.Product_Code AS [Product Code] , tblDefProducts.item_name AS [Product Name], "

                ' When the configuration value reads TRUE in any letter case, quantities are shown
                ' in purchase packs. Each line's qty is divided by pur_con_factor, with NULL or 0
                ' treated as 1, and the sum is converted to three decimals: 24 units at a factor
                ' of 12 give 2.000.
                If Utility.Utility.GetSystemConfigurationValue("Show_Pack_In_Reports").ToUpper = "TRUE" Then
                    strSql = strSql & " convert(decimal(10,3),SUM(tblSalesLineItems.qty/case (isnull(pur_con_factor,0)) When 0  then 1  else pur_con_factor end)) AS [Net Sale Qty], "
                Else
                    strSql = strSql & "SUM(tblSalesLineItems.qty) AS [Net Sale Qty],"
                End If
                ' Summary groups per product. Discount adds the product and membership discounts,
                ' each a per-unit amount times qty, and the market discount, then subtracts the
                ' adjustment discount. Net Sales is Gross Sales minus Discount, and Gross Margin
                ' is Net Sales minus qty times avg_Cost. For example, gross 1000 with discounts 50
                ' + 20 + 10 − 5 = 75 gives net 925, and a cost of 600 gives a margin of 325.
                strSql = strSql & " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) AS [Gross Sales], " & _
                          " SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " & _
                         "+ SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " & _
                         "+ SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))" & _
                         " AS Discount, " & _
                         " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) - " & _
                         "(SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0)  " & _
                         " * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0)" & _
                         " * ISNULL(tblSalesLineItems.qty, 0))  " & _
                         " + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0))" & _
                         " - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) AS [Net Sales],  " & _
                         " SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) AS [Cost], " & _
                         " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0)  " & _
                         " * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) " & _
                         "* ISNULL(tblSalesLineItems.qty, 0))  " & _
                         " + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) " & _
                         "  - SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) AS [Gross Margin],  " & _
                         " tblDefProducts.Product_ID " & _
                         " FROM         tblSales INNER JOIN" & _
                         " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN" & _
                         " tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID Inner Join tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id" & _
                         " WHERE " + strCondition + " GROUP BY tblDefProducts.Product_Code , tblDefProducts.item_name,tblDefProducts.Product_ID  "
            ElseIf strReportType = "Detail" Then
                ' Detail groups per variant and sale_date: Product Code joins the product, size
                ' and combination codes with hyphens, so each size and combination of a product
                ' gets its own rows.
                strSql = "SELECT tblDefProducts.Product_Code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],    tblDefProducts.Item_Name AS [Product Name], tblSales.sale_date AS [Sale Date],  "
                If Utility.Utility.GetSystemConfigurationValue("Show_Pack_In_Reports").ToUpper = "TRUE" Then
                    strSql = strSql & " convert(decimal(10,3),SUM(tblSalesLineItems.qty/case (isnull(pur_con_factor,0)) When 0  then 1  else pur_con_factor end)) AS [Net Sale Qty], "
                Else
                    strSql = strSql & "SUM(tblSalesLineItems.qty) AS [Net Sale Qty],"
                End If
                ' Net Sale Value here is qty times unit price before any discount. GP is the
                ' margin as a percentage of cost: net 925 and cost 600 give 325 / 600 × 100 ≈
                ' 54.17. A cost of zero is replaced by 1, so a margin of 50 on zero cost gives
                ' 5000 rather than a division error. Discount, Net Sales and GM follow the Summary
                ' formulas.
                strSql = strSql & " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) AS [Net Sale Value],  " & _
                          " SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) AS [Net Cost Value], " & _
                          "  (SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) -  " & _
                          " (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) +  " & _
                          " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) + " & _
                          " SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) -  " & _
                          " SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) -  " & _
                          " SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost)) /  " & _
                          " (CASE WHEN SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) " & _
                          " <> 0 THEN  SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost)  " & _
                          " ELSE 1 END) * 100 AS GP,  " & _
                          " SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Prod Discount],  " & _
                          " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Member Discount], " & _
                          "SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) AS [Invoice Discount],  " & _
                          " SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS [Adjustment Discount],  " & _
                          " SUM (IsNull(tblSalesLineItems.product_discount_amount, 0) * IsNull(tblSalesLineItems.Qty, 0)) +  " & _
                          " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) +  " & _
                          " SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) -  " & _
                          " SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS Discount,  " & _
                          " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) -  " & _
                          " (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) + " & _
                          " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) +  " & _
                          " SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0))) AS [Net Sales],  " & _
                          " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) -  " & _
                          " (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) +  " & _
                          " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) +  " & _
                          " SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0))) -  " & _
                          " SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) AS GM " & _
                          " FROM    tblSales " & _
                          " INNER JOIN  tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id " & _
                          " AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                          " INNER JOIN tblProductItem ON tblSalesLineItems.Product_Item_Id = tblProductItem.Product_Item_Id " & _
                          " INNER JOIN tblDefSizes ON tblProductItem.Size_Id = tblDefSizes.Size_Id " & _
                          " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_Id = tblDefCombinitions.Combinition_Id " & _
                          " INNER JOIN tblDefProducts ON tblProductItem.Product_id = tblDefProducts.Product_Id " & _
                          "  WHERE " + strCondition + " GROUP BY tblDefProducts.Product_Code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code, tblDefProducts.Item_Name, " & _
                          " tblSales.sale_date"

            End If
            Dim dtReports As New DataTable
            ' The finished query runs through DALReports.GetDataTable as plain text with no
            ' parameters.
            Dim objDAL As New DALReports
            dtReports = objDAL.GetDataTable(strSql, Nothing, CommandType.Text)
            ' Profit % is added empty and moved to Count − 2, which puts it just before the
            ' query's last column: Product_ID for Summary, GM for Detail. % Share is then appended
            ' last. This method writes no values into either column.
            dtReports.Columns.Add(New DataColumn("Profit %", GetType(Double)))
            dtReports.Columns("Profit %").SetOrdinal(dtReports.Columns.Count - 2)
            dtReports.Columns.Add(New DataColumn("% Share", GetType(Double)))
            Return dtReports
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
End Class
