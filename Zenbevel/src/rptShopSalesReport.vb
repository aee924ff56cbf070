Imports System.Data.SqlClient

''' <summary>
''' C-11 shop sales report, opened from the welcome screen's shop sales panel: the items each chosen
''' shop sold between the two dates (whole days), with the quantity, the retail value, the
''' discounts (product, member and invoice discounts less the adjustment, as the day wise sales
''' report counts them) and the net sales; returns are sale lines of negative quantity and so come
''' off. The product criteria narrow the items (their conditions start with AND when no line item is
''' chosen, and name the item's current price, tblDefProductPrice with no end date).
''' </summary>
Public Class rptShopSalesReport

    ''' <summary>
    ''' Both dates start on the server's current day, so the first run covers a single day.
    ''' </summary>
    Private Sub rptShopSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lstShopInfo.ConfigureControl()
            ctrlProductSelection.ConfigureControl()
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            dtpToDate.Value = dtpFromDate.Value
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Function IsValidate() As Boolean
        ' At least one shop is needed, since the query matches shops only through @ShopIDs.
        If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
            ShowValidationMessage(GetMessageString("gMsgValueRequired"))
            lstShopInfo.ListItem.Focus()
            Return False
        End If
        ' Only the dates are compared, so the times on the pickers do not matter.
        If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
            ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
            dtpFromDate.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub ShowResult()
        ' A Nothing criteria string becomes empty. Trimming it lets the StartsWith("AND") test in
        ' the query see a leading AND.
        Dim strWhere As String = IIf(ctrlProductSelection.WhereString Is Nothing, "", ctrlProductSelection.WhereString).ToString.Trim
        ' Shops are matched by wrapping both the shop ID and the list in commas. With "3,12", the
        ' list becomes ",3,12,", so shop 12 matches and shop 1 does not. Discount example: qty 2,
        ' product discount 5, member discount 1, invoice share 3 and adjustment 1 give 10 + 2 + 3
        ' - 1 = 14. With a retail value of 2 × 100 = 200, Net Sales is 186. The outer query adds
        ' Net Sales to each grouped row.
        Dim strSQL As String = "SELECT Sales.*, Sales.[Retail Value] - Sales.Discount AS [Net Sales] FROM (" & _
            "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop, tblDefProducts.Product_number AS [Product Code], " & _
            "tblDefProducts.item_name AS [Product Name], tblDefSizes.field_code AS Size, tblDefCombinitions.field_name AS Colour, " & _
            "SUM(tblSalesLineItems.qty) AS [Sale Qty], SUM(tblSalesLineItems.qty * tblSalesLineItems.Unit_price) AS [Retail Value], " & _
            "SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) " & _
            "+ SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)) - SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS Discount " & _
            "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
            "INNER JOIN tblDefShops ON tblSales.shop_id = tblDefShops.shop_id " & _
            "INNER JOIN tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID " & _
            "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
            "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
            "INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
            "LEFT OUTER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id AND tblDefProductPrice.end_date IS NULL " & _
            "WHERE tblSales.sale_date >= @FromDate AND tblSales.sale_date < @ToDate " & _
            "AND CHARINDEX(',' + CONVERT(varchar(20), tblSales.shop_id) + ',', ',' + @ShopIDs + ',') > 0 " & _
            IIf(strWhere = "", "", IIf(strWhere.ToUpper.StartsWith("AND"), "", "AND ").ToString & strWhere & " ").ToString & _
            "GROUP BY tblDefShops.shop_code, tblDefShops.shop_name, tblDefProducts.Product_number, tblDefProducts.item_name, tblDefSizes.field_code, tblDefCombinitions.field_name" & _
            ") Sales ORDER BY Sales.Shop, Sales.[Product Code], Sales.Size, Sales.Colour"
        Dim arrParams() As SqlParameter = { _
            New SqlParameter("@FromDate", dtpFromDate.Value.Date), _
            New SqlParameter("@ToDate", dtpToDate.Value.Date.AddDays(1)), _
            New SqlParameter("@ShopIDs", lstShopInfo.SelectedIDs)}
        Dim dtReport As New DataTable
        Using drReport As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, arrParams)
            dtReport.Load(drReport)
        End Using
        grdAllRecords.DataSource = dtReport
        ' RetrieveStructure rebuilds the columns from the new table. The totals below find those
        ' columns by the SQL aliases, so renaming an alias breaks the lookup.
        grdAllRecords.RetrieveStructure()
        For Each strKey As String In New String() {"Sale Qty", "Retail Value", "Discount", "Net Sales"}
            grdAllRecords.RootTable.Columns(strKey).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        Next
        grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        ' An empty result is still bound, which clears the earlier rows, and the message follows.
        If dtReport.Rows.Count = 0 Then ShowValidationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate() Then ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
