''' <summary>
''' Builds a grid of monthly net revenue for up to three years from sales line items, and can copy
''' such a grid into a staging table. GenerateReport runs one joined sales query, narrowed by a SQL
''' condition from the caller. It then adds each line's net revenue into one DataTable row per
''' requested year, with one column per month, and uses AddDataRow to start those rows at zero.
''' GenerateGraphicalReport takes that returned table and, inside one transaction, clears
''' tblTempSalesTrendAnalysis and writes one row per year and month. The methods share no state; the
''' caller passes the first result to the second.
''' </summary>
Public Class AtsSalesTrendAnalysisDAL

    ''' <summary>
    ''' Returns at most three rows, in the order current year, last year, second-last year. Each row
    ''' holds summed net revenue per month for sales whose sale_date year, as text, equals that
    ''' parameter. Years are compared as exact strings, so a padded value such as " 2023" passes the
    ''' blank check yet matches no sale. A Nothing value for any parameter throws on Trim.
    ''' </summary>
    Public Function GenerateReport(ByVal strCriteria As String, ByVal strCurrYear As String, ByVal strLastYear As String, ByVal strSecondLastYear As String) As DataTable
        Try
            Dim rptDataSet As DataTable = New DataTable

            ' Joins each sale to its line items, shop, product item, product, size and colour
            ' combination. isnull turns missing amounts into 0, so the arithmetic below never
            ' meets DBNull. Product and member discounts are multiplied by qty, while the market
            ' and adjustment discounts are taken as stored.
            Dim strSQL As String = "SELECT  tblDefShops.shop_id,tblDefShops.shop_name, tblSales.sale_date,tblSales.sale_id, " & _
                                   " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode , " & _
                                   " tbldefproducts.item_name as ProductName, tblDefSizes.field_name as Size, tblDefCombinitions.field_name as Colour, " & _
                                   " isnull(tblSalesLineItems.product_discount_amount,0)* isnull(tblSalesLineItems.qty,0) as Discount, " & _
                                   " isnull(tblSalesLineItems.qty,0) as qty, isnull((tblSalesLineItems.unit_price*tblSalesLineItems.qty),0) as SalesAmt, isnull(tblSalesLineItems.mem_discount_amount,0)* isnull(tblSalesLineItems.qty,0) as Mem_Discount, " & _
                                   " isnull(tblSalesLineItems.product_mkt_Discount,0) as mark_discount, " & _
                                   " isnull(tblSalesLineItems.product_adj_Discount,0) adjustment_amount,  " & _
                                   " replace(isnull(tblSales.NT_amount,1),0,1) as nt_amount" & _
                                   " FROM tblSales, tblSalesLineItems, tblDefShops, tblProductItem, tblDefLineItems, tblDefProducts, tblDefSizes, " & _
                                   " tblDefCombinitions " & _
                                   " WHERE tblSales.sale_id = tblSalesLineItems.sale_id " & _
                                   " AND tblSales.shop_id = tblSalesLineItems.shop_id " & _
                                   " AND tblDefShops.shop_id = tblSales.shop_id " & _
                                   " AND tblSalesLineItems.product_item_id = tblProductItem.product_item_id " & _
                                   " AND tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                                   " AND tblDefProducts.Product_ID = tblProductItem.Product_ID " & _
                                   " AND tblDefSizes.size_id = tblProductItem.size_id " & _
                                   " AND tblDefCombinitions.Combinition_ID = tblProductItem.Combinition_ID " & _
                                   " AND tblDefProducts.line_item_id = tblDefLineItems.line_item_id "

            ' strCriteria is appended verbatim after AND, so it must be a complete SQL condition
            ' over the joined tables, such as a shop or date-range filter. An empty or all-space
            ' value adds no filter.
            If strCriteria.Trim.Length > 0 Then
                strSQL &= " AND " & strCriteria
            End If


            ' The ordering does not change the totals, because each line is simply added to its
            ' month cell.
            strSQL &= " Order By tblDefShops.shop_name,tblSales.sale_id,LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)"
            ' The adapter opens and closes its own connection around Fill, so no connection stays
            ' held after this call.
            Dim adapter = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            adapter.Fill(rptDataSet)


            ' Result grid: a text Year column plus twelve Double month columns. Their names are
            ' the keys used by the loop below and by GenerateGraphicalReport.
            Dim dt As New DataTable

            Dim cYear As New DataColumn("Year")
            Dim cJan As New DataColumn("Jan", GetType(Double))
            Dim cFeb As New DataColumn("Feb", GetType(Double))
            Dim cMar As New DataColumn("Mar", GetType(Double))
            Dim cApr As New DataColumn("Apr", GetType(Double))
            Dim cMay As New DataColumn("May", GetType(Double))
            Dim cJun As New DataColumn("Jun", GetType(Double))
            Dim cJul As New DataColumn("Jul", GetType(Double))
            Dim cAug As New DataColumn("Aug", GetType(Double))
            Dim cSep As New DataColumn("Sep", GetType(Double))
            Dim cOct As New DataColumn("Oct", GetType(Double))
            Dim cNov As New DataColumn("Nov", GetType(Double))
            Dim [cDec] As New DataColumn("Dec", GetType(Double))

            dt.Columns.Add(cYear)
            dt.Columns.Add(cJan)
            dt.Columns.Add(cFeb)
            dt.Columns.Add(cMar)
            dt.Columns.Add(cApr)
            dt.Columns.Add(cMay)
            dt.Columns.Add(cJun)
            dt.Columns.Add(cJul)
            dt.Columns.Add(cAug)
            dt.Columns.Add(cSep)
            dt.Columns.Add(cOct)
            dt.Columns.Add(cNov)
            dt.Columns.Add([cDec])

            ' Row positions are fixed: index 0 is the current year, index 1 last year and index 2
            ' the second-last year. A blank current or last year still gets a placeholder row with
            ' an empty Year so those indexes stay valid; placeholders are removed at the end.
            If strCurrYear.Trim.Length > 0 Then
                AddDataRow(dt, strCurrYear)
            Else
                AddDataRow(dt, "")
            End If

            If strLastYear.Trim.Length > 0 Then
                AddDataRow(dt, strLastYear)
            Else
                AddDataRow(dt, "")
            End If

            ' A blank second-last year gets no row at all. Index 2 is then never written, because
            ' a sale's year text is never empty or all spaces and so cannot equal the blank
            ' parameter.
            If strSecondLastYear.Trim.Length > 0 Then
                AddDataRow(dt, strSecondLastYear)
            End If

            Dim rsRev As Double = 0

            For Each dr As DataRow In rptDataSet.Rows

                rsRev = 0
                ' Net revenue for one line is gross minus the four discounts. For example,
                ' unit_price 100 and qty 3 give SalesAmt 300. Per-unit product and member
                ' discounts of 5 and 2 give Discount 15 and Mem_Discount 6. With adjustment 4 and
                ' market discount 10, the line adds 300 - (15 + 6 + 4 + 10) = 265 to its month.
                rsRev = Val(dr("SalesAmt")) - (Val(dr("Discount")) + Val(dr("Mem_Discount")) + Val(dr("adjustment_amount")) + Val(dr("mark_discount")))

                ' The month picks the column and the year text picks the row, and every Case
                ' repeats the same three-way test. Because of the ElseIf chain, if two year
                ' parameters are equal, matching sales go only to the earlier row. Sales in none
                ' of the requested years are skipped. The date is converted through its string
                ' form, so both steps use the current culture.
                Select Case Month(Convert.ToDateTime(dr("sale_date").ToString()).Date)
                    Case 1
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            ' The cell is read back through ToString and Val and then added to, so
                            ' it accumulates over every line for that month and year. It starts
                            ' from the 0 set in AddDataRow.
                            dt.Rows(0)("Jan") = Val(dt.Rows(0)("Jan").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Jan") = Val(dt.Rows(1)("Jan").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Jan") = Val(dt.Rows(2)("Jan").ToString) + rsRev
                        End If
                    Case 2
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Feb") = Val(dt.Rows(0)("Feb").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Feb") = Val(dt.Rows(1)("Feb").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Feb") = Val(dt.Rows(2)("Feb").ToString) + rsRev
                        End If
                    Case 3
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Mar") = Val(dt.Rows(0)("Mar").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Mar") = Val(dt.Rows(1)("Mar").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Mar") = Val(dt.Rows(2)("Mar").ToString) + rsRev

                        End If
                    Case 4
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Apr") = Val(dt.Rows(0)("Apr").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Apr") = Val(dt.Rows(1)("Apr").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Apr") = Val(dt.Rows(2)("Apr").ToString) + rsRev

                        End If
                    Case 5
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("May") = Val(dt.Rows(0)("May").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("May") = Val(dt.Rows(1)("May").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("May") = Val(dt.Rows(2)("May").ToString) + rsRev

                        End If
                    Case 6
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Jun") = Val(dt.Rows(0)("Jun").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Jun") = Val(dt.Rows(1)("Jun").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Jun") = Val(dt.Rows(2)("Jun").ToString) + rsRev

                        End If
                    Case 7
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Jul") = Val(dt.Rows(0)("Jul").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Jul") = Val(dt.Rows(1)("Jul").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Jul") = Val(dt.Rows(2)("Jul").ToString) + rsRev

                        End If

                    Case 8
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Aug") = Val(dt.Rows(0)("Aug").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Aug") = Val(dt.Rows(1)("Aug").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Aug") = Val(dt.Rows(2)("Aug").ToString) + rsRev

                        End If
                    Case 9
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Sep") = Val(dt.Rows(0)("Sep").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Sep") = Val(dt.Rows(1)("Sep").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Sep") = Val(dt.Rows(2)("Sep").ToString) + rsRev

                        End If
                    Case 10
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Oct") = Val(dt.Rows(0)("Oct").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Oct") = Val(dt.Rows(1)("Oct").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Oct") = Val(dt.Rows(2)("Oct").ToString) + rsRev

                        End If
                    Case 11
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Nov") = Val(dt.Rows(0)("Nov").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Nov") = Val(dt.Rows(1)("Nov").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Nov") = Val(dt.Rows(2)("Nov").ToString) + rsRev

                        End If
                    Case 12
                        If Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strCurrYear Then
                            dt.Rows(0)("Dec") = Val(dt.Rows(0)("Dec").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strLastYear Then
                            dt.Rows(1)("Dec") = Val(dt.Rows(1)("Dec").ToString) + rsRev
                        ElseIf Year(Convert.ToDateTime(dr("sale_date").ToString()).Date).ToString = strSecondLastYear Then
                            dt.Rows(2)("Dec") = Val(dt.Rows(2)("Dec").ToString) + rsRev

                        End If

                End Select


            Next
            ' Walks backwards so RemoveAt does not shift rows that have not been checked yet.
            ' Dropping placeholders moves the remaining rows up, so callers cannot rely on fixed
            ' positions in the returned table: with a blank current year, the first returned row
            ' is last year.
            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                If dt.Rows(i)("Year").ToString.Length = 0 Then dt.Rows.RemoveAt(i)
            Next
            Return dt

        Catch eX As Exception
            Throw eX
        End Try
    End Function


    ''' <summary>
    ''' Appends one row with the given year label and all twelve months set to 0. This way the first
    ''' addition starts from a number, and every cell holds a value when the table is copied out. An
    ''' empty label marks a placeholder that GenerateReport removes before returning.
    ''' </summary>
    Private Sub AddDataRow(ByVal dtReport As DataTable, ByVal strYear As String)
        Dim dRow As DataRow


        dRow = dtReport.NewRow
        dRow("Year") = strYear

        dRow("Jan") = 0
        dRow("Feb") = 0
        dRow("Mar") = 0
        dRow("Apr") = 0
        dRow("May") = 0
        dRow("Jun") = 0
        dRow("Jul") = 0
        dRow("Aug") = 0
        dRow("Sep") = 0
        dRow("Oct") = 0
        dRow("Nov") = 0
        dRow("Dec") = 0

        dtReport.Rows.Add(dRow)
    End Sub

    ''' <summary>
    ''' Replaces the whole contents of tblTempSalesTrendAnalysis with the given grid, writing twelve
    ''' rows per input row, so three years yield 36 inserts. dtResults must have a Year column and
    ''' month columns named as in GenerateReport, or the column lookups throw inside the
    ''' transaction.
    ''' </summary>
    Public Shared Sub GenerateGraphicalReport(ByVal dtResults As DataTable)
        ' The connection is opened before the Try, so a failure to open propagates without any
        ' rollback attempt. Once open, the connection is disposed in Finally on every path.
        Dim CON As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        CON.Open()
        ' The delete and every insert below run on this one transaction. A failure partway through
        ' therefore leaves the table as it was before the call.
        Dim SQLTran As SqlClient.SqlTransaction = CON.BeginTransaction
        Try

            Dim strSQL As String
            strSQL = "Delete from tblTempSalesTrendAnalysis"

            ' Clearing must come first: the inserts never check for existing rows, so without this
            ' delete each call would add another set of year and month rows beside the old ones.
            Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, Nothing, 0))

            For Each drResults As DataRow In dtResults.Rows
                'Jan-Dec
                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Jan',@Rev)"
                ' Each statement fixes the month name as a literal and binds only the year label
                ' and that month's revenue as parameters. The same pattern repeats for all twelve
                ' months in calendar order.
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Jan"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Feb',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Feb"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Mar',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Mar"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Apr',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Apr"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'May',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("May"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Jun',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Jun"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Jul',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Jul"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Aug',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Aug"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Sep',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Sep"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Oct',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Oct"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Nov',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Nov"))}, 0))

                strSQL = "Insert into tblTempSalesTrendAnalysis(mYear, mMonth, Rev) VALUES(@Year,'Dec',@Rev)"
                Convert.ToInt16(SQLHelper.ExecuteNonQuery(SQLTran, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Year", drResults("Year")), New SqlClient.SqlParameter("@Rev", drResults("Dec"))}, 0))

            Next

            ' Commits only after every row of dtResults has been written. An empty dtResults still
            ' commits the delete, which leaves the table empty.
            SQLTran.Commit()
        Catch eX As Exception
            ' A failure in the delete or in any insert undoes all work done in this call, and the
            ' exception is then rethrown to the caller.
            SQLTran.Rollback()
            Throw eX
        Finally
            CON.Dispose()
        End Try
    End Sub


End Class
