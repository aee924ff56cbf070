Imports Utility
''' <summary>
''' Supplies the data for a shop sales report: the shops a user may pick, the categories for chosen
''' line items, and a day-wise sales summary. GetShops and GetCategoriesByLineItems run the same
''' queries as the reconciliation layer. GetRecords is a general runner that fills a DataTable from
''' any SQL text it is given. GetDayWiseShopSalesReportData builds its aggregate query as text, runs
''' it through GetRecords and turns an empty result into an exception. The class keeps no fields, so
''' each call stands alone.
''' </summary>
Public Class ShopSalesReportDAL

    ''' <summary>
    ''' Uses the same rules as the reconciliation shop lookup. A replicated shop gets only itself, a
    ''' Regional_Office user with IsSelectedShop gets the shops of their security group, and
    ''' everyone else gets all shops. The result has the columns Shop and [Shop ID].
    ''' </summary>
    Public Function GetShops(ByVal objUserInfo As Model.SecurityUser) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            If objUserInfo.ShopInfo.IsReplicatedShop Then
                strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                    " FROM tblDefShops INNER JOIN tblDefShopGroups ON " & _
                    " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                    " WHERE tblDefShops.shop_ID = " & objUserInfo.ShopInfo.ShopID & _
                    "  ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            Else
                If objUserInfo.GroupInfo.GroupType = EnumGroupType.Head_Office Then
                    strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                    " FROM tblDefShops INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                    " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
                ElseIf objUserInfo.GroupInfo.GroupType = EnumGroupType.Regional_Office AndAlso objUserInfo.GroupInfo.IsSelectedShop = True Then
                    ' A Regional_Office user without IsSelectedShop falls through to the last
                    ' branch and sees every shop.
                    strSQL = "       SELECT     '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                     " FROM         tblDefShops INNER JOIN" & _
                     " tblDefShopGroups  ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN" & _
                     " tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id INNER JOIN" & _
                     " tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID" & _
                     "  WHERE     (tblSecurityGroup.GROUP_ID = (SELECT     TblSecurityUser.group_id" & _
                     " From TblSecurityUser" & _
                     "  WHERE      User_id = '" & objUserInfo.UserID & "')) ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name"
                Else
                    strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, " & _
                    " tblDefShops.shop_id [Shop ID] FROM tblDefShops INNER JOIN tblDefShopGroups ON " & _
                    " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id ORDER BY " & _
                    " tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
                End If
            End If
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("Shops")
            da.Fill(dt)
            Return dt
        Catch err As SqlClient.SqlException
            Throw err
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs the given SQL text as is, with no parameters, and returns the result in a table named
    ''' GetRecords. The caller supplies the complete statement.
    ''' </summary>
    Public Function GetRecords(ByVal strSQL As String) As DataTable
        Dim da As SqlClient.SqlDataAdapter

        Try
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("GetRecords")
            da.Fill(dt)
            Return dt
        Catch err As SqlClient.SqlException
            Throw err
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    Public Function GetCategoriesByLineItems(ByVal CategoryIDs As String) As DataTable
        Dim da As SqlClient.SqlDataAdapter

        Try
            Dim strSQL As String
            Dim lineItemIds() As String = CategoryIDs.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim paramNames(lineItemIds.Length - 1) As String
            For i As Integer = 0 To lineItemIds.Length - 1
                paramNames(i) = "@LineItemId" & i.ToString()
            Next
            strSQL = " SELECT     '(' + tblDefLineItems.product_code + ')   ' + tblDefCategory.field_name AS [Category Name], tblDefCategory.category_id as [Category ID]" & _
                     " FROM         tblDefCategory INNER JOIN" & _
                     "      tblDefLineItems ON tblDefCategory.line_item_id = tblDefLineItems.line_item_id" & _
                     " WHERE     (tblDefCategory.line_item_id IN  (" & String.Join(", ", paramNames) & ")) ORDER BY tblDefLineItems.sort_order, tblDefCategory.sort_order, tblDefCategory.field_name"
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            For i As Integer = 0 To lineItemIds.Length - 1
                da.SelectCommand.Parameters.Add(paramNames(i), SqlDbType.NVarChar, 4000).Value = lineItemIds(i).Trim()
            Next
            Dim dt As New DataTable(EnumHashTableKeyConstants.CategoriesKey.ToString)
            da.Fill(dt)
            Return dt
        Catch err As SqlClient.SqlException
            Throw err
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

#Region "Get Day Wise Sales Report"
    ''' <summary>
    ''' Returns one row per calendar day from fromDate to ToDate, both inclusive. Each row holds
    ''' quantity, sale value, cost, the discount breakdown, net sales, GP and GM. sale_date is
    ''' converted with style 120 and cut to 10 characters, giving a yyyy-MM-dd string. Because that
    ''' text sorts in date order, the range filter can compare strings, and grouping on it merges
    ''' all times within a day.
    ''' </summary>
    Public Function GetDayWiseShopSalesReportData(ByVal fromDate As Date, ByVal ToDate As Date, ByVal ShopIds As String, ByVal WhereString As String) As DataTable
        Try
            Dim dt As DataTable
            ' Discount is product×qty + member×qty + market − adjustment; Net Sales is qty×price −
            ' Discount; GM is Net Sales − qty×avg_Cost. GP is (qty×price − Discount − cost) / cost
            ' × 100, with a zero cost replaced by 1. For example, value 200, discount 20 and cost
            ' 150 give 30/150×100 = 20. An empty ShopIds leaves out the shop filter; otherwise the
            ' text, such as "1,4", is placed inside IN (...) as given.
            Dim StrSQL As String = " SELECT LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) AS [Sale Date], SUM(tblSalesLineItems.qty) AS [Net Sale Qty], " _
            & " SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) AS [Net Sale Value], SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) " _
            & " AS [Net Cost Value], (SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) " _
            & " * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " _
            & " + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) " _
            & " - SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost)) / (CASE WHEN SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) " _
            & " <> 0 THEN SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) ELSE 1 END) * 100 AS GP, " _
            & " SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Prod Discount], " _
            & " SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Member Discount], " _
            & " SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) AS [Market Discount], SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS [Adjustment Discount], " _
            & " SUM (IsNull(tblSalesLineItems.product_discount_amount, 0) * IsNull(tblSalesLineItems.Qty, 0)) " _
            & " + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) " _
            & " - SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS Discount, SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) " _
            & " - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " _
            & " + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) " _
            & " - SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0))) AS [Net Sales], SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) " _
            & " - (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " _
            & " + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) " _
            & " - SUM( ISNULL(tblSalesLineItems.product_adj_Discount, 0))) - SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) AS GM " _
            & " FROM    tblSales INNER JOIN " _
            & " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id  " _
            & " WHERE  (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) >= '" & Format(fromDate.Date, "yyyy-MM-dd") & "') and " _
            & " (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & Format(ToDate.Date, "yyyy-MM-dd") & "' )  " _
            & " " & IIf(ShopIds = "", "", "  AND tblSalesLineItems.shop_id IN (" & ShopIds & ") ") _
            & "  GROUP BY LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) "

            ' Copy hands back a separate table with the same schema and rows. No rows raises "No
            ' Record Found", so callers see the no-data case as that exception rather than as an
            ' empty table.
            dt = GetRecords(StrSQL).Copy()
            If dt.Rows.Count <= 0 Then
                Throw New Exception("No Record Found")
            End If

            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
