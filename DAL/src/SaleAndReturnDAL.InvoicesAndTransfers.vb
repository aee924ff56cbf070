' Reads and writes sales and STR data for a shop through SQL text built in code: a sale invoice
' listing with its line totals, a product item's purchase conversion factor, the priced item list
' of a received STR, and a transactional runner for transfer-history statements. Read queries go
' either through DALReports.GetDataTable or through a SqlDataAdapter on SQLHelper.CON_STR. Writes
' go through SQLHelper.ExecuteNonQuery inside a transaction. The methods share no state with each
' other; amount and quantity precision in the invoice listing come from Utility.gintAmountRound
' and Utility.gintQtyRound.
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlHelper
Imports Utility
Imports Model
Imports System.Data
Imports DAL.RegMemberDAL
Imports System.Text.RegularExpressions


Partial Public Class SaleAndReturnDAL
#Region "Save, Clear, Export and Get New Methods For sale Accounting"


    ''' <summary>
    ''' Runs the caller's SQL text inside one transaction on its own connection. It returns True
    ''' after a commit. On any exception it rolls back and falls through to End Function, so the
    ''' result is the default False and the exception is not passed on.
    ''' </summary>
    Public Function AddTransferHistory(ByVal strSQL As String, Optional ByVal Con_Str As String = "") As Boolean
        Dim SqlCon As SqlConnection
        ' The connection starts with SQLHelper.CON_STR, and a non-empty Con_Str replaces it before
        ' Open, so callers can target another database with the same statement.
        SqlCon = New SqlConnection(SQLHelper.CON_STR)
        If (Con_Str.Length > 0) Then
            SqlCon.ConnectionString = Con_Str
        End If
        ' Open and BeginTransaction sit outside the Try, so a failure to connect reaches the
        ' caller as an exception rather than as a False result.
        SqlCon.Open()
        Dim sqlTran As SqlTransaction = SqlCon.BeginTransaction
        Try
            Dim intSaleId As Long = 0
            ' The statement goes in with no parameter array, so the caller must build strSQL
            ' complete and with any quoting already done.
            SQLHelper.ExecuteNonQuery(sqlTran, CommandType.Text, strSQL, Nothing, intSaleId)
            sqlTran.Commit()
            Return True
        Catch ex As Exception
            sqlTran.Rollback()
        Finally
            ' Closes the connection after either commit or rollback, so each call leaves no open
            ' connection behind.
            If SqlCon.State = ConnectionState.Open Then
                SqlCon.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per sale of the given shop and POS code, with the sale's line items summed
    ''' into the discount, adjustment and quantity columns. With ViewableInvoiceCount above zero,
    ''' the inner query takes only that many rows by descending [Invoice #], and the outer query
    ''' sorts them ascending. For example, a count of 50 yields the 50 highest sale_ids, lowest
    ''' first. With 0 there is neither TOP nor an inner ORDER BY, since SQL Server rejects ORDER BY
    ''' in a derived table without TOP.
    ''' </summary>
    Public Overloads Shared Function GetAll(ByVal intShopID As Integer, _
                                           ByVal POSCode As String, Optional ByVal ViewableInvoiceCount As Long = 0) As DataTable
        Dim SaleAdapter As SqlDataAdapter
        Try
            ' Customer Code joins a 3-character shop membership code, a 6-digit member number, the
            ' percentage code and a 2-digit card duplicate number. For example '7', 42, 10 and 1
            ' give '007-000042-10-01'.
            Dim Query As String
            ' Money columns are rounded and cast to the scale in Utility.gintAmountRound, so with
            ' 2, 12.345 becomes 12.35, and Qty uses gintQtyRound. The member side is an
            ' inner-joined group left-joined on both member_id and memberShopID, so a sale without
            ' a matching member still appears with NULL member columns, and its name falls back to
            ' cust_name. Line items come from a subquery limited to the same shop, with per-unit
            ' discounts multiplied by qty, and are left-joined so sales without items show NULL
            ' sums. Every non-aggregated select expression, including the Customer Code
            ' expression, is repeated in GROUP BY, so adding a column means adding it there too.
            ' Single quotes in POSCode are doubled so it stays inside its string literal.
            Query = "Select * from ( SELECT    " & _
                                IIf(ViewableInvoiceCount > 0, "TOP " & ViewableInvoiceCount & "", "") & _
                                " tblSales.sale_id AS [Invoice #], tblSales.shop_id, " & _
                                "tblMemberInfo.member_id AS [Customer ID], RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + " & _
                                "RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) " & _
                                "+ '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + " & _
                                "CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer Code], " & _
                                "ISNULL(tblMemberInfo.member_name, tblSales.cust_name) AS [Customer Name], " & _
                                "tblDefShopEmployees.shop_employee_id AS [Sale Person ID], " & _
                                "tblDefShopEmployees.field_Code AS [Sale Person Code], " & _
                                "tblDefShopEmployees.field_name AS [Sale Person Name], " & _
                                "tblSales.sale_date AS [Sale Date], tblSales.invoice_no AS [Invoice No], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.GT_amount, " & Utility.gintAmountRound & ")) AS [Gross Total], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.Mark_Discount, " & Utility.gintAmountRound & ")) AS [Marketing Discount Total], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.adjustment_amount, " & Utility.gintAmountRound & ")) AS [Adjustment Total], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.NT_amount, " & Utility.gintAmountRound & ")) AS [Net Total], " & _
                                "tblSales.adjustment_comments AS Comments, " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.cust_cash, " & Utility.gintAmountRound & ")) AS [Customer Cash], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.cust_bal, " & Utility.gintAmountRound & ")) AS [Customer Balance], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.isCreditSale, " & Utility.gintAmountRound & ")) AS [Is Credit Sale], " & _
                                "tblSales.isMixSale AS [Is Mix Sale], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.Cash_amt, " & Utility.gintAmountRound & ")) AS [Cash Amount], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.Card_amt, " & Utility.gintAmountRound & ")) AS [Card Amount], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(tblSales.vat, " & Utility.gintAmountRound & ")) AS " & _
                                "VAT, tblSales.credit_card_id AS [Credit Card ID], " & _
                                "CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(SUM(tblSalesLineItems.CustomerDiscount), " & Utility.gintAmountRound & ")) " & _
                                "AS [Customer Discount], CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(SUM(tblSalesLineItems.MarketingDiscount), " & Utility.gintAmountRound & "))" & _
                                " AS [Marketing Discount], CONVERT(numeric(12, " & Utility.gintAmountRound & "), ROUND(SUM(tblSalesLineItems.Adjustment), " & Utility.gintAmountRound & "" & _
                                ")) AS Adjustment, tblMemberInfo.Shop_ID as [Customer Shop ID], " & _
                                "tblSales.invoice_Type AS [Invoice Type], CONVERT(numeric(12, " & Utility.gintQtyRound & "), ROUND(SUM(tblSalesLineItems.qty), " & _
                                "" & Utility.gintQtyRound & ")) AS Qty , external_ref_id  as [External RefID]" & _
                                " FROM         tblSales LEFT OUTER JOIN tblDefShops INNER JOIN" & _
                                " tblDefMemberTypes INNER JOIN tblMemberInfo ON tblDefMemberTypes.member_type_id = tblMemberInfo.member_type_id ON " & _
                                "tblDefShops.shop_id = tblMemberInfo.shop_id ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = " & _
                                "tblMemberInfo.shop_id LEFT OUTER JOIN tblDefShopEmployees ON" & _
                                " tblSales.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN " & _
                                " " & vbTab & "(SELECT     sale_id, shop_id, mem_discount_amount * qty AS CustomerDiscount, qty, product_adj_Discount AS Adjustment, " & _
                                " product_mkt_Discount * qty AS MarketingDiscount, pro_vat * qty AS VAT FROM tblSalesLineItems AS tblSalesLineItems_1 WHERE " & _
                                "     (shop_id = '" & intShopID & "')) AS tblSalesLineItems  " & _
                                " ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
                                " tblSales.shop_id = tblSalesLineItems.shop_id LEFT OUTER JOIN tblDefCreditCards ON" & _
                                " tblSales.credit_card_id = tblDefCreditCards.credit_card_id " & _
                                " WHERE     (tblSales.shop_id = '" & intShopID & "') and ( pos_code='" & Replace(POSCode, "'", "''") & "') " & _
                                " Group BY tblSales.sale_id, tblSales.shop_id, tblMemberInfo.member_id, tblMemberInfo.member_no, " & _
                                "ISNULL(tblMemberInfo.member_name, tblSales.cust_name), tblDefShopEmployees.shop_employee_id , tblDefShopEmployees.field_Code , tblDefShopEmployees.field_name , tblSales.sale_date , tblSales.invoice_no , tblSales.GT_amount , tblSales.Mark_Discount , tblSales.adjustment_amount , tblSales.NT_amount , tblSales.adjustment_comments , tblSales.cust_cash , tblSales.cust_bal , tblSales.isCreditSale , tblSales.isMixSale , tblSales.Cash_amt , tblSales.Card_amt , tblSales.vat, tblSales.credit_card_id, RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + " & _
                                "RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) " & _
                                "+ '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + " & _
                                "CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2), tblMemberInfo.shop_id, tblSales.invoice_Type " & _
                                " , external_ref_id    " & IIf(ViewableInvoiceCount > 0, " ORDER BY [Invoice #] desc", "") & _
                                ") as tblSalesMaster" & _
                                " ORDER BY [Invoice #] asc"
            Dim SaleMasterInfo As DataTable
            SaleMasterInfo = New DataTable("SaleMasterInfo")
            Dim DALReports As New DALReports
            ' The query has no parameters because all values are already inlined into the text.
            SaleMasterInfo = DALReports.GetDataTable(Query.ToString, Nothing, CommandType.Text)
            Return (SaleMasterInfo)
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            SaleAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the purchase conversion factor of the product that owns the given product item. The
    ''' WHERE clause keeps only factors above zero, so an unknown item and a product with no
    ''' positive factor both give 0.
    ''' </summary>
    Overloads Shared Function GetConFactor(ByVal ProductItemId As Integer) As Integer
        Dim SaleAdapter As SqlDataAdapter
        Try
            Dim Query As String
            Query = "SELECT     ISNULL(tblDefProducts.Pur_Con_factor, 0) AS Con_Factor " & _
                    " FROM         tblDefProducts INNER JOIN " & _
                    " tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID " & _
                    " WHERE     (tblDefProducts.Pur_Con_factor > 0 and tblProductItem.product_item_id=" & _
                    ProductItemId & ")"
            Dim SaleMasterInfo As DataTable
            SaleMasterInfo = New DataTable("SaleMasterInfo")
            Dim DALReports As New DALReports
            SaleMasterInfo = DALReports.GetDataTable(Query.ToString, Nothing, CommandType.Text)
            If SaleMasterInfo.Rows.Count > 0 Then
                ' Val parses the first cell as a Double, and the return converts it to Integer, so
                ' a fractional factor would be rounded to a whole number.
                Return (Val(SaleMasterInfo.Rows(0).Item(0).ToString))
            Else
                Return (0)
            End If
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            SaleAdapter = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists the items received under one STR number at the shop. Each row carries the current
    ''' price row (end_date NULL), the received quantity and a per-unit VAT. Only STRs with a
    ''' receive_date and a receive_shop_id equal to ShopID qualify. Rows are ordered by product sort
    ''' order and number, then combination, then size.
    ''' </summary>
    Public Shared Function funGetStrProducts(ByVal STRNo As String, ByVal ShopID As Integer) As DataTable
        Dim STRAdapater As SqlDataAdapter
        Try
            Dim Query As String
            ' UCase makes the setting case-insensitive, so "true" or "True" also selects the bare
            ' product number as Product Code. Otherwise the code is number, size code and
            ' combination code joined by hyphens, for example 'P100-M-RED'. The two branches
            ' differ only in that column.
            If UCase(Utility.GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                Query = "SELECT     tblProductItem.Product_Item_ID as [Product Item ID],tblDefProducts.Product_number AS [Product Code], "
                ' VAT is the product's fixed vat when vat_type is 'Value' or IsUserDefine is 1.
                ' Otherwise it is a percentage of the price, so a price of 200 with vat 15 gives
                ' 30. A NULL vat gives 0.
                Query = Query & "  tblDefProducts.item_name AS [Product Name], tblDefProductPrice.product_price AS Rate, tblStrItems.receive_quantity AS Qty, CASE WHEN tblDefProducts.vat_type = 'Value' THEN isnull(tblDefProducts.vat, 0) ELSE (CASE WHEN (tblDefProducts.IsUserDefine = 1) THEN isnull(tblDefProducts.vat, 0) ELSE isnull((tblDefProductPrice.product_price * (tblDefProducts.vat / 100)), 0) END) END AS VAT "
                Query = Query & "  FROM         tblStrItems INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN "
                Query = Query & "  tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblDefProductPrice ON  "
                Query = Query & "  tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id "
                Query = Query & "  Where (tblStrs.str_number  = @STRNo )And (tblDefProductPrice.end_date Is Null) and (tblStrs.receive_shop_id in (" & ShopID & "  )) AND  (tblStrs.receive_date Is Not Null) "
                Query = Query & "  ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order , tblDefSizes.field_code "
            Else
                Query = "SELECT     tblProductItem.Product_Item_ID as [Product Item ID],tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], "
                Query = Query & "  tblDefProducts.item_name AS [Product Name], tblDefProductPrice.product_price AS Rate, tblStrItems.receive_quantity AS Qty, CASE WHEN tblDefProducts.vat_type = 'Value' THEN isnull(tblDefProducts.vat, 0) ELSE (CASE WHEN (tblDefProducts.IsUserDefine = 1) THEN isnull(tblDefProducts.vat, 0) ELSE isnull((tblDefProductPrice.product_price * (tblDefProducts.vat / 100)), 0) END) END AS VAT "
                Query = Query & "  FROM         tblStrItems INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN "
                Query = Query & "  tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblDefProductPrice ON  "
                Query = Query & "  tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id "
                Query = Query & "  Where (tblStrs.str_number  = @STRNo )And (tblDefProductPrice.end_date Is Null) and (tblStrs.receive_shop_id in (" & ShopID & "  )) AND  (tblStrs.receive_date Is Not Null) "
                Query = Query & "  ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order , tblDefSizes.field_code "
            End If

            ' The adapter is given a connection string, so Fill opens its own connection and
            ' closes it again when done.
            STRAdapater = New SqlDataAdapter(Query, SQLHelper.CON_STR)
            ' STRNo is bound as @STRNo rather than inlined, and Nothing is replaced by
            ' String.Empty so the parameter always carries a value.
            STRAdapater.SelectCommand.Parameters.AddWithValue("@STRNo", If(STRNo, String.Empty))
            Dim STRInfo As DataTable
            STRInfo = New DataTable("STRInfo")
            STRAdapater.Fill(STRInfo)
            Return (STRInfo)
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            STRAdapater = Nothing
        End Try
    End Function

#End Region
End Class
