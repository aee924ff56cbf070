Imports Model
Imports System.Data.SqlClient
Imports Utility.Utility
Imports DAL.SaleAndReturnDAL

''' <summary>
''' Supplies the product, size and colour pick lists for barcode labels, builds the rows to print,
''' and writes them into TmpLabels. Every query is text put together by concatenation. Id-list
''' arguments are inserted verbatim inside IN (...), so they must already be comma-separated numeric
''' ids. An empty list produces IN (), which is invalid SQL, so the Fill call throws.
''' </summary>
Public Class ProductBarcodesDAL

#Region "Functions"
    ''' <summary>
    ''' Returns one row per active product (status = 1) under the given line items. It has a display
    ''' column aliased Product_number and a product_id column, for use as a pick list.
    ''' </summary>
    Public Function GetProductsByLineItemIds(ByVal strLineItemIds As String) As DataTable
        Dim cmd As New SqlDataAdapter
        Try
            ' The display text is the product number in parentheses, three spaces, then the item
            ' name: number A12 and name Shirt give "(A12)   Shirt". The rows are sorted by that
            ' same text, so the list is alphabetical by number. DISTINCT removes repeats.
            Dim strSQL As String = "SELECT DISTINCT '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name AS Product_number, tblDefProducts.product_id " & _
                                     " FROM tblDefProducts INNER JOIN " & _
                                     "tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                                     "WHERE (tblDefProducts.status=1 and tblDefLineItems.line_item_id in (" & strLineItemIds & ")) ORDER BY '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

            Dim dt As New DataTable
            ' The adapter gets a connection string rather than an open connection, so Fill opens
            ' and closes the connection itself.
            cmd = New SqlDataAdapter(strSQL, CON_STR)
            cmd.Fill(dt)

            Return dt
        Catch ex As Exception
            ' Any failure in building the query or filling the table goes back to the caller;
            ' nothing is caught or logged here.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lists every size defined for the given line items, with no status filter. It returns a Sizes
    ''' display column and a size_id column.
    ''' </summary>
    Public Function GetSizesByLineItemIds(ByVal strLineItemIds As String) As DataTable
        Dim cmd As New SqlDataAdapter
        Try
            ' The display text joins the line item's product_code and the size's field_code, each
            ' in parentheses, then the size name: codes P and M with name Medium give "(P)  (M)
            ' Medium". The sort is by the line item's sort_order first, then the size's
            ' sort_order, so sizes stay grouped per line item in their defined order.
            Dim strSQL As String = "SELECT '(' + tblDefLineItems.product_code + ')  ' + '(' + tblDefSizes.field_code + ') ' + tblDefSizes.field_name AS Sizes,  tblDefSizes.size_id " & _
                                    "FROM tblDefSizes  INNER JOIN tblDefLineItems ON tblDefSizes.line_item_id = tblDefLineItems.line_item_id " & _
                                    " WHERE     (tblDefLineItems.line_item_id IN (" & strLineItemIds & ")) ORDER BY tblDefLineItems.sort_order , tblDefSizes.sort_order"

            Dim dt As New DataTable
            cmd = New SqlDataAdapter(strSQL, CON_STR)
            cmd.Fill(dt)

            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lists every colour combination defined for the given line items. It returns a Comb display
    ''' column and a combinition_id column.
    ''' </summary>
    Public Function GetCombinationsByLineItemIds(ByVal strLineItemIds As String) As DataTable
        Dim cmd As New SqlDataAdapter
        Try
            Dim strSQL As String
            ' The rows are sorted by the line item's sort_order, then the combination's
            ' sort_order, with field_name breaking ties. The display text uses three spaces after
            ' each parenthesised code.
            strSQL = "SELECT '(' + tblDefLineItems.product_code + ')   ' + '(' + tblDefCombinitions.field_code + ')   ' + tblDefCombinitions.field_name AS Comb, " & _
                   " tblDefCombinitions.combinition_id  FROM tblDefCombinitions  INNER JOIN tblDefLineItems ON tblDefCombinitions.line_item_id = tblDefLineItems.line_item_id " & _
                   " WHERE (tblDefCombinitions.line_item_id in (" & strLineItemIds & "))  ORDER BY tblDefLineItems.sort_order, tblDefCombinitions.sort_order, tblDefCombinitions.field_name"


            Dim dt As New DataTable
            cmd = New SqlDataAdapter(strSQL, CON_STR)
            cmd.Fill(dt)

            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lists only the combinations that product items of the given products actually use, rather
    ''' than all combinations defined for their line items.
    ''' </summary>
    Public Function GetCombinationsByProductIds(ByVal strProductIds As String) As DataTable
        Dim cmd As New SqlDataAdapter
        Try
            Dim strSQL As String
            ' The joins go product, product item, combination, line item, so one combination
            ' shared by many sizes of a product would appear once per item. DISTINCT collapses
            ' these repeats. SQL Server requires ORDER BY columns to be in the select list when
            ' DISTINCT is used, which is why sort_order is also selected. This display text has no
            ' spaces: "(P)(RD)Red".
            strSQL = "SELECT DISTINCT '(' + tblDefLineItems.product_code + ')' + '(' + tblDefCombinitions.field_code + ')' + tblDefCombinitions.field_name AS Comb, " & _
                   " tblDefCombinitions.combinition_id, tblDefCombinitions.sort_order  FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.Product_id = tblProductItem.Product_id " & _
                   " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
                   " INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id WHERE tblDefProducts.product_id IN (" & strProductIds & ") ORDER BY tblDefCombinitions.sort_order, '(' + tblDefLineItems.product_code + ')' + '(' + tblDefCombinitions.field_code + ')' + tblDefCombinitions.field_name"


            Dim dt As New DataTable
            cmd = New SqlDataAdapter(strSQL, CON_STR)
            cmd.Fill(dt)

            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the label rows for the chosen products and sizes. The two combination lists are
    ''' optional filters, and an empty string skips them. intShopId picks the query. The flags add
    ''' Discount and PrePrice values after the fill. The column names returned here are the ones
    ''' FillBarcodeData reads.
    ''' </summary>
    Public Function GenerateReport(ByVal strLineItemIds As String, ByVal strProductIds As String, ByVal strSizeIds As String, ByVal strCombinationIds As String, ByVal strStandardCombinationIds As String, ByVal intShopId As Integer, Optional ByVal Discounted_Price As Boolean = False, Optional ByVal Previous_Price As Boolean = False) As DataTable
        Dim cmd As New SqlDataAdapter
        Try
            Dim strSQL As String
            ' Shop 0 is tested first, so a zero shop always takes this query even when
            ' Discounted_Price is True. Qty is a constant 0, so FillBarcodeData prints nothing for
            ' a row until its Qty is changed.
            If intShopId = 0 Then
                ' [Product Code] depends on each line item: with IsAssortmentEnabled = 1 it is
                ' number-sizecode-colourcode (P100, M, RD give "P100-M-RD"); otherwise it is just
                ' the product number. end_date IS NULL keeps only the current price row of each
                ' item. Products flagged with Barcode_Print are left out. The Atbs4 subquery must
                ' return a single value, and it is repeated on every row. Atbs5 and Atbs6 are
                ' empty placeholders.
                strSQL = "SELECT     tblProductItem.Product_Item_ID," & _
                        " case when(tblDefLineItems.IsAssortmentEnabled = 1) then " & _
                        " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code" & _
                        " else " & _
                        " tblDefProducts.Product_number" & _
                        " end AS [Product Code], tblDefProducts.item_name [Product Name], " & _
                        "          tblDefSizes.field_Name [Size], tblDefCombinitions.field_Name AS Colour, 0 AS Qty, tblDefProductPrice.product_price, tblDefProducts.Product_number, " & _
                        "          isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnull(tblDefCategory.field_name,'') AS Atbs2, ISNULL(tblDefDefects.field_name, '') AS Atbs3, " & _
                        "                  (SELECT     config_value        FROM          tblRCMSConfiguration         WHERE      (config_no = 70)) AS Atbs4,''AS Atbs5,''AS Atbs6 " & _
                        "             FROM         tblProductItem INNER JOIN        tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                        "                     tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN  " & _
                        "                     tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN     tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN" & _
                        "                     tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id LEFT OUTER JOIN " & _
                        "                     tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN  " & _
                        "         tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                        "                     tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id  " & _
                        "WHERE tblProductItem.Product_ID IN (" & strProductIds & ") AND tblProductItem.Size_ID IN (" & strSizeIds & ") AND (tblDefProductPrice.end_date IS NULL)" & _
                        " " & IIf(strCombinationIds = "", "", " AND (tblProductItem.Combinition_ID IN (" & strCombinationIds & "))") & _
                        IIf(strStandardCombinationIds = "", "", " AND tblDefCombinitions.Combinition_ID IN (" & strStandardCombinationIds & ")") & _
                        "" & "  AND (tblDefProducts.status = 1) AND (ISNULL(tblDefProducts.Barcode_Print, 0) = 0)" & _
                        "  ORDER BY  tblDefProducts.Product_number, tblDefSizes.field_code, tblDefCombinitions.field_code"
            ElseIf Discounted_Price Then
                ' Reached only for a nonzero shop with Discounted_Price set. The text matches the
                ' shop-0 query, so stock is not read and Qty is again 0.
                strSQL = "SELECT     tblProductItem.Product_Item_ID," & _
                       " case when(tblDefLineItems.IsAssortmentEnabled = 1) then " & _
                       " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code" & _
                       " else " & _
                       " tblDefProducts.Product_number" & _
                       " end AS [Product Code], tblDefProducts.item_name [Product Name], " & _
                       "          tblDefSizes.field_Name [Size], tblDefCombinitions.field_Name AS Colour, 0 AS Qty, tblDefProductPrice.product_price, tblDefProducts.Product_number, " & _
                       "          isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnull(tblDefCategory.field_name,'') AS Atbs2, ISNULL(tblDefDefects.field_name, '') AS Atbs3, " & _
                       "                  (SELECT     config_value        FROM          tblRCMSConfiguration         WHERE      (config_no = 70)) AS Atbs4,''AS Atbs5,''AS Atbs6 " & _
                       "             FROM         tblProductItem INNER JOIN        tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                       "                     tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN  " & _
                       "                     tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN     tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN" & _
                       "                     tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id LEFT OUTER JOIN " & _
                       "                     tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN  " & _
                       "         tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                       "                     tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id  " & _
                       "WHERE tblProductItem.Product_ID IN (" & strProductIds & ") AND tblProductItem.Size_ID IN (" & strSizeIds & ") AND (tblDefProductPrice.end_date IS NULL)" & _
                       " " & IIf(strCombinationIds = "", "", " AND (tblProductItem.Combinition_ID IN (" & strCombinationIds & "))") & _
                       IIf(strStandardCombinationIds = "", "", " AND tblDefCombinitions.Combinition_ID IN (" & strStandardCombinationIds & ")") & _
                       "" & "  AND (tblDefProducts.status = 1) AND (ISNULL(tblDefProducts.Barcode_Print, 0) = 0)" & _
                       "  ORDER BY  tblDefProducts.Product_number, tblDefSizes.field_code, tblDefCombinitions.field_code"
            Else
                ' The shop query adds an inner join to tblShopProductInventory. Only items with
                ' quantity > 0 in that shop are returned, and Qty holds that stock, which
                ' FillBarcodeData turns into a label count. The category join here also has to
                ' match the line item. The sort includes the sort_order columns, which the shop-0
                ' query does not use.
                strSQL = " SELECT     tblProductItem.Product_Item_ID," & _
                        " case when(tblDefLineItems.IsAssortmentEnabled = 1) then " & _
                        " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code" & _
                        " else " & _
                        " tblDefProducts.Product_number" & _
                        " end AS [Product Code], tblDefProducts.item_name [Product Name], " & _
                        "  tblDefSizes.field_Name [Size], tblDefCombinitions.field_Name AS Colour, tblShopProductInventory.quantity AS Qty, tblDefProductPrice.product_price, " & _
                        "       tblDefProducts.Product_number, isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnull(tblDefCategory.field_name,'') AS Atbs2, ISNULL(tblDefDefects.field_name, '') AS Atbs3," & _
                        "(SELECT     config_value        FROM          tblRCMSConfiguration         WHERE      (config_no = 70)) AS Atbs4,''AS Atbs5,''AS Atbs6 " & _
                        " FROM         tblProductItem INNER JOIN  " & _
                        " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN  " & _
                        "                      tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                        "   tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN " & _
                        "                     tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
                        "                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN  " & _
                        "                     tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID LEFT OUTER JOIN  " & _
                        "                     tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id AND  " & _
                        "   tblDefLineItems.line_item_id = tblDefCategory.line_item_id LEFT OUTER JOIN  " & _
                        "                     tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                        "                     tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id " & _
                        " WHERE tblProductItem.Product_ID IN (" & strProductIds & ") AND tblProductItem.Size_ID IN (" & strSizeIds & ") AND (tblDefProductPrice.end_date IS NULL)" & _
                        IIf(strCombinationIds = "", "", " AND (tblProductItem.Combinition_ID IN (" & strCombinationIds & "))") & _
                        IIf(strStandardCombinationIds = "", "", " AND tblDefCombinitions.Combinition_ID IN (" & strStandardCombinationIds & ")") & _
                        "" & " AND (tblDefProducts.status = 1) AND (ISNULL(tblDefProducts.Barcode_Print, 0) = 0) AND (tblShopProductInventory.shop_id = " & intShopId & ") AND (tblShopProductInventory.quantity > 0)" & _
                        " ORDER BY tblDefProducts.Product_number, tblDefProducts.sort_order, tblDefSizes.field_code, tblDefSizes.sort_order, tblDefCombinitions.field_code, tblDefCombinitions.sort_order"
            End If
            Dim intPID As Decimal
            Dim dt As New DataTable
            ' One Fill call runs whichever query was chosen; the three texts return the same
            ' columns in the same order.
            cmd = New SqlDataAdapter(strSQL, CON_STR)
            cmd.Fill(dt)
            ' Discount and PrePrice are added after the fill, so every branch returns both
            ' columns. They stay DBNull unless the flags below fill them, and FillBarcodeData
            ' writes a DBNull value as 0.
            Dim disc As New DataColumn
            disc.ColumnName = "Discount"
            disc.DataType = GetType(Double)
            Dim prePrice As New DataColumn
            prePrice.ColumnName = "PrePrice"
            prePrice.DataType = GetType(Double)

            dt.Columns.Add(disc)
            dt.Columns.Add(prePrice)
            ' This check is separate from the query choice above, so it runs for shop 0 as well.
            If Discounted_Price Then
                For Each dr As DataRow In dt.Rows
                    ' Discount is the current price minus the value from GetSKUDiscountValue,
                    ' called with the shop, the item, and today's date and time as text. The
                    ' difference is rounded to gintAmountRound decimals. For example, price 1000
                    ' and a returned 850 store 150.
                    dr("Discount") = Math.Round(dr("product_price") - DAL.SaleAndReturnDAL.GetSKUDiscountValue(intShopId, dr("Product_Item_ID"), Format(DateTime.Now.Date, "dd/MMM/yyyy") & " " & Format(DateTime.Now, "hh:m tt"), dr("product_price"), 0, 0, False), gintAmountRound)
                Next
            End If
            ' Finds each item's most recent closed price, meaning the price row with the latest
            ' non-null end_date, and copies it into PrePrice.
            If Previous_Price Then
                ' The inner query gets MAX(end_date) per item, and joining back on item and end
                ' date picks that item's row. Items that have never had a closed price return no
                ' row and keep PrePrice as DBNull. The product filter sits in the join condition,
                ' which restricts the rows the same way a WHERE would.
                strSQL = "  Select tblProductItem.Product_Item_ID, tblDefProductPrice.product_price " & _
                    "FROM         tblDefProductPrice INNER JOIN  " & _
                    " (SELECT     MAX(end_date) AS end_date, product_item_id " & _
                    "   FROM          tblDefProductPrice " & _
                    " WHERE(end_date Is Not NULL)             GROUP BY product_item_id) AS Pricee ON tblDefProductPrice.product_item_id = Pricee.product_item_id AND   " & _
                    " tblDefProductPrice.end_date = Pricee.end_date INNER JOIN   tblProductItem ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID" & _
                    "           and tblProductItem.Product_ID IN (" & strProductIds & ") "
                Dim dalRpt As New DALReports
                ' DALReports runs the text with no parameters. The checks below cover the case
                ' where it hands back no table.
                Dim dt1 As DataTable = dalRpt.GetDataTable(strSQL, Nothing, CommandType.Text)
                If (Not dt1 Is Nothing) Then
                    ' The third argument makes Product_Item_ID the primary key, which Rows.Find
                    ' below needs. Adding it throws if any item appears twice, which happens when
                    ' two closed prices share the same latest end_date.
                    dt1.Constraints.Add("Product_Item_ID", dt1.Columns("Product_Item_ID"), True)
                End If

                Dim drr As DataRow
                If (Not dt1 Is Nothing) Then
                    For Each dr As DataRow In dt.Rows
                        ' The primary-key lookup is by Product_Item_ID, so report rows match price
                        ' rows without a nested scan.
                        drr = dt1.Rows.Find(dr("Product_Item_ID"))
                        If Not drr Is Nothing Then
                            ' Index 1 is product_price, the second column selected by the
                            ' previous-price query.
                            dr("PrePrice") = drr(1)
                        End If
                    Next
                End If
            End If

            ' The table returned holds the query columns plus Discount and PrePrice, in the order
            ' the chosen query sorted them.
            Return dt

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Replaces the whole content of TmpLabels with one row per label to print, built from a table
    ''' shaped like the output of GenerateReport or GetProductList. The delete and all inserts share
    ''' one transaction, so a failure leaves the previous labels in place. It also sets
    ''' MaxProductCode on the passed model object.
    ''' </summary>
    Public Shared Sub FillBarcodeData(ByVal dt As DataTable, ByVal objProductBarcode As Model.ProductBarcode, Optional ByVal isdiscountenable As Boolean = False, Optional ByVal PreviosPriceCheck As Boolean = False)
        ' This method opens its own connection instead of using the adapter pattern above, because
        ' the delete and all inserts have to run on one transaction.
        Dim objsql As New SqlConnection(SQLHelper.CON_STR)
        objsql.Open()

        Dim strSQL As String
        Dim ts As SqlTransaction = objsql.BeginTransaction
        Try
            ' Codes longer than MaxProductCode get no label. With sizes and colours in the code, 8
            ' more characters are allowed, so a configured length of 10 allows codes up to 18
            ' characters.
            If objProductBarcode.WithSizeColor Then
                objProductBarcode.MaxProductCode = CInt(GetSystemConfigurationValue("product_code_length")) + 8
            Else
                objProductBarcode.MaxProductCode = CInt(GetSystemConfigurationValue("product_code_length"))
            End If

            ' Every existing row is deleted, not just rows for these products. Because the delete
            ' runs inside the transaction, a later failure rolls it back too.
            strSQL = "DELETE FROM TmpLabels"
            SQLHelper.ExecuteNonQuery(ts, CommandType.Text, strSQL, Nothing, 0)

            ' Setting Sort on the caller's DefaultView also changes the order of anything bound to
            ' that view. ToTable then copies the rows into a new table in [Product Code] order, so
            ' labels come out alphabetical by code.
            Dim dv As DataView = dt.DefaultView
            dv.Sort = "[Product Code] ASC"
            dt = dv.ToTable


            Dim totQty As Integer
            Dim i As Integer
            Dim j As Integer
            Dim dr As DataRow
            For i = 0 To dt.Rows.Count - 1
                dr = dt.Rows(i)
                ' Qty is the number of copies to print. Zero or a negative value prints none. The
                ' conversion is to a 16-bit integer, so a quantity above 32767 throws and rolls
                ' everything back.
                totQty = Convert.ToInt16(dr("Qty"))
                For j = 1 To totQty
                    ' The length test is repeated for every copy and depends only on the row. An
                    ' over-long code is skipped silently for all of its copies, with no error.
                    If dr("Product Code").ToString.Length <= objProductBarcode.MaxProductCode Then
                        ' If both flags are set, the discount form wins, and previous prices are
                        ' never written in that case.
                        If isdiscountenable Then
                            ' String values have each apostrophe doubled so they stay valid inside
                            ' SQL literals. The company name is read from configuration again for
                            ' every label. The price is added as a bare number. The row must
                            ' contain a Discount column, and DBNull is written as 0.
                            strSQL = "INSERT INTO TmpLabels (Company, prod_code, prod_name, prod_size, prod_color, prod_price, prod_atbs1, prod_atbs2, prod_atbs3, prod_atbs4, prod_atbs5, prod_atbs6,discount) VALUES ('" _
                                 & GetSystemConfigurationValue("Label_Company_Name").ToString.Replace("'", "''") & "', '" _
                                 & dr("Product Code").ToString.Replace("'", "''") & "', '" _
                                 & dr("Product Name").ToString.Replace("'", "''") & "', '" _
                                 & dr("Size").ToString.Replace("'", "''") & "', '" _
                                 & dr("Colour").ToString.Replace("'", "''") & "', " _
                                 & dr("product_price") & ",'" _
                                 & dr("Atbs1").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs2").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs3").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs4").ToString.Replace("'", "''") & "', '" _
                                 & dr("Atbs5").ToString.Replace("'", "''") & "', '" _
                                 & dr("Atbs6").ToString.Replace("'", "''") & "'," _
                                 & IIf(IsDBNull(dr("Discount")), 0.0, dr("Discount")) & ") "
                        ElseIf PreviosPriceCheck Then
                            ' Same insert as the default form with Previos_Price filled from the
                            ' PrePrice column. The row must contain that column, and DBNull is
                            ' written as 0.
                            strSQL = "INSERT INTO TmpLabels (Company, prod_code, prod_name, prod_size, prod_color, prod_price, prod_atbs1, prod_atbs2, prod_atbs3, prod_atbs4, prod_atbs5, prod_atbs6,Previos_Price) VALUES ('" _
                                 & GetSystemConfigurationValue("Label_Company_Name").ToString.Replace("'", "''") & "', '" _
                                 & dr("Product Code").ToString.Replace("'", "''") & "', '" _
                                 & dr("Product Name").ToString.Replace("'", "''") & "', '" _
                                 & dr("Size").ToString.Replace("'", "''") & "', '" _
                                 & dr("Colour").ToString.Replace("'", "''") & "', " _
                                 & dr("product_price") & ",'" _
                                 & dr("Atbs1").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs2").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs3").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs4").ToString.Replace("'", "''") & "', '" _
                                 & dr("Atbs5").ToString.Replace("'", "''") & "', '" _
                                 & dr("Atbs6").ToString.Replace("'", "''") & "', " _
                                & IIf(IsDBNull(dr("PrePrice")), 0.0, dr("PrePrice")) & ") "

                        Else
                            ' With neither flag set, the discount and previous-price columns of
                            ' TmpLabels are left out of the insert.
                            strSQL = "INSERT INTO TmpLabels (Company, prod_code, prod_name, prod_size, prod_color, prod_price, prod_atbs1, prod_atbs2, prod_atbs3, prod_atbs4, prod_atbs5, prod_atbs6) VALUES ('" _
                                 & GetSystemConfigurationValue("Label_Company_Name").ToString.Replace("'", "''") & "', '" _
                                 & dr("Product Code").ToString.Replace("'", "''") & "', '" _
                                 & dr("Product Name").ToString.Replace("'", "''") & "', '" _
                                 & dr("Size").ToString.Replace("'", "''") & "', '" _
                                 & dr("Colour").ToString.Replace("'", "''") & "', " _
                                 & dr("product_price") & ",'" _
                                 & dr("Atbs1").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs2").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs3").ToString.Replace("'", "''") & "','" _
                                 & dr("Atbs4").ToString.Replace("'", "''") & "', '" _
                                 & dr("Atbs5").ToString.Replace("'", "''") & "', '" _
                                 & dr("Atbs6").ToString.Replace("'", "''") & "')"
                        End If


                        ' Each insert runs on the shared transaction; the scalar it returns is
                        ' converted but never read.
                        Dim val As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(ts, CommandType.Text, strSQL, Nothing))
                    End If
                Next
            Next
            ' The commit happens only after every row has produced all of its labels, so a failure
            ' on any row keeps the earlier labels.
            ts.Commit()
        Catch ex As Exception
            ' The rollback undoes the delete and any inserts already made, and then the error is
            ' passed to the caller.
            ts.Rollback()
            Throw ex
        Finally
            ' The connection closes whether or not the commit succeeded.
            objsql.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds label rows like GenerateReport, but the caller supplies the whole filter. strWhere is
    ''' placed right after the joins and followed by " AND ...", so it must start with WHERE and
    ''' hold at least one condition, such as "WHERE tblProductItem.Product_ID IN (5)". An empty
    ''' strWhere leaves a bare AND and the query fails.
    ''' </summary>
    Public Function GetProductList(ByVal intShopId As Integer, ByVal strWhere As String) As DataTable
        Dim cmd As New SqlDataAdapter
        Try
            Dim strSQL As String
            ' Here the product code format comes from the product_code_only setting for all
            ' products, not from each line item's IsAssortmentEnabled flag as in GenerateReport.
            If intShopId = 0 Then
                If GetSystemConfigurationValue("product_code_only") = True Then
                    ' This form uses the product number alone as [Product Code]. Qty is 0, and
                    ' discount and prePrice are empty-string columns, so the row layout still has
                    ' the columns FillBarcodeData reads.
                    strSQL = "SELECT     tblProductItem.Product_Item_ID, " & _
                            "   tblDefProducts.Product_number  AS [Product Code], tblDefProducts.item_name [Product Name], " & _
                            "          tblDefSizes.field_name [Size], tblDefCombinitions.field_name AS Colour, 0 AS Qty, tblDefProductPrice.product_price, tblDefProducts.Product_number, " & _
                            "          isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnUll(tblDefCategory.field_name,'') AS Atbs2, ISNULL(tblDefDefects.field_name, '') AS Atbs3, " & _
                            "                  (SELECT     config_value        FROM          tblRCMSConfiguration         WHERE      (config_no = 70)) AS Atbs4,''AS Atbs5,''AS Atbs6,'' as discount, '' as prePrice " & _
                            "            FROM         tblProductItem INNER JOIN        tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                            "                      tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN     tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN " & _
                            "                      tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
                            "                     tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id LEFT OUTER JOIN " & _
                            "                     tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN  " & _
                            "         tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                            "                    tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id    " & _
                            strWhere & "   AND (tblDefProducts.status = 1) AND (ISNULL(tblDefProducts.Barcode_Print, 0) = 0)   " & _
                            "  ORDER BY  tblDefProducts.Product_number, tblDefProducts.sort_order, tblDefSizes.field_code, tblDefSizes.sort_order, tblDefCombinitions.field_code, tblDefCombinitions.sort_order"
                Else
                    ' This form builds [Product Code] as number-sizecode-colourcode, for example
                    ' "P100-M-RD". Qty is 0, and the empty discount and prePrice columns are
                    ' included.
                    strSQL = "SELECT     tblProductItem.Product_Item_ID, " & _
                             " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], tblDefProducts.item_name [Product Name], " & _
                             "          tblDefSizes.field_name [Size], tblDefCombinitions.field_name AS Colour, 0 AS Qty, tblDefProductPrice.product_price, tblDefProducts.Product_number, " & _
                             "          isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnull(tblDefCategory.field_name,'') AS Atbs2, ISNULL(tblDefDefects.field_name, '') AS Atbs3, " & _
                             "                  (SELECT     config_value        FROM          tblRCMSConfiguration         WHERE      (config_no = 70)) AS Atbs4,''AS Atbs5,''AS Atbs6,'' as discount, '' as prePrice " & _
                             "             FROM         tblProductItem INNER JOIN        tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                             "                     tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN  " & _
                             "                     tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN     tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN" & _
                             "                     tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id LEFT OUTER JOIN " & _
                             "                     tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN  " & _
                             "         tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                             "                     tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id " & _
                             strWhere & " AND (tblDefProducts.status = 1) AND (ISNULL(tblDefProducts.Barcode_Print, 0) = 0)  " & _
                             "  ORDER BY  tblDefProducts.Product_number, tblDefSizes.field_code, tblDefCombinitions.field_code"
                End If
            Else
                ' For a real shop, the inventory join limits rows to items that shop holds with
                ' quantity > 0, and Qty holds that stock.
                If GetSystemConfigurationValue("product_code_only") = True Then
                    ' This form uses the number alone as the code. It includes the empty discount
                    ' and prePrice columns, and sorts by number, size and colour codes with their
                    ' sort_order values.
                    strSQL = " SELECT     tblProductItem.Product_Item_ID, tblDefProducts.Product_number AS [Product Code], tblDefProducts.item_name [Product Name],   " & _
                             " tblDefSizes.field_name [Size], tblDefCombinitions.field_name AS Colour, tblShopProductInventory.quantity AS Qty, tblDefProductPrice.product_price,        " & _
                             " tblDefProducts.Product_number, isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnull(tblDefCategory.field_name,'') AS Atbs2, ISNULL(tblDefDefects.field_name, '') AS Atbs3,(SELECT     config_value        FROM          tblRCMSConfiguration         WHERE      (config_no = 70)) AS Atbs4,''AS Atbs5,''AS Atbs6,'' as discount, '' as prePrice " & _
                             " FROM         tblProductItem INNER JOIN   tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                             "                      tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN    tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN " & _
                             "                      tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN  " & _
                             "                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN  " & _
                             "                      tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID LEFT OUTER JOIN  " & _
                             "                      tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id AND " & _
                             "    tblDefLineItems.line_item_id = tblDefCategory.line_item_id LEFT OUTER JOIN  " & _
                             "                      tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                             "                      tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id " & _
                             strWhere & "  AND (tblDefProducts.status = 1) AND (ISNULL(tblDefProducts.Barcode_Print, 0) = 0) AND (tblShopProductInventory.shop_id = " & intShopId & ") AND (tblShopProductInventory.quantity > 0) ORDER BY tblDefProducts.Product_number, tblDefProducts.sort_order, tblDefSizes.field_code, tblDefSizes.sort_order, tblDefCombinitions.field_code, tblDefCombinitions.sort_order"
                Else
                    ' This form uses number-sizecode-colourcode with shop stock. Unlike the other
                    ' three forms, it selects no discount or prePrice column, so FillBarcodeData
                    ' with a flag set would find no such column in these rows.
                    strSQL = " SELECT     tblProductItem.Product_Item_ID, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], tblDefProducts.item_name [Product Name],   " & _
                            " tblDefSizes.field_name [Size], tblDefCombinitions.field_name AS Colour, tblShopProductInventory.quantity AS Qty, tblDefProductPrice.product_price,        tblDefProducts.Product_number, isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnull(tblDefCategory.field_name,'') AS Atbs2, ISNULL(tblDefDefects.field_name, '') AS Atbs3,(SELECT     config_value        FROM          tblRCMSConfiguration         WHERE      (config_no = 70)) AS Atbs4,''AS Atbs5,''AS Atbs6  FROM         tblProductItem INNER JOIN   tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                            "                       tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN    tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN " & _
                            "                      tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN  " & _
                            "                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN  " & _
                            "                      tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID LEFT OUTER JOIN  " & _
                            "                      tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id AND " & _
                            "    tblDefLineItems.line_item_id = tblDefCategory.line_item_id LEFT OUTER JOIN  " & _
                            "                      tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                            "                      tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id " & _
                            strWhere & "  AND (tblDefProducts.status = 1) AND (ISNULL(tblDefProducts.Barcode_Print, 0) = 0) AND (tblShopProductInventory.shop_id = " & intShopId & ") AND (tblShopProductInventory.quantity > 0) ORDER BY tblDefProducts.Product_number, tblDefProducts.sort_order, tblDefSizes.field_code, tblDefSizes.sort_order, tblDefCombinitions.field_code, tblDefCombinitions.sort_order"
                End If
            End If


            ' One Fill call runs whichever of the four texts was chosen and returns the rows
            ' without adding any columns.
            Dim dt As New DataTable
            cmd = New SqlDataAdapter(strSQL, CON_STR)
            cmd.Fill(dt)

            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
