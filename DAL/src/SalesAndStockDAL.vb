Imports Microsoft.VisualBasic
Imports Utility, Model

''' <summary>
''' Builds a report table of sales per product item with one quantity and value column pair per
''' requested shop, and optional closing stock columns. Rows are pivoted so that each group of same
''' Code, Comb and Size holds its shops' figures in its first row. The table is then summed by the
''' chosen view and filtered for empty rows.
''' </summary>
Public Class SalesAndStockDAL

    ''' <summary>
    ''' to fetch data between two given dates
    ''' </summary>
    Public Function ShowRecords(ByVal dtFromDate As Date, ByVal dtToDate As Date, _
    ByVal strLineItems As String, ByVal strShops As String, ByVal blnProductCode As Boolean, _
    ByVal strCriteria As String, ByVal strViewOption As String, ByVal blnClosing As Boolean, _
    ByVal blnInTransist As Boolean, ByVal strView As String) As DataTable
        ' fetch records for the sales criteria form

        Dim strQuery, strFindRef As String
        ' dtRecord holds the sales query result and is widened in place with the per-shop columns.
        ' dt1 holds the closing stock rows when closing stock is requested.
        Dim dtRecord, dt1 As DataTable
        ' Running totals for the current Code/Comb/Size group; a new group resets all four, and a
        ' change of shop inside a group resets only the stock pair.
        Dim dblSalesQty, dblSalesValue, dblStockSum, dblStockValue As Double
        Dim dataLayerReports As DALReports
        Dim DsData As DataSet
        Dim strShopsArr() As String
        ' Under late binding "TRUE" converts to the Boolean True. In product-code mode Code is the
        ' bare product number; otherwise it joins number, size and combination, e.g. "P100-M-RED".
        If blnProductCode = "TRUE" Then
            strFindRef = "SELECT  Product_number AS Code, "
        Else
            strFindRef = "Select Product_number + '-' + [Size] + '-' + Comb AS Code, "
        End If
        ' The inner query left-joins every product item that has a current price (end_date null)
        ' to its sales in the range, so unsold items get Sales 0 and a null SaleValue. Sale value
        ' is qty × unit price − (product discount × qty + member discount × qty + market discount
        ' − adjustment); e.g. 2 × 100 − (5×2 + 3×2 + 10 − 4) = 178. Dates compare as yyyy-MM-dd
        ' text, so both end days count whole. An empty strShops drops the shop filter, and
        ' strLineItems goes into the IN list as given.
        strFindRef = strFindRef & "  item_name [Item Name], Comb, " & _
        "  [Size], " & _
         " (sum(Sales)  ) as Sales, " & _
         " (sum(SaleValue)) as SaleValue, Price, Shop_Name, Shop_ID, Product_Item_ID  " & _
         " FROM (SELECT dbo.tblDefProducts.Product_number, dbo.tblDefProducts.item_name,   " & _
         " dbo.tblDefSizes.field_code AS Size, dbo.tblDefCombinitions.field_code AS Comb, dbo.tblDefProducts.item_name AS [Product Name],    " & _
         " ISNULL(S.Sales, 0) AS Sales, S.SaleValue, S.Shop_ID, S.Shop_Code as Shop_Name,tblDefProductPrice.Product_Price as Price,tblProductItem.Product_Item_ID  " & _
         " FROM dbo.tblDefProducts INNER JOIN   dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN  " & _
         " dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  " & _
         " dbo.tblDefLineItems ON dbo.tblDefProducts.line_item_id = dbo.tblDefLineItems.line_item_id INNER JOIN  " & _
         " dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN " & _
         " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
         " left outer JOIN  (SELECT Shop_code, Shop_ID,    shop_name, Product_Item_ID, (ISNULL(SalesQty, 0)) AS Sales, (ISNULL(SalesAmount, 0)) - ((Discount) +  " & _
         " (Mem_Discount) + (mark_discount) - (adjustment_amount)) AS SaleValue " & _
         " FROM (SELECT tblDefShops.Shop_ID, '[' + tblDefShops.shop_code + ']   ' + tblDefShops.Shop_Name as Shop_Name,tblDefShops.shop_code, dbo.tblSalesLineItems.Product_Item_ID, ISNULL(dbo.tblSalesLineItems.qty, 0) AS SalesQty,  " & _
         " dbo.tblSalesLineItems.qty * dbo.tblSalesLineItems.Unit_price AS SalesAmount, ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0)  " & _
         " * ISNULL(dbo.tblSalesLineItems.qty, 0) AS Discount, ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0)  " & _
         " * ISNULL(dbo.tblSalesLineItems.qty, 0) AS Mem_Discount, ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0) AS mark_discount,  " & _
         " ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0) AS adjustment_amount " & _
         " FROM dbo.tblSales INNER JOIN dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND  " & _
         " dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id INNER JOIN " & _
         " dbo.tblProductItem ON dbo.tblSalesLineItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN " & _
         " dbo.tblDefProducts ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " & _
         " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id inner join tbldefshops on tblsales.shop_id = tbldefshops.shop_id " & _
         " WHERE (LEFT(CONVERT(varchar, dbo.tblSales.sale_date, 120), 10) between '" & dtFromDate.ToString("yyyy-MM-dd") & "' AND '" & dtToDate.ToString("yyyy-MM-dd") & "') " & _
         " " & IIf(strShops = "", "", "  AND tblSales.shop_id IN (" & strShops & ") ") & " And (dbo.tblDefProducts.line_item_id IN (" & strLineItems & ")) AND (dbo.tblDefProductPrice.end_date IS NULL)) ProductSales) S ON   " & _
         " dbo.tblProductItem.Product_Item_ID = S.Product_Item_ID "


        ' to add selection criteria on main query
        strFindRef = strFindRef & String.Format("Where {0} ", strCriteria)
        ' strCriteria is inserted as the entire body of the outer WHERE, so the caller must pass a
        ' complete, valid condition.
        strFindRef = strFindRef & " and tblDefProductPrice.End_DAte is null "


        ' Closes the derived table opened by the outer "FROM (" and names it summary.
        strFindRef = strFindRef & " ) summary "
        ' Shop_ID is in the grouping, so the result has one row per product item per shop that
        ' sold it, or a single row with null shop fields for unsold items.
        strFindRef = strFindRef & " GROUP BY Product_number, item_name, [Size], comb,  Price, Shop_Name, shop_id, Product_Item_ID "

        ' to arrange report data in different modes
        If strViewOption = "Color" Then
            ' These orderings keep rows of one Code/Comb/Size group adjacent for the pivot loop
            ' and keep equal view keys adjacent for SumOn. Any other view option adds no ORDER BY.
            strFindRef = strFindRef & " Order by Comb, Product_Item_ID, Shop_ID "
        ElseIf strViewOption = "Don't Sum" Then
            strFindRef = strFindRef & " Order by Product_Item_ID, Shop_ID "
        ElseIf strViewOption = "Product No." Then
            strFindRef = strFindRef & " Order by Product_number, Product_Item_ID, Shop_ID "
        ElseIf strViewOption = "Size" Then
            strFindRef = strFindRef & " Order by [Size],Product_Item_ID, Shop_ID "
        End If


        dtRecord = New DataTable
        dt1 = New DataTable
        dataLayerReports = New DALReports
        ' Parameters are Nothing because every value is already inside the SQL text.
        dtRecord = dataLayerReports.GetDataTable(strFindRef, Nothing, CommandType.Text)
        DsData = New DataSet
        ' The table is placed in DsData so that a relation to the closing stock table can be added
        ' later.
        DsData.Tables.Add(dtRecord)

        ' Each shop ID becomes the prefix of its report columns; e.g. "3,7" yields 3-Qty, 3-Val,
        ' 7-Qty and 7-Val.
        strShopsArr = Split(strShops, ",")
        ' When the sales query returns no rows this block is skipped and the function returns
        ' Nothing, so callers must handle that.
        If dtRecord.Rows.Count > 0 Then


            ' closing stock
            If blnClosing = True Then
                ' The procedure gets the end date, the raw shop list, the shop count (UBound + 1,
                ' so "3,7" gives 2) and the view option. Code below reads Product_Item_ID,
                ' Shop_Name and ClosingQty from its rows, and Include_InTransit also needs ShopID
                ' and ClosingValue.
                strQuery = " Exec SP_Get_ItemClosingBalance_MultipleShops '" & Format(dtToDate, "yyyy-MM-dd") & "', '" & strShops & "'," & UBound(strShopsArr) + 1 & ", '" & strViewOption & "'"
                dt1 = dataLayerReports.GetDataTable(strQuery, Nothing, CommandType.Text)

                ' get in transit stock on the basis of the given date
                If blnInTransist = True Then
                    ' In-transit stock is merged into the closing rows before they are attached to
                    ' the DataSet.
                    dt1 = Include_InTransit(dt1, dtToDate, dtFromDate, strShops)
                End If
                DsData.Tables.Add(dt1)
                ' createConstraints is False because Product_Item_ID repeats once per shop in
                ' dtRecord, so no unique parent key could be made on it.
                Dim objDsDR1 As DataRelation = New DataRelation("MyRelation", dtRecord.Columns("Product_Item_ID"), dt1.Columns("Product_Item_ID"), False)
                DsData.Relations.Add(objDsDR1)

            End If

            Dim dcstockqty, dcstockval, dcsales, dcsalesval, dctotalsaleqty, dctotalsaleval, dctotalstock, dctotalStockQty As DataColumn
            Dim iCols, ij, Cnt, chkSumOn As Integer
            Dim strFindProductId, strFindComb, strFindRef1, strFineShopId, strRowIndex As String
            Dim drResult() As DataRow
            Dim dr As DataRow
            ' Adds the per-shop columns in shop-list order after Product_Item_ID, the query's last
            ' column. The pivot loop starts from that position.
            For iCols = 0 To UBound(strShopsArr)
                dcsales = New DataColumn
                dcsales.DataType = GetType(Double)

                dcsalesval = New DataColumn
                dcsalesval.DataType = GetType(Double)

                ' The Contains checks stop a repeated ID in strShops from adding a second column
                ' with the same name, which DataTable would reject.
                If dtRecord.Columns.Contains(strShopsArr(iCols).ToString & "-Qty") = False Then
                    dcsales.ColumnName = strShopsArr(iCols).ToString & "-Qty"
                    dtRecord.Columns.Add(dcsales)
                End If
                If dtRecord.Columns.Contains(strShopsArr(iCols).ToString & "-Val") = False Then
                    dcsalesval.ColumnName = strShopsArr(iCols).ToString & "-Val"
                    dtRecord.Columns.Add(dcsalesval)
                End If

                ' The stock columns exist only in closing mode, which is why Cnt and the scan
                ' bounds below depend on blnClosing.
                If blnClosing = True Then
                    dcstockqty = New DataColumn
                    dcstockqty.DataType = GetType(Double)

                    dcstockval = New DataColumn
                    dcstockval.DataType = GetType(Double)
                    If dtRecord.Columns.Contains(strShopsArr(iCols).ToString & "-ST Qty") = False Then
                        dcstockqty.ColumnName = strShopsArr(iCols).ToString & "-ST Qty"
                        dtRecord.Columns.Add(dcstockqty)
                    End If
                    If dtRecord.Columns.Contains(strShopsArr(iCols).ToString & "-ST Val") = False Then
                        dcstockval.ColumnName = strShopsArr(iCols).ToString & "-ST Val"
                        dtRecord.Columns.Add(dcstockval)
                    End If
                End If

            Next

            ' From here strFindRef holds the current Code and strFindRef1 the Comb.
            ' strFindProductId holds the Size and strFindComb the shop name. strRowIndex holds the
            ' index of the group's first row, which receives all pivoted values.
            strRowIndex = ""
            strFindProductId = ""
            strFindComb = ""
            strFindRef1 = ""
            strFindRef = ""
            strFineShopId = ""


            dctotalsaleqty = New DataColumn
            dctotalsaleval = New DataColumn
            dctotalstock = New DataColumn
            dctotalStockQty = New DataColumn
            dctotalsaleqty.DataType = GetType(Double)
            dctotalsaleval.DataType = GetType(Double)
            dctotalstock.DataType = GetType(Double)
            dctotalStockQty.DataType = GetType(Double)

            ' The variable names are crossed with the column names, but all later reads and writes
            ' use the column names, so each total lands in the column its name states.
            dctotalsaleqty.ColumnName = "Total Sales Value"
            dctotalsaleval.ColumnName = "Total Sales Qty"
            ' The totals are added after the per-shop columns, so they are always the last two
            ' columns, or the last four in closing mode.
            If dtRecord.Columns.Contains("Total Sales Qty") = False Then
                dtRecord.Columns.Add(dctotalsaleval)
            End If
            If dtRecord.Columns.Contains("Total Sales Value") = False Then
                dtRecord.Columns.Add(dctotalsaleqty)
            End If

            If blnClosing = True Then
                dctotalstock.ColumnName = "Total Stock Value"
                dctotalStockQty.ColumnName = "Total Stock Qty"
                If dtRecord.Columns.Contains("Total Stock Qty") = False Then
                    dtRecord.Columns.Add(dctotalStockQty)
                End If
                If dtRecord.Columns.Contains("Total Stock Value") = False Then
                    dtRecord.Columns.Add(dctotalstock)
                End If
            End If

            Dim dtTemp As New DataTable
            If blnClosing = True Then
                ' Cnt keeps the trailing total columns out of the pivot loop. With 20 columns and
                ' no closing, the loop stops at index 17, leaving 18 and 19, the totals.
                Cnt = 5
            Else
                Cnt = 3
            End If

            If strViewOption = "Don't Sum" Then
                ' Both view options start at the column right after Product_Item_ID, which is the
                ' first per-shop column.
                chkSumOn = dtRecord.Columns.IndexOf("Product_Item_ID") + 1
            Else
                chkSumOn = dtRecord.Columns.IndexOf("Product_Item_ID") + 1
            End If
            ' Consecutive rows with the same Code, Comb and Size form one group. Each row copies
            ' its shop's sales into the group's first row and adds to the group totals.
            For ij = 0 To dtRecord.Rows.Count - 1
                If strFindRef = dtRecord.Rows(ij)("Code").ToString And strFindRef1 = dtRecord.Rows(ij)("Comb").ToString And strFindProductId = dtRecord.Rows(ij)("Size").ToString Then
                    If strFindComb = dtRecord.Rows(ij)("Shop_Name").ToString Then
                        ' next1 is the line right after this If, so the jump has the same effect
                        ' as falling through, and the running sums are kept.
                        GoTo next1
                    Else
                        ' Each row re-reads stock for every shop of the item from dt1. Resetting
                        ' here when the shop changes keeps the stock total from adding up once per
                        ' shop row. With shops 3 and 7 holding 4 and 6, each row rebuilds 10
                        ' instead of reaching 20.
                        dblStockValue = 0
                        dblStockSum = 0
                    End If
                Else
                    ' A new group starts: this row becomes the target row and all running sums
                    ' restart at zero.
                    strRowIndex = CStr(ij)
                    strFindRef = dtRecord.Rows(ij)("Code").ToString
                    strFindRef1 = dtRecord.Rows(ij)("Comb").ToString
                    strFindProductId = dtRecord.Rows(ij)("Size").ToString
                    strFindComb = dtRecord.Rows(ij)("Shop_Name").ToString
                    dblSalesValue = 0
                    dblSalesQty = 0
                    dblStockValue = 0
                    dblStockSum = 0
                End If
next1:
                For iCols = chkSumOn To dtRecord.Columns.Count - Cnt ' to sum rows comb wise
                    ' Sales columns end in the four characters "-Qty" or "-Val", so "3-Qty" is cut
                    ' to "3". A value is placed only when that prefix equals the row's Shop_Name
                    ' text.
                    If dtRecord.Rows(ij)("Shop_Name").ToString = Mid(dtRecord.Columns(iCols).ColumnName, 1, Len(dtRecord.Columns(iCols).ColumnName) - 4) Then
                        If Right(dtRecord.Columns(iCols).ColumnName, 3) = "Qty" Then
                            ' The value is written to the group's first row and not to row ij,
                            ' which is how a group collapses onto one row.
                            dtRecord.Rows(CInt(strRowIndex))(iCols) = dtRecord.Rows(ij)("Sales").ToString
                            dblSalesQty = dblSalesQty + CDbl(dtRecord.Rows(ij)("Sales").ToString)
                        ElseIf Right(dtRecord.Columns(iCols).ColumnName, 3) = "Val" Then
                            dtRecord.Rows(CInt(strRowIndex))(iCols) = dtRecord.Rows(ij)("SaleValue").ToString
                            ' The string from ToString is converted to Double implicitly under
                            ' late binding.
                            dblSalesValue = dblSalesValue + dtRecord.Rows(ij)("SaleValue").ToString
                        End If
                    End If
                    If blnClosing = True Then
                        If Right(dtRecord.Columns(iCols).ColumnName, 6) = "ST Qty" Or Right(dtRecord.Columns(iCols).ColumnName, 6) = "ST Val" Then

                            ' Builds a DataTable filter such as "Product_Item_ID =42", which
                            ' returns that item's closing rows for every shop.
                            strFineShopId = "Product_Item_ID =" & dtRecord.Rows(ij)("Product_Item_ID")
                            drResult = dt1.Select(strFineShopId)
                            ' A non-zero Length converts to True, so the scan runs only when dt1
                            ' has rows for the item.
                            If drResult.Length Then
                                For Each dr In drResult
                                    ' Stock columns end in the seven characters "-ST Qty" or "-ST
                                    ' Val", so "3-ST Val" is cut to "3" and compared with the
                                    ' closing row's Shop_Name.
                                    If dr("Shop_Name").ToString = Mid(dtRecord.Columns(iCols).ColumnName, 1, Len(dtRecord.Columns(iCols).ColumnName) - 7) Then
                                        If Right(dtRecord.Columns(iCols).ColumnName, 6) = "ST Qty" Then
                                            dtRecord.Rows(CInt(strRowIndex))(iCols) = IIf(IsDBNull(dr("ClosingQty")), 0, dr("ClosingQty"))
                                            dblStockSum = dblStockSum + IIf(IsDBNull(dr("ClosingQty")), 0, dr("ClosingQty"))
                                        ElseIf Right(dtRecord.Columns(iCols).ColumnName, 6) = "ST Val" Then
                                            ' Stock value is the closing quantity times this row's
                                            ' current Price, not the procedure's ClosingValue;
                                            ' e.g. 4 × 250 = 1000. A null ClosingQty counts as 0.
                                            dtRecord.Rows(CInt(strRowIndex))(iCols) = IIf(IsDBNull(dr("ClosingQty")), 0, dr("ClosingQty")) * dtRecord.Rows(ij)("Price").ToString
                                            dblStockValue = dblStockValue + IIf(IsDBNull(dr("ClosingQty")), 0, dr("ClosingQty")) * dtRecord.Rows(ij)("Price").ToString
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next

                ' The totals are rewritten after every row, so after the group's last row its
                ' first row holds the full group totals. Val turns the saved index string back
                ' into a number.
                dtRecord.Rows(Val(strRowIndex & ""))("Total Sales Value") = dblSalesValue
                dtRecord.Rows(Val(strRowIndex & ""))("Total Sales Qty") = dblSalesQty
                If blnClosing = True Then
                    dtRecord.Rows(Val(strRowIndex & ""))("Total Stock Value") = dblStockValue
                    dtRecord.Rows(Val(strRowIndex & ""))("Total Stock Qty") = dblStockSum
                End If
            Next

            ' These helper columns are only needed for pivoting. The other rows of each group keep
            ' nulls in the per-shop and total columns, which later summing treats as 0.
            dtRecord.Columns.Remove("Shop_ID")
            dtRecord.Columns.Remove("Sales")
            dtRecord.Columns.Remove("SaleValue")
            dtRecord.Columns.Remove("Shop_Name")

            ' colour, size and product view
            If strViewOption = "Don't Sum" Then
            Else
                ' Price is kept only in the unsummed view, where each row is still a single
                ' product item.
                dtRecord.Columns.Remove("Price")
            End If
            ' Each view keeps the column SumOn groups on: Comb for Color, Size for Size and Code
            ' for Product No. Removing it would make SumOn fail.
            If strViewOption = "Color" Then
                dtRecord.Columns.Remove("Code")
                dtRecord.Columns.Remove("Size")
                dtRecord.Columns.Remove("Item Name")
            ElseIf strViewOption = "Size" Then
                dtRecord.Columns.Remove("Code")
                dtRecord.Columns.Remove("Comb")
                dtRecord.Columns.Remove("Item Name")
            ElseIf strViewOption = "Product No." Then
                dtRecord.Columns.Remove("Size")
                dtRecord.Columns.Remove("Comb")
            End If

            Dim dblTotalSaleVal, dblTotalSaleStock As Double

            dblTotalSaleVal = 0
            dblTotalSaleStock = 0

            Dim dtTempFinal As New DataTable
            ' Clone copies only the schema. If strViewOption matches none of the four options,
            ' this empty table is what goes on.
            dtTempFinal = dtRecord.Clone()
            Dim blnRowEmpty As Boolean = False
            Dim dtSumON As New DataTable
            ' SumOn reads from a separate copy of the data, so dtRecord itself stays unchanged.
            dtSumON = dtRecord.Copy
            ' sum rows by the view option
            If strViewOption = "Don't Sum" Then
                dtTempFinal = SumOn(dtSumON, "All")
            ElseIf strViewOption = "Color" Then
                dtTempFinal = SumOn(dtSumON, "Comb")

            ElseIf strViewOption = "Size" Then
                dtTempFinal = SumOn(dtSumON, "Size")

            ElseIf strViewOption = "Product No." Then
                dtTempFinal = SumOn(dtSumON, "Code")
            End If


            ' delete or show empty rows

            If strView = "Delete Empty Rows" Then
                ' Mode 0 keeps rows with any non-zero figure, and mode 1 keeps only rows whose
                ' figures are all zero. Any other strView returns the summed table unfiltered.
                dtTempFinal = ReportViewOption(dtTempFinal, 0, blnClosing, strViewOption)
            ElseIf strView = "Show Empty Rows" Then
                dtTempFinal = ReportViewOption(dtTempFinal, 1, blnClosing, strViewOption)
            End If
            Return dtTempFinal
        End If
    End Function

    ''' <summary>
    ''' check for empty rows
    ''' </summary>
    Private Function ReportViewOption(ByVal objDt As DataTable, ByVal intShow As Integer, ByVal blnClosing As Boolean, ByVal strViewOption As String) As DataTable

        Dim strID As String = ""
        Dim drNew As DataRow
        Dim i As Integer
        Dim blnEmpty As Boolean
        Dim Cnt As Integer
        Dim intColumn, j, intSumOn As Integer
        Dim dtTemp1 As New DataTable
        ' Only the schema is cloned; kept rows are copied in through their ItemArray values.
        dtTemp1 = objDt.Clone()


        If blnClosing = True Then
            ' The scan runs from the first per-shop column through Total Sales Qty, which sits at
            ' Count − 2 without closing or Count − 4 with it. For shops 3 and 7 without closing,
            ' it checks 3-Qty, 3-Val, 7-Qty, 7-Val and Total Sales Qty, but not Total Sales Value.
            Cnt = objDt.Columns.Count - 4
        Else
            Cnt = objDt.Columns.Count - 2
        End If

        If strViewOption = "Don't Sum" Then
            intSumOn = objDt.Columns.IndexOf("Product_Item_ID") + 1
        Else
            intSumOn = objDt.Columns.IndexOf("Product_Item_ID") + 1
        End If

        blnEmpty = False
        For i = 0 To objDt.Rows.Count - 1

            ' The closing and non-closing branches apply the same test; only the upper scan bound
            ' set above differs.
            If blnClosing = True Then
                If intShow = 0 Then ' delete empty rows
                    For intColumn = intSumOn To Cnt
                        ' Appending "" turns a DBNull into an empty string, which Val reads as 0,
                        ' so null cells count as empty.
                        If Val(objDt.Rows(i)(intColumn) & "") = 0 Then
                            blnEmpty = False
                        Else
                            blnEmpty = True
                            Exit For
                        End If
                    Next
                    If blnEmpty = True Then
                        drNew = dtTemp1.NewRow
                        ' Rows.Add with an ItemArray creates a new row in dtTemp1 with the same
                        ' values.
                        dtTemp1.Rows.Add(objDt.Rows(i).ItemArray)

                    End If
                Else
                    ' The flag becomes True at the first non-zero cell and stops the scan; only
                    ' rows whose scan found no such cell are kept.
                    For j = intSumOn To Cnt
                        If Val(objDt.Rows(i)(j) & "") <> 0 Then
                            blnEmpty = True
                            Exit For
                        Else
                            blnEmpty = False
                        End If
                    Next

                    ' show empty rows
                    If blnEmpty = False Then
                        drNew = dtTemp1.NewRow
                        dtTemp1.Rows.Add(objDt.Rows(i).ItemArray)
                    End If
                End If
            Else
                If intShow = 0 Then ' delete empty rows
                    For intColumn = intSumOn To Cnt
                        If Val(objDt.Rows(i)(intColumn) & "") = 0 Then
                            blnEmpty = False
                        Else
                            blnEmpty = True
                            Exit For
                        End If
                    Next
                    If blnEmpty = True Then
                        drNew = dtTemp1.NewRow
                        dtTemp1.Rows.Add(objDt.Rows(i).ItemArray)
                    End If
                Else
                    For j = intSumOn To Cnt
                        If Val(objDt.Rows(i)(j) & "") <> 0 Then
                            blnEmpty = True
                            Exit For
                        Else
                            blnEmpty = False
                        End If
                    Next

                    ' show empty rows
                    If blnEmpty = False Then
                        drNew = dtTemp1.NewRow
                        dtTemp1.Rows.Add(objDt.Rows(i).ItemArray)
                    End If
                End If
            End If

        Next
        Return dtTemp1
    End Function

    ''' <summary>
    ''' Sum function
    ''' </summary>
    Private Function SumOn(ByVal objDt As DataTable, ByVal ViewOption As String) As DataTable
        Dim strID As String = ""
        Dim strRowIndex As String = ""
        Dim drNew As DataRow
        Dim intDataRow, intDataColumn As Integer
        Dim dtTempSum As New DataTable

        ' The result starts with objDt's columns and no rows.
        dtTempSum = objDt.Clone()

        ' "All" returns an unchanged copy, so the unsummed view keeps one row per product item.
        If Not ViewOption = "All" Then

            ' Consecutive rows with equal key values merge into one output row. Correct totals
            ' depend on the ORDER BY that keeps equal keys adjacent; a key that reappears later
            ' starts a new row.
            For intDataRow = 0 To objDt.Rows.Count - 1
                If Not strID = objDt.Rows(intDataRow)(ViewOption) Then
                    drNew = dtTempSum.NewRow
                    dtTempSum.Rows.Add(objDt.Rows(intDataRow).ItemArray)
                    strID = objDt.Rows(intDataRow)(ViewOption)

                    ' strRowIndex tracks the last row added to dtTempSum. For keys RED, RED, BLUE
                    ' it is 0, stays 0 while the second RED is summed in, and then becomes 1.
                    If intDataRow = 0 Then
                        strRowIndex = intDataRow
                    Else
                        strRowIndex = CDbl(strRowIndex) + 1
                    End If

                Else
                    ' Every column after Product_Item_ID is summed, including the total columns,
                    ' with DBNull counted as 0; e.g. 3-Qty values 2 and null give 2.
                    For intDataColumn = objDt.Columns.IndexOf("Product_Item_ID") + 1 To objDt.Columns.Count - 1
                        dtTempSum.Rows(CInt(strRowIndex))(intDataColumn) = IIf(IsDBNull(dtTempSum.Rows(CInt(strRowIndex))(intDataColumn)), 0, dtTempSum.Rows(CInt(strRowIndex))(intDataColumn)) + IIf(IsDBNull(objDt.Rows(intDataRow)(intDataColumn)), 0, objDt.Rows(intDataRow)(intDataColumn))
                    Next
                    strID = objDt.Rows(intDataRow)(ViewOption)

                End If
            Next
        Else
            dtTempSum = objDt.Copy
        End If
        Return dtTempSum
    End Function

#Region "Include in transit for given date."
    ''' <summary>
    ''' Adds stock that was dispatched to the given shops but not yet received into the closing
    ''' stock table, and returns the same table.
    ''' </summary>
    Private Function Include_InTransit(ByVal ObjDataTableClosing As DataTable, ByVal dtToDate As Date, _
                                        ByVal dtFromDate As Date, ByVal strShopsID As String) As DataTable

        Dim strSQLINTRANSIT As String = ""
        Dim drTempClosing, drNewClosing As DataRow
        Dim dtInTransit As DataTable
        Dim intDataRow As Integer
        Dim dcolArray(1) As DataColumn
        Dim dblCloseingQty, dblClosingValue As Double
        Dim dblInTransQty, dbInTransValue As Double

        ' For each receiving shop and item, the query sums the quantities dispatched in the date
        ' range (inclusive) on transfers that are Dispatched and still Awaited. It values them at
        ' the price valid on the end date. The final filter on InTransit.product_item_id drops the
        ' rows the right outer joins add for shops with nothing in transit. strShopsID goes into
        ' an IN list as given.
        strSQLINTRANSIT = "SELECT  InTransit.Product_item_id,   tblDefProducts.product_id, tblDefProducts.Product_number,  " & _
                          "InTransit.InTran_Qty, InTransit.InTran_Qty * product_price InTrans_Value, tbldefshops.shop_code,  " & _
                          "InTransit.Shop_ID, tbldefsizes.field_code size, tbldefcombinitions.field_code comb  " & _
                          "FROM tblDefProducts INNER JOIN tblDefCombinitions INNER JOIN " & _
                          " tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_id INNER JOIN " & _
                          " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id ON tblDefProducts.product_id = tblProductItem.Product_ID " & _
                          " right outer join (SELECT tblStrs.receive_shop_id AS Shop_ID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS InTran_Qty  " & _
                          " FROM tblStrItems INNER JOIN tblStrs ON " & _
                          " tblStrItems.str_id = tblStrs.str_id  " & _
                          " WHERE (tblStrs.receive_shop_id In (" & strShopsID & ")) and (tblStrs.dispatch_status = 'Dispatched') AND " & _
                          "  (tblStrs.receive_status = 'Awaited') AND (tblStrs.dispatch_date BETWEEN '" & dtFromDate.ToString("yyyy-MM-dd") & "'  AND '" & dtToDate.ToString("yyyy-MM-dd") & "') " & _
                          " GROUP BY tblStrs.receive_shop_id, tblStrItems.Product_Item_ID) InTransit " & _
                          " on tblProductItem.product_item_id = InTransit.Product_item_id right outer join tbldefshops on " & _
                          " Intransit.shop_id = tbldefshops.shop_id inner join " & _
                          " (SELECT product_price, start_date, end_date, product_item_id " & _
                          " FROM tblDefProductPrice  " & _
                          " WHERE (start_date <= '" & dtToDate.ToString("yyyy-MM-dd") & "') AND ((end_date >=    '" & dtToDate.ToString("yyyy-MM-dd") & "') OR end_date IS NULL))  Price " & _
                          " on InTransit.product_item_id = price.product_item_id  where InTransit.product_item_id is not null "

        Dim objDalog As DALReports = New DALReports
        dtInTransit = objDalog.GetDataTable(strSQLINTRANSIT, Nothing, CommandType.Text)

        'Assign primary Key
        dcolArray(0) = ObjDataTableClosing.Columns("Product_Item_ID")
        ' The key pairs item with shop. The closing table must already have unique, non-null
        ' pairs, or adding the primary key throws.
        dcolArray(1) = ObjDataTableClosing.Columns("ShopID")
        ObjDataTableClosing.Constraints.Add("PK", dcolArray, True)

        'Find in Transit stock in closing base on Product_Item_ID and Shop_ID
        If dtInTransit.Rows.Count > 0 Then

            ' Each in-transit row either becomes a new closing row or is added onto the matching
            ' one.
            For intDataRow = 0 To dtInTransit.Rows.Count - 1

                Dim arrFindkey(1) As String
                ' Rows.Find converts these string values to the key columns' types.
                arrFindkey(0) = dtInTransit.Rows(intDataRow)("Product_Item_ID")
                arrFindkey(1) = dtInTransit.Rows(intDataRow)("Shop_ID")

                'find in transit data in closing data table
                drTempClosing = ObjDataTableClosing.Rows.Find(arrFindkey)

                'If not found in closing data table in transit stock Add row into closing data table
                If drTempClosing Is Nothing Then

                    ' Shop_Name is filled from the shop code so new rows match like the
                    ' procedure's rows do when ShowRecords compares names with column prefixes.
                    drNewClosing = ObjDataTableClosing.NewRow
                    drNewClosing("Comb") = dtInTransit.Rows(intDataRow)("comb").ToString
                    drNewClosing("size") = dtInTransit.Rows(intDataRow)("size").ToString
                    drNewClosing("Product_id") = dtInTransit.Rows(intDataRow)("Product_id").ToString
                    drNewClosing("Product_item_id") = dtInTransit.Rows(intDataRow)("Product_item_id").ToString
                    drNewClosing("Product_number") = dtInTransit.Rows(intDataRow)("Product_number").ToString
                    drNewClosing("ClosingQty") = dtInTransit.Rows(intDataRow)("InTran_Qty").ToString
                    drNewClosing("ClosingValue") = dtInTransit.Rows(intDataRow)("InTrans_Value").ToString
                    drNewClosing("ShopID") = dtInTransit.Rows(intDataRow)("Shop_ID").ToString
                    drNewClosing("Shop_Name") = dtInTransit.Rows(intDataRow)("shop_code").ToString
                    ObjDataTableClosing.Rows.Add(drNewClosing)
                Else
                    'IF Primaty Key same as find in transit stock in closing data table

                    If Not drTempClosing Is Nothing Then
                        ' Nulls and empty strings count as 0 on both sides. For example, closing
                        ' 10 plus in-transit 4 becomes 14, and value 2500 plus 1000 becomes 3500.
                        If IsDBNull(drTempClosing("ClosingQty")) Then
                            dblCloseingQty = 0
                        ElseIf drTempClosing("ClosingQty").ToString = "" Then
                            dblCloseingQty = 0
                        Else
                            dblCloseingQty = drTempClosing("ClosingQty")
                        End If
                    Else
                        dblCloseingQty = 0
                    End If

                    If IsDBNull(dtInTransit.Rows(intDataRow)("InTran_Qty")) Then
                        dblInTransQty = 0
                    ElseIf dtInTransit.Rows(intDataRow)("InTran_Qty").ToString = "" Then
                        dblInTransQty = 0
                    Else
                        dblInTransQty = dtInTransit.Rows(intDataRow)("InTran_Qty")
                    End If

                    If Not drTempClosing Is Nothing Then
                        If IsDBNull(drTempClosing("ClosingValue")) Then
                            dblClosingValue = 0
                        ElseIf drTempClosing("ClosingValue").ToString = "" Then
                            dblClosingValue = 0
                        Else
                            dblClosingValue = drTempClosing("ClosingValue")
                        End If
                    Else
                        dblClosingValue = 0
                    End If

                    If IsDBNull(dtInTransit.Rows(intDataRow)("InTrans_Value")) Then
                        dbInTransValue = 0
                    ElseIf dtInTransit.Rows(intDataRow)("InTrans_Value").ToString = "" Then
                        dbInTransValue = 0
                    Else
                        dbInTransValue = dtInTransit.Rows(intDataRow)("InTrans_Value")
                    End If

                    'Find in Transit stock value and qty and add in Closing stock
                    drTempClosing("ClosingQty") = dblCloseingQty + dblInTransQty
                    drTempClosing("ClosingValue") = dblClosingValue + dbInTransValue

                End If
            Next

        End If
        ' AcceptChanges marks the added and changed rows as unchanged before the table is
        ' returned.
        Call ObjDataTableClosing.AcceptChanges()

        Return ObjDataTableClosing
    End Function
#End Region

End Class
