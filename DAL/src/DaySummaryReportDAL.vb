' Builds a per-product activity summary for one shop over a date range. DisplaySearch loads the
' shop's product items at their open price, appends fifteen Double columns, then runs four
' independent aggregate queries: stock received, stock dispatched, sales with returns, and
' production transfers. Each query returns at most one row per Product_Item_ID. DisplaySearch
' copies the matching row's values into each product row, writing zero where an item has no
' activity, and then derives the net sales figures. All methods share only SQLHelper.CON_STR, and
' every caught exception is rethrown to the caller.
Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility
Public Class DaySummaryReportDAL

#Region "Validate Methods"

    Public Function IsValidateForDelete(ByVal objProduct As Product) As Boolean
        Try
            Dim strSql As String
            strSql = ""
            Using objSQLDR = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, Nothing)
                If objSQLDR.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblProductionInventory)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Add Method"

    Public Function Add(ByVal objPhysicalInventoryChecks As PhysicalInventoryChecks) As Boolean
    End Function

#End Region

#Region "Update  Method"

    Public Function Update(ByVal objSize As Size) As Boolean
    End Function

#End Region

#Region "Delete Method"

    Public Function Deleted(ByVal objPhysicalInventoryChecks As PhysicalInventoryChecks) As Boolean
    End Function

#End Region

