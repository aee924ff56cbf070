''' <summary>
''' Supplies the data for a shop sales tax report. It returns a shop list chosen by numeric group
''' type and user ID, and a report grid in either a day-wise or an invoice-wise layout. GetShops
''' fills its table directly through a SqlDataAdapter, while DisplayReport passes its finished SQL
''' text to DALReports.GetDataTable. The strCriteria text given to DisplayReport becomes the entire
''' WHERE clause, so the caller owns all filtering. The class keeps no fields, so each call is
''' independent.
''' </summary>
Public Class ShopSalesTaxReportDAL
    ''' <summary>
    ''' Chooses the query from the group type alone, with no replicated-shop or IsSelectedShop
    ''' check. Regional_Office gets only the shops linked to the user's security group, while
    ''' Head_Office and any unmatched value get every shop. The ID column keeps its own name,
    ''' shop_id, rather than [Shop ID].
    ''' </summary>
    Public Function GetShops(ByVal intGroupType As Integer, ByVal intUserId As Integer) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String = ""
            ' intGroupType is compared with the enum members by value, so it must carry the same
            ' numeric codes as Utility.Utility.EnumGroupType.
            If intGroupType = Utility.Utility.EnumGroupType.Head_Office Then
                strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, " & _
                 " tblDefShops.shop_id  FROM tblDefShops " & _
                 " INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id " & _
                 " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            ElseIf intGroupType = Utility.Utility.EnumGroupType.Regional_Office Then
                ' The user ID is placed inside quotes and matched through a TblSecurityUser
                ' subquery, so a user with no row there gets an empty list.
                strSQL = "       SELECT     '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop, tblDefShops.shop_id" & _
                     " FROM         tblDefShops INNER JOIN" & _
                     "                      tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN " & _
                     "                     tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id INNER JOIN" & _
                     "                      tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID" & _
                     " WHERE     (tblSecurityGroup.GROUP_ID = " & _
                     "                         (SELECT     TblSecurityUser.group_id" & _
                     "                           From TblSecurityUser" & _
                     "                           WHERE      User_id = '" & intUserId & "')) ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name"
            Else
                strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id  " & _
                " FROM tblDefShops " & _
                " INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id " & _
                " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            End If

            Dim dt As New DataTable
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' strViewOption picks the layout by exact, case-sensitive text. "Day-wise" groups by shop and
    ''' the full sale_date value, so rows split on any time part it holds, and it fills Invoice with
    ''' a constant 1. "Invoice-wise" also groups by sale_id and uses compact column names such as
    ''' SalesQty. strCriteria follows "Where" directly, so it must be a complete condition over the
    ''' joined tables.
    ''' </summary>
    Public Function DisplayReport(ByVal strCriteria As String, ByVal strViewOption As String) As DataTable
        Try
            Dim dtReport As New DataTable
            Dim strSQL As String = ""
            If strViewOption = "Day-wise" Then
                ' Sales columns sum only lines with qty > 0, and return columns take ABS of lines
                ' with qty < 0, so a line of −2 at 50 adds 2 to Return Qty and 100 to Return
                ' Amount. Sales Qty and Sales Amount have no ELSE, so a group that holds only
                ' returns shows NULL there. Net Discount adds the adjustment discount, but Total
                ' Value subtracts it: qty×price − (product + member + market − adjustment). Every
                ' join is INNER, so a line counts only if its product item, product and line item
                ' rows all exist.
                strSQL = " SELECT     '[  ' + tblDefShops.shop_code + ' ] ' + tblDefShops.shop_name AS Shop, tblSales.sale_date AS [Sales Date], 1 as Invoice," & _
                         "                      SUM(CASE WHEN tblsaleslineitems.qty > 0 THEN isnull(tblsaleslineitems.qty, 0) END) AS [Sales Qty], " & _
                         "                      SUM(CASE WHEN tblsaleslineitems.qty > 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.unit_price) END) AS [Sales Amount], " & _
                         "                      SUM(CASE WHEN tblsaleslineitems.qty < 0 THEN ABS(isnull(tblsaleslineitems.qty, 0)) ELSE 0 END) AS [Return Qty], " & _
                         "                      SUM(CASE WHEN tblsaleslineitems.qty < 0 THEN ABS(tblsaleslineitems.qty * tblsaleslineitems.unit_price) ELSE 0 END) AS [Return Amount], " & _
                         "                      SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS Discount, " & _
                         "                      SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS [Member Discount], " & _
                         "                      SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) AS [Market Discount], SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)) " & _
                         "                      AS [Adjustment Discount], (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) )" & _
                         "                      + (SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))) + " & _
                         "                      SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) + SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS [Net Discount], SUM(isnull(tblsaleslineitems.qty, 0)) AS [Total Qty]," & _
                         "              SUM((tblsaleslineitems.qty * tblsaleslineitems.unit_price) )- ( (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) )" & _
                         "                      + (SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))) + " & _
                         "                      SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) AS [Total Value], " & _
                         "                      SUM(IsNull(tblSalesLineItems.pro_vat, 0) * IsNull(tblSalesLineItems.Qty, 0)) As [Sale Tax]" & _
                         "      FROM         tblSalesLineItems INNER JOIN " & _
                         "                          tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN " & _
                         "                         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id  INNER JOIN " & _
                         "          tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID  INNER JOIN " & _
                         "     tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  INNER JOIN " & _
                         "                    tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id" & vbCrLf & _
                         "Where  " & strCriteria & _
                         "     GROUP BY '[  ' + tblDefShops.shop_code + ' ] ' + tblDefShops.shop_name, tblSales.sale_date  "
            ElseIf strViewOption = "Invoice-wise" Then

                ' Uses the same measures as the day-wise layout, but each invoice is its own row.
                ' ReturnQty and ReturnAmount also lack ELSE 0 here, so an invoice with no returns
                ' shows NULL in them rather than 0.
                strSQL = " SELECT     '[  ' + tblDefShops.shop_code + ' ] ' + tblDefShops.shop_name AS Shop, tblSales.sale_date AS SalesDate, " & _
                      "                 tblSales.sale_id AS Invoice, SUM(CASE WHEN tblsaleslineitems.qty > 0 THEN isnull(tblsaleslineitems.qty, 0) END) AS SalesQty, " & _
                      "                      SUM(CASE WHEN tblsaleslineitems.qty > 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.unit_price) END) AS SalesAmount, " & _
                      "                      SUM(CASE WHEN tblsaleslineitems.qty < 0 THEN ABS(isnull(tblsaleslineitems.qty, 0)) END) AS ReturnQty, " & _
                      "                      SUM(CASE WHEN tblsaleslineitems.qty < 0 THEN ABS(tblsaleslineitems.qty * tblsaleslineitems.unit_price) END) AS ReturnAmount, " & _
                      "                      SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS Discount, " & _
                      "                      SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS Mem_Discount, " & _
                      "                      SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) AS mark_discount, SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)) " & _
                      "                      AS adjustment_amount, (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) )" & _
                      "                      + (SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))) + " & _
                      "                      SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) + SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS NetDisc,SUM(isnull(tblsaleslineitems.qty, 0)) AS TotalQty," & _
                      "              SUM((tblsaleslineitems.qty * tblsaleslineitems.unit_price) )- ( (SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) )" & _
                      "                      + (SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))) + " & _
                      "                      SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0))) AS TotalValue, " & _
                      "                      SUM(IsNull(tblSalesLineItems.pro_vat, 0) * IsNull(tblSalesLineItems.Qty, 0)) As SaleTax" & _
                      "      FROM         tblSalesLineItems INNER JOIN " & _
                      "                          tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN " & _
                      "                         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id  INNER JOIN " & _
                      "          tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID  INNER JOIN " & _
                      "     tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  INNER JOIN " & _
                      "                    tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id" & vbCrLf & _
                      "Where    " & strCriteria & _
                      "     GROUP BY '[  ' + tblDefShops.shop_code + ' ] ' + tblDefShops.shop_name, tblSales.sale_date, tblSales.sale_id    "
            End If
            ' The statement is passed with no parameters and CommandType.Text, so GetDataTable
            ' runs the text exactly as built above.
            Dim objDALReports As New DALReports
            dtReport = objDALReports.GetDataTable(strSQL, Nothing, CommandType.Text)
            Return dtReport
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
