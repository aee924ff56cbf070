' Runs read-only T-SQL queries over a shop's sales data and returns the rows as DataTables. One
' query lists held sale headers for a shop and POS code, and two return the line items of one
' sale. Each query is built as text by concatenating the arguments and then executed, so every
' call is independent and the class keeps no state of its own. Both line-item queries produce the
' same column names and order, drawn from tblSalesLineItems or tblSalesLineItemsHolding, with
' rounding precision from gintAmountRound and gintQtyRound. funGetPicPath maps a product item to a
' relative thumbnail path.
Imports System.Data.SqlClient
Imports Utility.Utility

Partial Public Class SaleAndReturnDAL



    ''' <summary>
    ''' Returns one row per tblSalesHolding header for the given shop and POS code, newest invoice
    ''' first. Single quotes in PosCode are doubled so the value stays inside its SQL string
    ''' literal. intShopID is written inside quotes, so SQL Server compares it as text converted to
    ''' the column's type.
    ''' </summary>
    Public Shared Function GetAllHoldings(ByVal intShopID As Integer, ByVal PosCode As String) As DataTable
        Dim dtData As DataTable
        Dim strSQL As String
        Dim dadData As SqlDataAdapter
        Try

            ' The right outer join keeps holdings with no matching member, so Customer Name falls
            ' back to Cust_name. Customer Code pads the shop code to 3, the member number to 6 and
            ' the duplicate number to 2, in the form of the list the customer code box looks it up
            ' in: with IsMembershipSecurity on, shop "7", member 45 and duplicate 1 give
            ' "007-000045-01" plus the security code; off, the member type's percentage code comes
            ' before the duplicate number ("007-000045-5-01"). With no member,
            ' Customer Code is NULL under the default null-concatenation setting. Line items are
            ' filtered by shop first and summed only for Customer Discount, which is
            ' mem_discount_amount times qty (2.50 on 4 units adds 10.00). That SUM is what forces
            ' the GROUP BY. Every non-aggregated select expression must appear there word for
            ' word, so edit both lists together. A sale with no held lines gets a NULL Customer
            ' Discount.
            Dim strCardCode As String = CustomerCardCodeSQL()
            ' strCardCode is spliced into both the select list and the GROUP BY. Building it once
            ' and reusing the same string keeps the two expressions textually identical.
            strSQL = " SELECT   tblSalesHolding.sale_id AS [Invoice #], tblSalesHolding.shop_id, tblMemberInfo.member_id AS [Customer ID], " _
                & "RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + " & strCardCode _
                & " AS [Customer Code], " _
                & " isnull(tblMemberInfo.member_name,tblSalesHolding.Cust_name) AS [Customer Name], tblDefShopEmployees.shop_employee_id AS [Sale Person ID], " _
                & "tblDefShopEmployees.field_Code AS [Sale Person Code], tblDefShopEmployees.field_name AS [Sale Person Name], tblSalesHolding.sale_date AS [Sale Date], " _
                & "tblSalesHolding.invoice_no AS [Invoice No], CONVERT(numeric(12, 2), ROUND(tblSalesHolding.GT_amount, 2)) AS [Gross Total], " _
                & "CONVERT(numeric(12, 2), ROUND(tblSalesHolding.Mark_Discount, 2)) AS [Marketing Discount Total], CONVERT(numeric(12, 2), ROUND(tblSalesHolding.adjustment_amount, 2)) AS [Adjustment Total], " _
                & "CONVERT(numeric(12, 2), ROUND(tblSalesHolding.NT_amount, 2)) AS [Net Total], tblSalesHolding.adjustment_comments AS Comments, " _
                & " CONVERT(numeric(12, 2), ROUND(tblSalesHolding.vat, 2)) AS VAT, CONVERT(numeric(12, 2), ROUND(tblSalesHolding.isCreditSale, 2)) AS [Is Credit Sale], tblSalesHolding.credit_card_id AS [Credit Card ID], " _
                & "CONVERT(numeric(12, 2), ROUND(SUM(tblSalesLineItemsHolding.CustomerDiscount), 2)) AS [Customer Discount] , tblSalesHolding.memberShopID AS [Customer Shop ID], tblSalesHolding.invoice_Type AS [Invoice Type] " _
                & "  FROM  tblDefMemberTypes INNER JOIN tblMemberInfo ON tblDefMemberTypes.member_type_id = tblMemberInfo.member_type_id " _
                & "RIGHT OUTER JOIN tblSalesHolding INNER JOIN tblDefShops ON tblSalesHolding.shop_id = tblDefShops.shop_id ON " _
                & "tblMemberInfo.shop_id = tblSalesHolding.memberShopID AND tblMemberInfo.member_id = tblSalesHolding.member_id LEFT OUTER JOIN " _
                & "tblDefShopEmployees ON tblSalesHolding.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN " _
                & " " & vbTab & "(SELECT  sale_id, shop_id, mem_discount_amount * qty AS CustomerDiscount, qty, pro_vat * qty AS VAT " _
                & " FROM  tblSalesLineItemsHolding AS tblSalesLineItems_1 " _
                & " WHERE      (shop_id = '" & intShopID & "')) AS tblSalesLineItemsHolding " _
                & "  ON tblSalesHolding.Sale_id = tblSalesLineItemsHolding.sale_id AND tblSalesHolding.shop_id = tblSalesLineItemsHolding.shop_id LEFT OUTER JOIN " _
                & "tblDefCreditCards ON tblSalesHolding.credit_card_id = tblDefCreditCards.credit_card_id " _
                & " WHERE     (tblSalesHolding.shop_id  = '" & intShopID & "') and (tblSalesHolding.pos_code  = '" & Replace(PosCode, "'", "''") & "')" _
                & " GROUP BY tblSalesHolding.sale_id, tblSalesHolding.shop_id, tblMemberInfo.member_id, tblMemberInfo.member_no, tblMemberInfo.member_name, " _
                & "tblDefShopEmployees.shop_employee_id, tblDefShopEmployees.field_Code, tblDefShopEmployees.field_name, tblSalesHolding.sale_date, " _
                & "tblSalesHolding.invoice_no, tblSalesHolding.GT_amount, tblSalesHolding.Mark_Discount, tblSalesHolding.adjustment_amount, " _
                & "tblSalesHolding.NT_amount, tblSalesHolding.adjustment_comments,  CONVERT(numeric(12, 2), ROUND(tblSalesHolding.vat, 2)), " _
                & " tblSalesHolding.isCreditSale, tblSalesHolding.credit_card_id,RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + " & strCardCode _
                   & ", tblSalesHolding.memberShopID, tblSalesHolding.invoice_Type,isnull(tblMemberInfo.member_name,tblSalesHolding.Cust_name)  " _
                   & " ORDER BY [Invoice #] DESC"

            dtData = New DataTable("SaleHoldingMasterInfo")
            Dim objReports As New DALReports()
            ' The query runs through DALReports.GetDataTable as plain text with no parameters. The
            ' DataTable it returns is the one handed back to the caller.
            dtData = objReports.GetDataTable(strSQL.ToString(), Nothing, CommandType.Text)

            Return dtData
        Catch sqlex As SqlException

            Throw sqlex
        Catch ex As Exception

            Throw ex
        Finally
            dadData = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the line items of one sale from tblSalesLineItems, filtered by both sale and shop,
    ''' with prices, quantities and discounts shown per pack where a pack size is set. Inner joins
    ''' to product item, product, combination and size drop any line whose product rows are missing.
    ''' The result has the same columns as GetSaleHoldingItems.
    ''' </summary>
    Public Shared Function GetSaleItems(ByVal intShopID As Integer, ByVal intSaleID As Integer, ByVal PriceIncludeVat As Boolean, ByVal TagedPrice As Boolean) As DataTable
        Dim dtData As DataTable
        Dim strSQL As String = String.Empty
        Dim dadData As SqlDataAdapter
        Dim sTagedPriceCol As String = String.Empty
        Try
            ' The price expression uses Taged_Price unless it is NULL or 0, and then falls back to
            ' Unit_price. When prices exclude VAT, pro_vat is also subtracted. For example,
            ' Taged_Price 0, Unit_price 110 and pro_vat 10 give 110 with PriceIncludeVat and 100
            ' without it.
            If PriceIncludeVat Then
                sTagedPriceCol = " (CASE WHEN isnull(tblSalesLineItems.Taged_Price, 0)  = 0  THEN tblSalesLineItems.Unit_price else tblSalesLineItems.Taged_Price end) "
            Else
                sTagedPriceCol = " ((CASE WHEN isnull(tblSalesLineItems.Taged_Price, 0)  = 0  THEN tblSalesLineItems.Unit_price else tblSalesLineItems.Taged_Price end) - tblSalesLineItems.pro_vat) "
            End If


            ' Sr# (empty) and Delete (the text 'Delete') are constant columns and read nothing
            ' from the tables. When the product_code_only setting is true, the product code is
            ' just Product_number. Otherwise it is number-size-combination, such as "P100-M-RED".
            strSQL = "SELECT   '' as [Sr#], tblSalesLineItems.sale_line_item_id AS [Sale Line Item ID], " _
                   & "tblSalesLineItems.discount_ID AS [Discount ID], tblSalesLineItems.Product_Item_ID AS [Product Item ID], " _
                   & IIf(CBool(GetSystemConfigurationValue("product_code_only")), "  tblDefProducts.Product_number ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ") _
                   & " AS [Product Code], tblDefProducts.item_name AS [Product Name],  " _
                   & " tblSalesLineItems.product_batch_no [Batch No], " _
                   & "(CASE WHEN isnull(tblSalesLineItems.pro_weight, 0)   = 0  THEN 'Single' ELSE 'Pack' END) as Unit, " _
                   & "isnull(tblSalesLineItems.pro_weight, 0) as Con_Factor, " _
                   & "CONVERT(numeric(12," & gintAmountRound & "),round( (CASE WHEN isnull(tblSalesLineItems.pro_weight, 0)   = 0  " _
                   & "THEN  " & sTagedPriceCol & " ELSE  " & sTagedPriceCol & "* tblSalesLineItems.pro_weight END)," & gintAmountRound & ")) AS Rate, " _
                   & " CONVERT(numeric(12," & gintAmountRound & "),round(tblSalesLineItems.pro_vat," & gintAmountRound & "))  AS VAT," _
                    & "Case When tbldefproducts.VAT_type ='0' or tbldefproducts.VAT_type ='Percentage' then 'Percentage' else 'Value' end as VatType,tblDefProducts.Vat as VatRatio, " _
                   & " CONVERT(numeric(12," & gintQtyRound & "),round((CASE WHEN isnull(tblSalesLineItems.pro_weight, 0)   = 0  THEN tblSalesLineItems.qty " _
                   & "ELSE tblSalesLineItems.qty/tblSalesLineItems.pro_weight END)," & gintQtyRound & ")) AS Qty, " _
                   & " CONVERT(numeric(12," & gintAmountRound & "),round((CASE WHEN isnull(tblSalesLineItems.pro_weight, 0)   = 0  " _
                   & "THEN tblSalesLineItems.product_discount_amount ELSE tblSalesLineItems.product_discount_amount*tblSalesLineItems.pro_weight END)," & gintAmountRound & ")) AS [Unit Discount], " _
                   & " CONVERT(numeric(12," & gintAmountRound & "),round(( tblSalesLineItems.qty * tblSalesLineItems.product_discount_amount)," & gintAmountRound & ")) AS Discount, " _
                   & " CONVERT(numeric(12," & gintAmountRound & "),round((tblSalesLineItems.qty * " & sTagedPriceCol & ") - (tblSalesLineItems.qty * tblSalesLineItems.product_discount_amount)," & gintAmountRound & ")) AS Total, " _
                   & " 'Delete' as [Delete],  " _
                   & " CONVERT(numeric(12," & gintQtyRound & "),round(tblSalesLineItems.avg_cost," & gintQtyRound & ")) AS AvgCost, tblDefProducts.line_item_id as [Line Item], isnull(tblSalesLineItems.mem_discount_amount,0) as [Customer Disc]" _
                   & " FROM         tblSalesLineItems INNER JOIN tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID " _
                   & "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                   & "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
                   & " WHERE (tblSalesLineItems.Sale_ID = '" & intSaleID & "') " _
                   & "AND (tblSalesLineItems.shop_ID = " & intShopID & ") "

            ' A SqlDataAdapter built from a connection string creates its own connection. Fill
            ' opens that connection and closes it again, so nothing stays open after this call.
            dadData = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtData = New DataTable("SaleItems")
            dadData.Fill(dtData)
            dadData.Dispose()
            Return dtData
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            dadData = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Same column layout as GetSaleItems, read from tblSalesLineItemsHolding. Sale Line Item ID is
    ''' always 0, and the price is always Unit_price, never a tagged price. VAT is recalculated from
    ''' the price instead of read from pro_vat.
    ''' </summary>
    Public Shared Function GetSaleHoldingItems(ByVal intShopID As Integer, ByVal intSaleID As Integer, ByVal PriceIncludeVat As Boolean) As DataTable
        Dim dtData As DataTable
        Dim strSQL As String
        Dim dadData As SqlDataAdapter
        Dim sTagedPriceCol As String = String.Empty
        Dim sTagedPriceVatCol As String = String.Empty

        Try
            ' For percentage-type products, the VAT expression uses the unqualified VAT column as
            ' a rate. When prices include VAT, Unit_price 115 at rate 15 gives 115 - 115/1.15 =
            ' 15. When they exclude VAT, Unit_price 100 gives 100 * 15 / 100 = 15.
            If PriceIncludeVat Then
                sTagedPriceCol = " tblSalesLineItemsHolding.Unit_price "
                sTagedPriceVatCol = " tblSalesLineItemsHolding.Unit_price - tblSalesLineItemsHolding.Unit_price / (1 + (VAT /100)) "
            Else
                sTagedPriceCol = " (tblSalesLineItemsHolding.Unit_price - tblSalesLineItemsHolding.pro_vat) "
                sTagedPriceVatCol = " tblSalesLineItemsHolding.Unit_price * VAT /100 "
            End If
            strSQL = "SELECT    '' as [Sr#], 0 AS [Sale Line Item ID], " _
                & "tblSalesLineItemsHolding.discount_ID AS [Discount ID], tblSalesLineItemsHolding.Product_Item_ID AS [Product Item ID],  " _
                & IIf(CBool(GetSystemConfigurationValue("product_code_only")), "  tblDefProducts.Product_number ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ") _
                & " AS [Product Code], tblDefProducts.item_name AS [Product Name],  " _
                & "tblSalesLineItemsHolding.product_batch_no [Batch No],(CASE WHEN isnull(tblSalesLineItemsHolding.pro_weight, 0)   = 0 " _
                & " THEN 'Single' ELSE 'Pack' END) as Unit, isnull(tblSalesLineItemsHolding.pro_weight, 0) as Con_Factor, " _
                & "round((CASE WHEN isnull(tblSalesLineItemsHolding.pro_weight, 0)   = 0  " _
                & "THEN  " & sTagedPriceCol & "  ELSE  " & sTagedPriceCol & " * tblSalesLineItemsHolding.pro_weight END)," & gintAmountRound & ") AS Rate, " _
                & " Convert(numeric(9," & gintAmountRound & "),round(Case When tbldefproducts.VAT_type ='0' or tbldefproducts.VAT_type ='Percentage' then " & sTagedPriceVatCol & " else Vat end," & gintAmountRound & "))  AS VAT," _
                            & "Case When tbldefproducts.VAT_type ='0' or tbldefproducts.VAT_type ='Percentage' then 'Percentage' else 'Value' end as VatType,tblDefProducts.Vat as VatRatio, " _
                 & " Convert(numeric(9," & gintQtyRound & "),round((CASE WHEN isnull(tblSalesLineItemsHolding.pro_weight, 0)   = 0  THEN tblSalesLineItemsHolding.Qty ELSE tblSalesLineItemsHolding.Qty / tblSalesLineItemsHolding.pro_weight END)," & gintQtyRound & ")) AS Qty, " _
                 & " Convert(numeric(9," & gintAmountRound & "),round((CASE WHEN isnull(tblSalesLineItemsHolding.pro_weight, 0)   = 0  THEN tblSalesLineItemsHolding.product_discount_amount ELSE tblSalesLineItemsHolding.product_discount_amount * tblSalesLineItemsHolding.pro_weight END)," & gintAmountRound & ")) AS [Unit Discount], " _
                 & " Convert(numeric(9," & gintAmountRound & "),round((tblSalesLineItemsHolding.qty * tblSalesLineItemsHolding.product_discount_amount )," & gintAmountRound & ")) AS Discount, " _
                 & " Convert(numeric(9," & gintAmountRound & "),round((tblSalesLineItemsHolding.qty *  " & sTagedPriceCol & " ) - (tblSalesLineItemsHolding.qty * tblSalesLineItemsHolding.product_discount_amount)," & gintAmountRound & ")) AS Total, " _
                   & " 'Delete' as [Delete] , " _
                   & " CONVERT(numeric(12," & gintQtyRound & "),round(tblSalesLineItemsHolding.avg_cost," & gintQtyRound & ")) AS AvgCost, tblDefProducts.line_item_id as [Line Item], isnull(tblSalesLineItemsHolding.mem_discount_amount, 0) as [Customer Disc] " _
                 & " FROM         tblSalesLineItemsHolding INNER JOIN tblProductItem ON tblSalesLineItemsHolding.Product_Item_ID = tblProductItem.Product_Item_ID " _
                 & "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                 & "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
                 & " WHERE (tblSalesLineItemsHolding.Sale_ID = '" & intSaleID & "') " _
                 & "AND (tblSalesLineItemsHolding.shop_ID = " & intShopID & ") "

            dadData = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtData = New DataTable("SaleItems")
            dadData.Fill(dtData)
            dadData.Dispose()
            Return dtData
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            dadData = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Looks up the thumbnail of an active product (status = 1) through its product item ID and
    ''' returns it under \images\products\. A stored value of "0" gives an empty string. An ID of 0
    ''' or less skips the query and reaches End Function with no Return, so the String result is
    ''' Nothing.
    ''' </summary>
    Public Shared Function funGetPicPath(Optional ByVal strProductId As Integer = 0) As String
        Try
            If strProductId > 0 Then
                Dim strPicDate As String
                Dim strSQL As String = "SELECT     tblDefProducts.Product_Thumbnail  " & _
                         "FROM         tblProductItem INNER JOIN " & _
                         " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id"
                ' The item ID is compared as a quoted literal, which SQL Server converts to
                ' Product_Item_ID's type.
                strSQL = strSQL & " WHERE  (tblDefProducts.status = 1)  AND (tblProductItem.Product_Item_ID ='" & strProductId & "'   ) "

                strPicDate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                ' A thumbnail value of "0" is treated as having no picture, so no path is built
                ' for it.
                If strPicDate = "0" Then
                    Return ""
                Else
                    Return ("\images\products\" & strPicDate)
                End If

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
