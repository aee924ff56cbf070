Imports Utility
Imports System.Data.SqlClient
Imports Model

Partial Public Class NonPaymentTillDAL
#Region " Methods "
    ''' <summary>
    ''' Returns one row per non-payment till invoice for a shop and POS code, with header amounts
    ''' and sums of its line items, listed in ascending invoice order. The header table is
    ''' left-joined to members, employees, line items and credit cards, so an invoice lacking any of
    ''' them still appears with NULL in those columns. The whole query is built as text and run with
    ''' no parameters. ShopID is an Integer, and POSCode has single quotes doubled, so a code like
    ''' O'B becomes O''B inside the literal.
    ''' </summary>
    Public Overloads Shared Function GetAll(ByVal intShopID As Integer, ByVal POSCode As String, Optional ByVal ViewableInvoiceCount As Long = 0) As DataTable
        Dim objda As SqlDataAdapter
        ' Customer Code pads each part: shop membership code '7' becomes '007', member_no 42
        ' becomes '000042', and card_duplicate_no 1 becomes '01', giving 007-000042-<percentage
        ' code>-01. When no member row joins, the whole code is NULL under the default
        ' concatenation setting, while Customer Name falls back to the sale's cust_name. Every
        ' amount is rounded and cast to gintAmountRound decimals, so with 2 a stored 12.346 shows
        ' as 12.35. Qty uses gintQtyRound instead.
        Try
            ' When ViewableInvoiceCount is above zero, the inner query keeps only that many
            ' invoices, the highest sale ids, through its ORDER BY desc. The outer query then
            ' lists them ascending. SQL Server allows ORDER BY in a derived table only together
            ' with TOP, so both are added or neither is. With 0, every invoice for the shop and
            ' terminal is returned.
            Dim strSQL As String = "Select * from " & _
                            "( SELECT    " & IIf(ViewableInvoiceCount > 0, "TOP " & ViewableInvoiceCount & "", "") & " tblSalesNPTill.sale_id AS [Invoice #]," & _
                            " tblSalesNPTill.shop_id, tblMemberInfo.member_id AS [Customer ID], RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6)," & _
                            " tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2)" & _
                            " AS [Customer Code], ISNULL(tblMemberInfo.member_name, tblSalesNPTill.cust_name) AS [Customer Name], tblDefShopEmployees.shop_employee_id AS" & _
                            " [Sale Person ID], tblDefShopEmployees.field_Code AS [Sale Person Code], tblDefShopEmployees.field_name AS [Sale Person Name]," & _
                            " tblSalesNPTill.sale_date AS [Sale Date], tblSalesNPTill.invoice_no AS [Invoice No], CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.GT_amount, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Gross Total], CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.Mark_Discount, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Marketing Discount Total], CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.adjustment_amount, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Adjustment Total], CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.NT_amount, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Net Total], tblSalesNPTill.adjustment_comments AS Comments, " & _
                            "CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.cust_cash, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Customer Cash], CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.cust_bal, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Customer Balance], CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.isCreditSale, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Is Credit Sale], tblSalesNPTill.isMixSale AS [Is Mix Sale], " & _
                            "CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.Cash_amt, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Cash Amount], CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.Card_amt, " & _
                            Utility.Utility.gintAmountRound & ")) AS [Card Amount], CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(tblSalesNPTill.vat, " & _
                            Utility.Utility.gintAmountRound & ")) AS VAT, tblSalesNPTill.credit_card_id AS [Credit Card ID], " & _
                            "CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(SUM(tblSalesLineItemsNPTill.CustomerDiscount), " & _
                            Utility.Utility.gintAmountRound & ")) AS [Customer Discount], " & _
                            "CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(SUM(tblSalesLineItemsNPTill.MarketingDiscount), " & _
                            Utility.Utility.gintAmountRound & ")) AS [Marketing Discount], " & _
                            "CONVERT(numeric(18, " & _
                            Utility.Utility.gintAmountRound & "), ROUND(SUM(tblSalesLineItemsNPTill.Adjustment), " & _
                            Utility.Utility.gintAmountRound & ")) AS Adjustment, tblMemberInfo.Shop_ID as [Customer Shop ID], tblSalesNPTill.invoice_Type AS [Invoice Type], " & _
                            "CONVERT(numeric(18, " & _
                            Utility.Utility.gintQtyRound & "), ROUND(SUM(tblSalesLineItemsNPTill.qty), " & _
                            Utility.Utility.gintQtyRound & ")) AS Qty " & _
                            " FROM         tblSalesNPTill LEFT OUTER JOIN tblDefShops INNER JOIN tblDefMemberTypes INNER JOIN tblMemberInfo ON tblDefMemberTypes.member_type_id =" & _
                            " tblMemberInfo.member_type_id ON tblDefShops.shop_id = tblMemberInfo.shop_id ON tblSalesNPTill.member_id = tblMemberInfo.member_id AND" & _
                            " tblSalesNPTill.memberShopID = tblMemberInfo.shop_id LEFT OUTER JOIN tblDefShopEmployees ON tblSalesNPTill.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN " & _
                            " " & vbTab & "(SELECT     sale_id, shop_id, mem_discount_amount * qty AS CustomerDiscount, qty, product_adj_Discount AS Adjustment, " & _
                            " product_mkt_Discount * qty AS MarketingDiscount, pro_vat * qty AS VAT FROM tblSalesLineItemsNPTill AS tblSalesLineItemsNPTill_1 WHERE      (shop_id = '" & intShopID & "')) AS tblSalesLineItemsNPTill  " & _
                            " ON tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND " & _
                            " tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id LEFT OUTER JOIN" & _
                            " tblDefCreditCards ON tblSalesNPTill.credit_card_id = tblDefCreditCards.credit_card_id " & _
                            " WHERE     (tblSalesNPTill.shop_id = '" & intShopID & "') and ( pos_code='" & Replace(POSCode, "'", "''") & "') " & _
                            " Group BY tblSalesNPTill.sale_id, tblSalesNPTill.shop_id, tblMemberInfo.member_id, tblMemberInfo.member_no, ISNULL(tblMemberInfo.member_name, tblSalesNPTill.cust_name), tblDefShopEmployees.shop_employee_id " & _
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
                            ", tblSalesNPTill.credit_card_id" & _
                            ", RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6)," & _
                            " tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2)" & _
                            ", tblMemberInfo.shop_id" & _
                            ", tblSalesNPTill.invoice_Type   " & IIf(ViewableInvoiceCount > 0, " ORDER BY [Invoice #] desc", "") & _
                            ") as tblSalesMaster" & _
                            " ORDER BY [Invoice #] asc"
            ' The line-item subquery is limited to the same shop, and the GROUP BY over every
            ' header column makes each invoice one row, with its line items summed. Discounts are
            ' multiplied by qty first, so two units with a member discount of 5 add 10 to Customer
            ' Discount, while Adjustment sums product_adj_Discount unmultiplied. An invoice with
            ' no line items gets NULL sums, not zero.
            Dim dt As New DataTable("SaleMasterInfo")
            Dim db As New DALReports
            ' The table returned by GetDataTable replaces the one created above. Nothing is passed
            ' for parameters because every value is already inside the SQL text.
            dt = db.GetDataTable(strSQL.ToString, Nothing, CommandType.Text)
            Return dt
        Catch sex As SqlException
            ' SQL errors and all other exceptions pass on to the caller, so no empty table is
            ' returned on failure.
            Throw (sex)
        Catch ex As Exception
            Throw ex
        Finally
            objda = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists the products received on one stock transfer number for a shop, with the current rate
    ''' and VAT per unit. Only transfers with a receive date count, and only prices whose end_date
    ''' is NULL. An item with no open price row is left out.
    ''' </summary>
    Public Shared Function funGetStrProducts(ByVal STRNo As String, ByVal ShopID As Integer) As DataTable
        Dim objda As SqlDataAdapter
        Try

            ' StrSQL is built from fixed text plus the integer ShopID. Only the transfer number
            ' goes in through the @STRNo parameter, so a number containing quotes needs no
            ' escaping.
            Dim StrSQL As String
            ' The two branches differ only in Product Code. It is the product number alone when
            ' product_code_only is "TRUE" in any letter case. Otherwise it joins the number, size
            ' code and combination code with hyphens. Joins, filters and VAT must be kept
            ' identical in both branches.
            If UCase(Utility.Utility.GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                StrSQL = "SELECT     tblProductItem.Product_Item_ID as [Product Item ID],tblDefProducts.Product_number AS [Product Code], "
                ' VAT is a fixed amount when vat_type is 'Value' or the product is user defined.
                ' Otherwise vat is a percentage of the rate, so a rate of 200 with vat 15 gives
                ' 30. A NULL vat gives 0.
                StrSQL = StrSQL + "  tblDefProducts.item_name AS [Product Name], tblDefProductPrice.product_price AS Rate, tblStrItems.receive_quantity AS Qty, CASE WHEN tblDefProducts.vat_type = 'Value' THEN isnull(tblDefProducts.vat, 0) ELSE (CASE WHEN (tblDefProducts.IsUserDefine = 1) THEN isnull(tblDefProducts.vat, 0) ELSE isnull((tblDefProductPrice.product_price * (tblDefProducts.vat / 100)), 0) END) END AS VAT "
                ' Every join is INNER, so an item missing its size, combination, product, transfer
                ' header or price row drops out of the result. If an item has more than one price
                ' row with a NULL end_date, it appears once for each such row.
                StrSQL = StrSQL + "  FROM         tblStrItems INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN "
                StrSQL = StrSQL + "  tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblDefProductPrice ON  "
                ' The price joins on the product item, so Rate is per size and combination rather
                ' than per product.
                StrSQL = StrSQL + "  tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id "
                ' receive_shop_id is matched against the single ShopID. A transfer with no
                ' receive_date yields no rows even when its number matches, so an unreceived
                ' transfer returns an empty table.
                StrSQL = StrSQL + "  Where (tblStrs.str_number  = @STRNo )And (tblDefProductPrice.end_date Is Null) and (tblStrs.receive_shop_id in (" & ShopID & "  )) AND  (tblStrs.receive_date Is Not Null) "
                ' Rows sort by product order, then product number, then combination, then size,
                ' with field codes breaking ties within equal sort_order values.
                StrSQL = StrSQL + "  ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order , tblDefSizes.field_code "
            Else
                ' Here a product number A100 with size code M and combination code RED gives
                ' A100-M-RED. Under the default concatenation setting, a NULL size or combination
                ' code makes the whole Product Code NULL.
                StrSQL = "SELECT     tblProductItem.Product_Item_ID as [Product Item ID],tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], "
                StrSQL = StrSQL + "  tblDefProducts.item_name AS [Product Name], tblDefProductPrice.product_price AS Rate, tblStrItems.receive_quantity AS Qty, CASE WHEN tblDefProducts.vat_type = 'Value' THEN isnull(tblDefProducts.vat, 0) ELSE (CASE WHEN (tblDefProducts.IsUserDefine = 1) THEN isnull(tblDefProducts.vat, 0) ELSE isnull((tblDefProductPrice.product_price * (tblDefProducts.vat / 100)), 0) END) END AS VAT "
                StrSQL = StrSQL + "  FROM         tblStrItems INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN "
                StrSQL = StrSQL + "  tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblDefProductPrice ON  "
                StrSQL = StrSQL + "  tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id "
                StrSQL = StrSQL + "  Where (tblStrs.str_number  = @STRNo )And (tblDefProductPrice.end_date Is Null) and (tblStrs.receive_shop_id in (" & ShopID & "  )) AND  (tblStrs.receive_date Is Not Null) "
                StrSQL = StrSQL + "  ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order , tblDefSizes.field_code "
            End If

            ' The adapter builds its own connection from the shared connection string, so this
            ' read is not part of any transaction the caller holds.
            objda = New SqlDataAdapter(StrSQL, SQLHelper.CON_STR)
            ' A Nothing STRNo is sent as an empty string, because a parameter whose value is
            ' Nothing counts as not supplied and the command would fail.
            objda.SelectCommand.Parameters.AddWithValue("@STRNo", If(STRNo, String.Empty))
            ' The table's columns take the SELECT aliases, such as [Product Item ID], Rate, Qty
            ' and VAT, and no rows are added when nothing matches.
            Dim dt As New DataTable("STRInfo")
            ' Fill opens and closes the connection itself.
            objda.Fill(dt)
            ' An empty table means either no received transfer with this number reached the shop,
            ' or none of its items has an open price.
            Return (dt)

        Catch sex As SqlException
            ' The exception is passed on unchanged in kind, so callers must handle database
            ' failures themselves.
            Throw (sex)
        Catch ex As Exception
            Throw (ex)
        Finally
            objda = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sets IsScanned on one till sale inside its own transaction. The affected row count is not
    ''' checked, so it returns True whenever no exception occurs, even when no row matches ShopID
    ''' and SaleID.
    ''' </summary>
    Public Shared Function MarkIsScanned(ByVal ShopID As Integer, ByVal SaleID As Integer) As Boolean
        Dim result As Integer
        ' The connection is opened and the transaction begun before Try, so the Finally below only
        ' ever closes a connection that did open.
        Dim cn As New SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Dim trans As SqlTransaction = cn.BeginTransaction
        Dim StrSQL As String
        Try
            ' ShopID and SaleID are Integers, so the concatenated WHERE clause holds only digits,
            ' for example Shop_Id = 3 and Sale_id=1052.
            StrSQL = "UPDATE tblSalesNPTill SET  IsScanned = 1 WHERE Shop_Id = " + ShopID.ToString + " and Sale_id=" + SaleID.ToString
            ' The statement is handed the transaction, so its change stays only if the Commit
            ' below runs.
            result = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, StrSQL, Nothing, 0)
            ' Commit comes before Return, so True is never reported for an uncommitted update.
            ' Setting IsScanned on a sale that is already scanned still commits and returns True.
            trans.Commit()
            Return True
        Catch sex As SqlException
            ' Any failure rolls back before the exception is rethrown. Finally closes the
            ' connection on both paths.
            trans.Rollback()
            ' The SqlException is rethrown after the rollback, so failure reaches the caller as an
            ' exception and this function never returns False.
            Throw (sex)
        Catch ex As Exception
            trans.Rollback()
            Throw (ex)
        Finally
            cn.Close()
        End Try
    End Function
#End Region


End Class