#Region "Get All Methods"

    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Try
            Dim strSQL As String
            strSQL = ""

        Catch ex As Exception

        End Try
    End Function

    Public Function FillSearchCriteria(ByVal intShopId As Integer) As DataTable
        Dim da As SqlDataAdapter

        Try
            Dim dt As New DataTable
            Dim strSQL As String = ""

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per product item held in the shop's inventory, each with stock, sales and
    ''' production totals for the range. The helper queries match these rows by Product_Item_ID, so
    ''' the product query must select that column.
    ''' </summary>
    Public Function DisplaySearch(ByVal intShopId As Integer, ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As DataTable
        Dim da As SqlDataAdapter
        Dim dr As DataRow

        Try

            Dim colNetStockInQty, colNetStockInAmt, colNetStockOutQty, colNetStockOutAmt As DataColumn
            Dim colSaleQty, colSaleAmt, colReturnQty, colReturnAmt, colDisount, colNetSalesQty, colNetSalesAmt, colProdInQty, colProdInAmt, colProdOutQty, colProdOutAmt As DataColumn
            Dim dtProductionInOut, dtSalesAndSalesReturn, dtStockOut, dtStockIn, dtSearchResult As DataTable
            Dim dvFilter As DataView

            ' The four activity tables created here are only placeholders; each is replaced by the
            ' table its Get method returns further down.
            dtSearchResult = New DataTable("SearchResult")
            dtStockIn = New DataTable("StockIn")
            dtStockOut = New DataTable("StockOut")
            dtSalesAndSalesReturn = New DataTable("SalesAndReturn")
            dtProductionInOut = New DataTable("ProductionInOut")

            ' These names are the keys the merge loop writes to. Every added column starts as
            ' DBNull on each row until the loop sets it.
            colNetStockInQty = New DataColumn("StockInQty", GetType(System.Double))
            colNetStockInAmt = New DataColumn("StockInAmt", GetType(System.Double))
            colNetStockOutQty = New DataColumn("StockOutQty", GetType(System.Double))
            colNetStockOutAmt = New DataColumn("StockOutAmt", GetType(System.Double))
            colSaleQty = New DataColumn("SaleQty", GetType(System.Double))
            colSaleAmt = New DataColumn("SaleAmt", GetType(System.Double))
            colReturnQty = New DataColumn("ReturnQty", GetType(System.Double))
            colReturnAmt = New DataColumn("ReturnAmt", GetType(System.Double))
            colDisount = New DataColumn("Discount", GetType(System.Double))
            colProdInQty = New DataColumn("ProdInQty", GetType(System.Double))
            colProdInAmt = New DataColumn("ProdInAmt", GetType(System.Double))
            colProdOutQty = New DataColumn("ProdOutQty", GetType(System.Double))
            colProdOutAmt = New DataColumn("ProdOutAmt", GetType(System.Double))
            colNetSalesQty = New DataColumn("NetSales", GetType(System.Double))
            colNetSalesAmt = New DataColumn("NetSalesAmt", GetType(System.Double))
            Dim strSQL As String
            ' The configuration flag only changes how ProductCode is built. With the flag on it is
            ' the bare product number; otherwise it joins number, size code and combination code,
            ' e.g. "P100" + "-" + "M" + "-" + "RD" gives "P100-M-RD".
            If CBool(GetSystemConfigurationValue("product_code_only")) = True Then
                ' quantity and Amount are always zero, because the SUM multiplies by 0. Only rows
                ' whose shop_id matches and whose price has no end_date survive the WHERE, so
                ' products outside the shop's inventory drop out despite the RIGHT OUTER JOIN. The
                ' GROUP BY collapses repeated inventory rows for one item and price into a single
                ' row.
                strSQL = "SELECT tblProductItem.Product_Item_ID ,tblDefProducts.Product_number ,tblDefProducts.Product_number  AS ProductCode, " & _
                        "tblDefProducts.item_name AS [Product Name], " & _
                        "tblDefSizes.field_name AS [Size], " & _
                        "tblDefCombinitions.field_name AS [Combination], " & _
                        "0 as quantity , SUM(0* tblDefProductPrice.product_price) AS Amount, tblDefProductPrice.product_price " & _
                        "FROM tblShopProductInventory INNER JOIN tblDefCombinitions INNER JOIN " & _
                        "tblDefSizes INNER JOIN tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " & _
                        "tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                        "tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                        "tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN " & _
                        "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  WHERE  (tblShopProductInventory.shop_id In( " & _
                        " @ShopId) " & _
                        ") AND (tblDefProductPrice.end_date IS NULL) " & _
                        " GROUP BY tblProductItem.Product_Item_ID, tblDefProducts.Product_number, " & _
                        " tblDefProducts.item_name, " & _
                        "     tblDefSizes.field_name, tblDefCombinitions.field_name, tblDefProductPrice.product_price, tblDefCombinitions.field_code "
            Else
                ' This branch has the same joins and filters as the one above; the composite
                ' ProductCode expression is repeated in the GROUP BY so SQL Server accepts it as a
                ' selected column.
                strSQL = "SELECT tblProductItem.Product_Item_ID,tblDefProducts.Product_number ,tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
                        " tblDefProducts.item_name AS [Product Name], " & _
                        "tblDefSizes.field_name AS [Size], " & _
                        "tblDefCombinitions.field_name AS [Combination], " & _
                        "0 As quantity ,  SUM(0 * tblDefProductPrice.product_price) AS Amount,tblDefProductPrice.product_price " & _
                        " FROM tblShopProductInventory INNER JOIN tblDefCombinitions INNER JOIN " & _
                        "tblDefSizes INNER JOIN tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " & _
                        "tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
                        "tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                        "tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN " & _
                        "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  WHERE (tblShopProductInventory.shop_id In( " & _
                        " @ShopId) " & _
                        ") AND (tblDefProductPrice.end_date IS NULL) " & _
                        "  GROUP BY tblProductItem.Product_Item_ID, tblDefProducts.Product_number, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code, tblDefProducts.item_name, " & _
                        "     tblDefSizes.field_name, tblDefCombinitions.field_name, tblDefProductPrice.product_price, tblDefCombinitions.field_code "
            End If

            ' The shop id goes in as a parameter. The IN list therefore holds this single value.
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@ShopId", intShopId)
            da.Fill(dtSearchResult)
            ' The columns are added after Fill, so the SQL column set stays as the query returns
            ' it, and the extra columns follow it in this order.
            dtSearchResult.Columns.Add(colNetStockInQty)
            dtSearchResult.Columns.Add(colNetStockInAmt)
            dtSearchResult.Columns.Add(colNetStockOutQty)
            dtSearchResult.Columns.Add(colNetStockOutAmt)
            dtSearchResult.Columns.Add(colSaleQty)
            dtSearchResult.Columns.Add(colSaleAmt)
            dtSearchResult.Columns.Add(colReturnQty)
            dtSearchResult.Columns.Add(colReturnAmt)
            dtSearchResult.Columns.Add(colDisount)
            dtSearchResult.Columns.Add(colProdInQty)
            dtSearchResult.Columns.Add(colProdInAmt)
            dtSearchResult.Columns.Add(colProdOutQty)
            dtSearchResult.Columns.Add(colProdOutAmt)
            dtSearchResult.Columns.Add(colNetSalesQty)
            dtSearchResult.Columns.Add(colNetSalesAmt)

            ' The four queries are independent of each other and of the product list. Each gets
            ' the same shop and dates, so all totals cover the same range.
            dtStockIn = GetStockIn(intShopId, dtStartDate, dtEndDate)
            dtStockOut = GetStockOut(intShopId, dtStartDate, dtEndDate)
            dtSalesAndSalesReturn = GetSalesAndSalesReturn(intShopId, dtStartDate, dtEndDate)
            dtProductionInOut = GetProductionInAndOut(intShopId, dtStartDate, dtEndDate)

            ' The tables returned by the Get methods are created without names, so the names are
            ' set again here.
            dtStockIn.TableName = "StockIn"
            dtStockOut.TableName = "StockOut"
            dtSalesAndSalesReturn.TableName = "SalesAndReturn"
            dtProductionInOut.TableName = "ProductionInOut"


            ' For each product row, each activity table is filtered by the row's item id. Only the
            ' first match is read, which is enough because each activity query groups by
            ' Product_Item_ID.
            For Each dr In dtSearchResult.Rows
                ' The filter is a DataView row filter string, e.g. "Product_Item_ID = 42". The
                ' CInt keeps it a plain integer comparison.
                dvFilter = GetFilterDataFromDataTable(dtStockIn, "Product_Item_ID = " & CInt(dr("Product_Item_ID")), "")
                Dim dtTemp As New DataTable("TempTable")
                dtTemp = dvFilter.ToTable()
                ' No matching row means the item had no received stock in the range. Zero is
                ' written so the column is not left DBNull.
                If dtTemp.Rows.Count > 0 Then
                    dr("StockInQty") = dtTemp.Rows(0)("StockInQty")
                    dr("StockInAmt") = dtTemp.Rows(0)("TotalAmount")
                Else
                    dr("StockInQty") = 0
                    dr("StockInAmt") = 0
                End If

                dvFilter = Nothing
                ' The source column name STockOutqty matches the alias in GetStockOut. DataTable
                ' column lookup ignores case, so either spelling reaches it.
                dvFilter = GetFilterDataFromDataTable(dtStockOut, "Product_Item_ID = " & CInt(dr("Product_Item_ID")), "")
                dtTemp = dvFilter.ToTable()
                If dtTemp.Rows.Count > 0 Then
                    dr("StockOutQty") = dtTemp.Rows(0)("STockOutqty")
                    dr("StockOutAmt") = dtTemp.Rows(0)("TotalAmount")
                Else
                    dr("StockOutQty") = 0
                    dr("StockOutAmt") = 0
                End If
                dvFilter = Nothing
                ' Sales, returns and discount all come from one row of GetSalesAndSalesReturn, so
                ' they are set or zeroed together.
                dvFilter = GetFilterDataFromDataTable(dtSalesAndSalesReturn, "Product_Item_ID = " & CInt(dr("Product_Item_ID")), "")
                dtTemp = dvFilter.ToTable()
                If dtTemp.Rows.Count > 0 Then
                    ' TotalSalesQty and TotalSalesAmount are gross sales less returns, and
                    ' ReturnQty and ReturnAmount are negative; see GetSalesAndSalesReturn.
                    dr("SaleQty") = dtTemp.Rows(0)("TotalSalesQty")
                    dr("SaleAmt") = dtTemp.Rows(0)("TotalSalesAmount")
                    dr("ReturnQty") = dtTemp.Rows(0)("ReturnQty")
                    dr("ReturnAmt") = dtTemp.Rows(0)("ReturnAmount")
                    dr("Discount") = dtTemp.Rows(0)("Discount")
                Else
                    dr("SaleQty") = 0
                    dr("SaleAmt") = 0
                    dr("ReturnQty") = 0
                    dr("ReturnAmt") = 0
                    dr("Discount") = 0
                End If
                dvFilter = Nothing
                ' The production row supplies inbound (SI) and outbound (SO) figures separately,
                ' so all four values come from one lookup.
                dvFilter = GetFilterDataFromDataTable(dtProductionInOut, "Product_Item_ID = " & CInt(dr("Product_Item_ID")), "")
                dtTemp = dvFilter.ToTable()
                If dtTemp.Rows.Count > 0 Then
                    dr("ProdInQty") = dtTemp.Rows(0)("SIQty")
                    dr("ProdInAmt") = dtTemp.Rows(0)("SIAmt")
                    dr("ProdOutQty") = dtTemp.Rows(0)("SOQty")
                    dr("ProdOutAmt") = dtTemp.Rows(0)("SOAmt")
                Else
                    dr("ProdInQty") = 0
                    dr("ProdInAmt") = 0
                    dr("ProdOutQty") = 0
                    dr("ProdOutAmt") = 0
                End If
                ' ReturnQty is negative, so Math.Abs makes it a count to subtract. Example: lines
                ' of qty 5 and -2 give SaleQty 7 + (-2) = 5 and ReturnQty -2, so NetSales = 5 - 2
                ' = 3. The subtraction works on Object values through late binding.
                dr("NetSales") = dr("SaleQty") - Math.Abs(dr("ReturnQty"))
                ' Same pattern for amounts. At unit price 10 the lines above give SaleAmt 50 and
                ' ReturnAmt -20, so NetSalesAmt = 50 - 20 = 30.
                dr("NetSalesAmt") = dr("SaleAmt") - Math.Abs(dr("ReturnAmt"))

            Next

            ' AcceptChanges marks every filled row as unchanged, so the returned table reports no
            ' pending modifications to a caller.
            dtSearchResult.AcceptChanges()
            Return dtSearchResult
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Totals stock received into the shop from transfers (tblStrs) whose receive_status is
    ''' 'Received', one row per item.
    ''' </summary>
    Public Function GetStockIn(ByVal intShopId As Integer, ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As DataTable
        Try
            Dim strSQL As String

            ' CONVERT style 120 gives 'yyyy-MM-dd hh:mi:ss', and LEFT(...,10) keeps only the date.
            ' These strings sort in date order, so BETWEEN includes both whole end days. The
            ' amount uses the item's current open price rather than the price at receipt. The
            ' size, combination and product joins only require those records to exist.
            strSQL = "SELECT tblStrItems.Product_Item_ID, SUM(isnull(tblStrItems.receive_quantity,0)) AS StockInQty, SUM(isnull(tblStrItems.receive_quantity * tblDefProductPrice.product_price,0)) AS TotalAmount " & _
                          "FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " & _
                          "tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefSizes ON " & _
                          "tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProductPrice ON tblDefProductPrice.product_item_id = tblProductItem.product_item_id INNER JOIN tblDefCombinitions ON " & _
                          "tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
                          "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  WHERE  (tblStrs.receive_shop_id = @ShopId) AND (tblStrs.receive_status = 'Received') AND (LEFT(CONVERT(varchar, tblStrs.receive_date, 120), 10) between  @StartDate and @EndDate )  AND (tblDefProductPrice.end_date IS NULL)  GROUP BY tblStrItems.Product_Item_ID" & _
                          " ORDER BY  tblStrItems.Product_Item_ID"

            Dim dtStockIn As New DataTable
            Dim da As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@ShopId", intShopId)
            ' The dates go to SQL Server as yyyy-MM-dd strings and are compared by calendar day,
            ' like the sales and production filters.
            da.SelectCommand.Parameters.AddWithValue("@StartDate", Format(dtStartDate, "yyyy-MM-dd"))
            da.SelectCommand.Parameters.AddWithValue("@EndDate", Format(dtEndDate, "yyyy-MM-dd"))
            da.Fill(dtStockIn)
            Return dtStockIn
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Totals stock dispatched from the shop, net of quantities dispatched again by follow-on
    ''' transfers chained to the original one.
    ''' </summary>
    Public Function GetStockOut(ByVal intShopId As Integer, ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As DataTable
        Try
            Dim strSQL As String
            ' ChildStrs sums, per parent transfer and item, what was dispatched by transfers
            ' listed as next_str_id in tblStrChain. The LEFT JOIN with ISNULL treats no child as
            ' zero. Example: 10 dispatched and 4 re-dispatched by a child gives STockOutqty 6 and
            ' TotalAmount 6 × price.
            strSQL = "SELECT tblStrItems.Product_Item_ID, SUM(ISNULL(tblStrItems.dispatch_quantity, 0)) - SUM(ISNULL(ChildStrs.ChildStrQty, 0)) AS STockOutqty, SUM((IsNull(tblStrItems.dispatch_quantity, 0) - IsNull(ChildStrs.ChildStrQty, 0)) * isnull(tblDefProductPrice.Product_Price,0)) As TotalAmount " & _
                     "FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID " & _
                     "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id" & _
                     " INNER JOIN tblDefProductPrice ON tblDefProductPrice.product_item_id = tblProductitem.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                     "LEFT OUTER JOIN (SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " & _
                     "FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id " & _
                     "WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Updated') " & _
                     "GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND " & _
                     "tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID WHERE (tblStrs.dispatch_status = 'Dispatched' OR " & _
                     "tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_shop_id = @ShopId) " & _
                     " AND Convert(datetime, tblStrs.dispatch_date, 108) BETWEEN Convert(datetime, @StartDate,108) AND Convert(datetime, @EndDate,108) AND (tblDefProductPrice.end_date IS NULL) GROUP BY tblStrItems.Product_Item_ID " & _
                     "ORDER BY tblStrItems.Product_Item_ID"
            Dim dtSoreOut As New DataTable
            Dim da As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@ShopId", intShopId)
            ' Unlike the other queries, these strings include the time of day and are compared as
            ' full datetimes. The range is therefore bounded by the exact times carried in
            ' dtStartDate and dtEndDate.
            da.SelectCommand.Parameters.AddWithValue("@StartDate", Format(dtStartDate, "dd-MMM-yyyy hh:mm tt"))
            da.SelectCommand.Parameters.AddWithValue("@EndDate", Format(dtEndDate, "dd-MMM-yyyy hh:mm tt"))
            da.Fill(dtSoreOut)
            Return dtSoreOut
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Totals sales and returns per item for the shop's sales in the range, together with each
    ''' item's share of line-level and sale-level discounts.
    ''' </summary>
    Public Function GetSalesAndSalesReturn(ByVal intShopId As Integer, ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As DataTable
        Try
            Dim strSQL As String
            ' In the inner query, SalesQty is the absolute quantity and ReturnQty and ReturnAmount
            ' are set only for negative lines (NULL otherwise). The outer sums therefore give
            ' gross sales minus returns. Product and member discounts are multiplied by the signed
            ' quantity, so they go negative on return lines.
            strSQL = "SELECT test.Product_Item_ID, (SUM(test.salesqty)+SUM(isnull(test.returnqty,0))) AS TotalSalesQty, (SUM(test.salesamount)+SUM(isnull(test.returnamount,0))) AS TotalSalesAmount, isnull(SUM(test.returnqty),0) AS ReturnQty, isnull(SUM(test.returnamount),0) AS ReturnAmount, (sum(test.Discount)+sum(test.Mem_Discount)+sum(test.mark_discount)-sum(test.adjustment_amount)) as Discount " & _
                     " From (SELECT tblProductItem.Product_item_ID, abs(tblSalesLineItems.qty) AS SalesQty, " & _
                     "(tblSalesLineItems.Unit_price * abs(tblSalesLineItems.qty)) AS SalesAmount, " & _
                     "CASE WHEN tblsaleslineitems.qty < 0 THEN isnull(tblsaleslineitems.qty,0) END AS ReturnQty," & _
                     " CASE WHEN tblsaleslineitems.qty < 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.unit_price) END AS ReturnAmount, " & _
                     "isnull(tblsaleslineitems.product_discount_amount,0)* isnull(tblsaleslineitems.qty,0) as Discount, isnull(tblsaleslineitems.mem_discount_amount,0)* isnull(tblsaleslineitems.qty,0) as Mem_Discount, " & _
                    "(isnull(tblsales.Mark_Discount,0)* ((tblSalesLineItems.Unit_price * isnull(abs(tblSalesLineItems.qty),0))/(SELECT CASE WHEN SUM(unit_price * abs(qty))=0 THEN 1 ELSE SUM(unit_price * abs(qty)) END FROM tblsaleslineitems WHERE sale_id = tblsales.sale_id AND shop_id = tblsales.shop_id))) AS mark_discount, " & _
                    "(isnull(tblsales.adjustment_amount,0)* ((tblSalesLineItems.Unit_price * isnull(abs(tblSalesLineItems.qty),0))/(SELECT CASE WHEN SUM(unit_price * abs(qty))=0 THEN 1 ELSE SUM(unit_price * abs(qty)) END FROM tblsaleslineitems WHERE sale_id = tblsales.sale_id AND shop_id = tblsales.shop_id))) AS adjustment_amount, " & _
                    "tblSales.Sale_date FROM tblSalesLineItems INNER JOIN " & _
                    " tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND " & _
                    "tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN " & _
                    "tblProductItem ON tblSalesLineItems.product_item_id = tblProductItem.product_item_id  INNER JOIN tblDefCombinitions ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID WHERE (tblSales.shop_id = @ShopId) " & _
                    "AND LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN @StartDate AND " & _
                    " @EndDate )as test group by test.Product_Item_ID order by test.Product_Item_ID"

            Dim dtSalesAndSalesReturn As New DataTable
            Dim da As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@ShopId", intShopId)
            ' The same day-level string comparison as GetStockIn, applied to tblSales.sale_date.
            da.SelectCommand.Parameters.AddWithValue("@StartDate", Format(dtStartDate, "yyyy-MM-dd"))
            da.SelectCommand.Parameters.AddWithValue("@EndDate", Format(dtEndDate, "yyyy-MM-dd"))
            da.Fill(dtSalesAndSalesReturn)
            Return dtSalesAndSalesReturn

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Totals production transfers for the shop by the sign of transfer_quantity: positive counts
    ''' as stock in, negative as stock out.
    ''' </summary>
    Public Function GetProductionInAndOut(ByVal intShopId As Integer, ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As DataTable
        Try
            Dim strSQL As String
            ' Each inventory row fills either the StockIn or the StockOut pair and leaves the
            ' other NULL, which the outer isnull turns into zero. Example: +8 and -3 at price 5
            ' give SIQty 8, SIAmt 40, SOQty 3, SOAmt 15. A zero quantity adds nothing to either
            ' side. Amounts use the current open price.
            strSQL = "SELECT Production.Product_Item_ID, sum(isnull(Production.StockOut,0)) as SOQty, sum(isnull(Production.stockoutAmount,0)) as SOAmt, sum(isnull(Production.stockin,0)) as SIQty, sum(isnull(Production.stockinamount,0)) as SIAmt From " & _
                    " (select tblProductItem.Product_Item_ID, CASE WHEN tblProductionInventory.transfer_quantity < 0 THEN abs(isnull(tblProductionInventory.transfer_quantity,0)) END AS StockOut, CASE WHEN tblProductionInventory.transfer_quantity < 0 THEN abs(isnull(tblProductionInventory.transfer_quantity * tblDefProductPrice.product_price,0)) END AS StockOutAmount" & _
                    ", CASE WHEN tblProductionInventory.transfer_quantity > 0 THEN isnull(tblProductionInventory.transfer_quantity,0) END AS StockIn" & _
                    ", CASE WHEN tblProductionInventory.transfer_quantity > 0 THEN isnull(tblProductionInventory.transfer_quantity * tblDefProductPrice.product_price,0) END AS StockInAmount" & _
                    " FROM tblProductItem INNER JOIN tblProductionInventory" & _
                    " ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID" & _
                    " INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id" & _
                    " INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefCombinitions ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID" & _
                    " WHERE LEFT(CONVERT(varchar, tblProductionInventory.transaction_date, 120), 10) between @StartDate and @EndDate AND (tblProductionInventory.shop_id =@ShopId) " & _
                    " AND (tblDefProductPrice.end_date IS NULL) ) as Production GROUP BY Product_Item_ID ORDER BY Product_Item_ID"


            Dim dtProductionInOut As New DataTable
            Dim da As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' SqlClient binds parameters by name, so adding @ShopId last does not affect the
            ' query.
            da.SelectCommand.Parameters.AddWithValue("@StartDate", Format(dtStartDate, "yyyy-MM-dd"))
            da.SelectCommand.Parameters.AddWithValue("@EndDate", Format(dtEndDate, "yyyy-MM-dd"))
            da.SelectCommand.Parameters.AddWithValue("@ShopId", intShopId)
            da.Fill(dtProductionInOut)
            Return dtProductionInOut

        Catch ex As Exception
            Throw ex

        End Try
    End Function

#End Region

End Class
