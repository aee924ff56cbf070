Imports Utility
Imports Model
Imports Utility.SQLHelper
Imports System.Data.SqlClient

Partial Public Class ProductDAL
#Region "Product Price"

    ''' <summary>
    ''' Saves one price and start date for a set of product items in one transaction. First it finds
    ''' which tblProductItem rows the sizes and combinations pick out. If any of them already has an
    ''' open price that starts after StartDate, it returns False and writes nothing. If none has an
    ''' open price, each item gets a new period. Otherwise each item's open period is either edited
    ''' in place or closed and followed by a new one. For products costed by percentage, each item's
    ''' average cost price is then recalculated from the new price.
    ''' </summary>
    Public Function SavePrice(ByVal objProductPrice As ProductPrice) As Boolean
        Dim con As SqlClient.SqlConnection
        Dim dt, dtPProductItem, dtPrice As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Dim sql, sql1, sizeID, combinitionID As String
        Dim times, newPriceId, productID As Integer
        sql = String.Empty
        dtPrice = New DataTable
        sql1 = String.Empty
        sizeID = String.Empty
        combinitionID = String.Empty
        dt = New DataTable
        dtPProductItem = New DataTable
        con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tran As SqlClient.SqlTransaction
        tran = con.BeginTransaction
        Dim averageCause As Double
        Dim costType As String
        Try
            Dim item As Model.ProductItem
            'per le taglie e colori
            For Each item In objProductPrice.ProductItems
                ' Builds comma-separated lists for the IN clauses below, for example size IDs 3
                ' and 5 give "3, 5".
                If sizeID.Length > 0 Then
                    sizeID += ", " & item.SizeID
                Else
                    sizeID = item.SizeID
                End If
                If combinitionID.Length > 0 Then
                    combinitionID += ", " & item.CombinitionID
                Else
                    combinitionID = item.CombinitionID
                End If
                ' Only the last item's ProductID is kept, so the one product ID in the query
                ' applies to every item in the list.
                productID = item.ProductID
            Next
            ' The sizes and combinations are matched as two separate lists, not as pairs. Items
            ' (3,7) and (5,9) therefore also select the item with size 3 and combination 9 if one
            ' exists.
            sql = "SELECT product_item_id FROM tblProductItem " & _
            " WHERE product_id = " & productID & _
            " AND size_id IN (" & sizeID & ") " & _
            " AND combinition_id IN (" & combinitionID & ") "
            da = New SqlClient.SqlDataAdapter(sql, SQLHelper.CON_STR)
            da.Fill(dtPProductItem)
            ' sql1 becomes the comma list of the selected product item IDs, used by the IN clauses
            ' that follow.
            For i As Integer = 0 To dtPProductItem.Rows.Count - 1
                If sql1.Length = 0 Then
                    sql1 = dtPProductItem.Rows(i).Item(0)
                Else
                    sql1 = sql1 & ", " & dtPProductItem.Rows(i).Item(0)
                End If
            Next

            ' Looks for an open period, one with a NULL end date, that starts after the requested
            ' date on any of the selected items.
            sql = "SELECT product_item_id FROM tblDefProductPrice " & _
                " WHERE product_item_id IN (" & sql1 & ") " & _
                " AND start_date > '" & objProductPrice.StartDate & "' " & _
                " AND end_date IS NULL"
            da = New SqlClient.SqlDataAdapter(sql, SQLHelper.CON_STR)
            da.Fill(dtPrice)
            ' A later open period on any item stops the whole save. The function then returns its
            ' default value False and commits nothing. The Finally block still closes the
            ' connection.
            If dtPrice.Rows.Count > 0 Then
                Exit Function
            Else
                ' dtPrice is still empty at this point, so after this fill its row count shows
                ' only open periods starting on or before StartDate.
                sql = "SELECT product_item_id FROM tblDefProductPrice " & _
                    " WHERE product_item_id IN (" & sql1 & ") " & _
                    " AND start_date <= '" & objProductPrice.StartDate & "' " & _
                    " AND end_date IS NULL"
                da = New SqlClient.SqlDataAdapter(sql, SQLHelper.CON_STR)
                da.Fill(dtPrice)
                ' This branch runs when none of the selected items has such an open period, so
                ' every item gets a new price row.
                If dtPrice.Rows.Count = 0 Then
                    'non ci sono price validi
                    For Each drPProducutItem As DataRow In dtPProductItem.Rows
                        sql = "UPDATE tblDefProductPrice SET " & _
                            " end_date = CONVERT(DATETIME, '" & Format(objProductPrice.StartDate.AddDays(-1), "dd-MMM-yyyy hh:m tt") & "', 108)" & _
                            " WHERE start_date = (SELECT MAX(start_date) FROM tbldefProductPrice WHERE product_item_id = " & CInt(drPProducutItem(0)) & ") " & _
                            " AND end_date IS NULL " & _
                            " AND product_item_id = " & CInt(drPProducutItem(0))
                        times = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, sql, Nothing)
                        ' A fresh ActivityLog is made before each statement is logged, so one
                        ' statement's log fields never carry over into the next.
                        objProductPrice.ActivityLog = New ActivityLog
                        objProductPrice.ActivityLog.SQLType = "UPDATE"
                        objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = sql
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
                    Next
                    For Each drProductPro As DataRow In dtPProductItem.Rows
                        ' SCOPE_IDENTITY returns the product_price_id generated by this insert. It
                        ' is read back so the conflict prevention row can reference it.
                        sql = "INSERT INTO tblDefProductPrice (Product_item_ID, Product_Price, Start_Date, readonly) " & _
                            " VALUES(" & CInt(drProductPro(0)) & ", " & _
                             objProductPrice.ProductPrice & ", " & _
                             "CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108), " & _
                             "'" & objProductPrice.IsReadonly & "') SELECT SCOPE_IDENTITY()"
                        newPriceId = SQLHelper.ExecuteScaler(tran, CommandType.Text, sql, Nothing)
                        ' This text is not sent to the database as a statement. It is only handed
                        ' to the SQL log, where it records the inserted row together with its new
                        ' ID.
                        sql = "INSERT INTO tblDefProductPrice (product_price_id,Product_item_ID, Product_Price, Start_Date, readonly) " & _
                            " VALUES(" & newPriceId & "," & CInt(drProductPro(0)) & ", " & _
                             objProductPrice.ProductPrice & ", " & _
                             "CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108), " & _
                             "'" & objProductPrice.IsReadonly & "')"
                        objProductPrice.ActivityLog = New ActivityLog
                        objProductPrice.ActivityLog.SQLType = "INSERT"
                        objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = sql
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
                        ' Each new price period gets its own tblConflictPrevention row, keyed by
                        ' the new price ID.
                        sql = "INSERT INTO tblConflictPrevention (product_price_id) VALUES (" & newPriceId & ")"
                        Dim affectedRows As Integer = SQLHelper.ExecuteScaler(tran, CommandType.Text, sql, Nothing)
                    Next
                Else
                    ' At least one item has an open period starting on or before StartDate. Each
                    ' item is then handled on its own.
                    For Each drPProducutItem As DataRow In dtPProductItem.Rows
                        'c'è un price valido 
                        sql = "UPDATE tblDefProductPrice" & _
                            " SET  start_Date = CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108), " & _
                            " product_price = " & objProductPrice.ProductPrice & _
                            " WHERE start_date = (SELECT max(start_date) FROM tblDefProductPrice WHERE product_item_id = " & CInt(drPProducutItem(0)) & ") " & _
                            " AND end_date IS NULL " & _
                            " AND start_date = '" & objProductPrice.StartDate & "'" & _
                            " AND product_item_id = " & CInt(drPProducutItem(0))
                        ' The update above changes only an open row that is the item's latest and
                        ' already starts exactly on StartDate. In that case the price is edited in
                        ' place, and updatedRow is 1.
                        Dim updatedRow As Integer = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, sql, Nothing)
                        objProductPrice.ActivityLog = New ActivityLog
                        objProductPrice.ActivityLog.SQLType = "UPDATE"
                        objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = sql
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
                        ' No row started on that date, so the latest open period is closed and a
                        ' new period is added.
                        If updatedRow = 0 Then
                            ' In this branch the old period ends on StartDate itself, not on the
                            ' day before.
                            sql = "UPDATE tblDefProductPrice" & _
                            " SET  end_date = CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108) " & _
                            " WHERE start_date = (SELECT MAX(start_date) FROM tbldefProductPrice WHERE product_item_id = " & CInt(drPProducutItem(0)) & ") " & _
                            " AND end_date IS NULL " & _
                            " AND product_item_id = " & CInt(drPProducutItem(0))
                            times = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, sql, Nothing)
                            objProductPrice.ActivityLog = New ActivityLog
                            objProductPrice.ActivityLog.SQLType = "UPDATE"
                            objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                            objProductPrice.ActivityLog.SQL = sql
                            UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
                            ' Unlike the inserts above, this insert and its log text leave the
                            ' readonly column out.
                            sql = "INSERT INTO tblDefProductPrice(Product_item_ID, Product_Price, Start_Date) " & _
                            " VALUES(" & CInt(drPProducutItem(0)) & ", " & _
                             objProductPrice.ProductPrice & ", " & _
                             "CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108)) SELECT SCOPE_IDENTITY()"
                            newPriceId = SQLHelper.ExecuteScaler(tran, CommandType.Text, sql, Nothing)
                            sql = "INSERT INTO tblDefProductPrice(product_price_id,Product_item_ID, Product_Price, Start_Date) " & _
                                 " VALUES(" & newPriceId & "," & CInt(drPProducutItem(0)) & ", " & _
                                  objProductPrice.ProductPrice & ", " & _
                                  "CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108))"
                            objProductPrice.ActivityLog = New ActivityLog
                            objProductPrice.ActivityLog.SQLType = "INSERT"
                            objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                            objProductPrice.ActivityLog.SQL = sql
                            UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
                            sql = "INSERT INTO tblConflictPrevention (product_price_id) VALUES (" & newPriceId & ") "
                            times = SQLHelper.ExecuteScaler(tran, CommandType.Text, sql, Nothing)
                        End If
                    Next
                End If
            End If

            ' The cost settings are read over a separate connection, outside the transaction. That
            ' works here because tblDefProducts is not changed by this method.
            Dim dtAverageCost As New DataTable
            sql = "SELECT Average_cost, Cost_Type FROM tblDefProducts" & _
                " WHERE product_id = " & productID

            da = New SqlDataAdapter(sql, SQLHelper.CON_STR)
            da.Fill(dtAverageCost)
            If dtAverageCost.Rows.Count > 0 Then
                ' A NULL Average_cost counts as 0, and a NULL Cost_Type counts as "Fixed". If the
                ' product row is missing, costType stays unset, so the percentage step is skipped.
                averageCause = IIf(IsDBNull(dtAverageCost.Rows(0).Item("Average_cost")), 0, dtAverageCost.Rows(0).Item("Average_cost"))
                costType = Trim(IIf(IsDBNull(dtAverageCost.Rows(0).Item("Cost_Type")), "Fixed", dtAverageCost.Rows(0).Item("Cost_Type")))
            End If
            If costType = "Percentage" Then
                For Each drPProducutItem As DataRow In dtPProductItem.Rows
                    Dim averageCostPrice As Double
                    ' The cost price is the sale price less Average_cost percent. For example,
                    ' price 200 with Average_cost 25 gives 200 - 0.25 * 200 = 150.
                    averageCostPrice = Val(objProductPrice.ProductPrice) - Val(averageCause / 100) * Val(objProductPrice.ProductPrice)
                    sql = "UPDATE tblProductItem SET Avg_Cost_Price =" & averageCostPrice & _
                        " WHERE Product_Item_ID = " & CInt(drPProducutItem(0))
                    Dim Result As Integer = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, sql, Nothing)
                    objProductPrice.ActivityLog = New ActivityLog
                    objProductPrice.ActivityLog.SQLType = "UPDATE"
                    objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                    objProductPrice.ActivityLog.SQL = sql
                    UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
                Next
            End If
            ' This single commit makes the price rows, conflict prevention rows, cost updates and
            ' logs visible together.
            tran.Commit()
            Return True
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the price and start date of one price row, chosen by ProductPriceID. If a row
    ''' changed and the product is costed by percentage, the average cost price of that row's
    ''' product item is recalculated. Returns True whenever no exception is thrown, even when no row
    ''' matched.
    ''' </summary>
    Public Function UpdatePrice(ByVal objProductPrice As ProductPrice) As Boolean
        Dim sql As String = String.Empty
        Dim con As SqlConnection
        Dim da As SqlDataAdapter
        Dim dtAverageCost, dtProductItem As New DataTable
        Dim power As Double
        Dim costType As String
        Dim affectedRows As Integer
        Dim ProductItemID As Long
        con = New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tran As SqlClient.SqlTransaction
        tran = con.BeginTransaction
        Try
            ' This update does not touch end_date, so the row stays open or closed as before.
            sql = "UPDATE tblDefProductPrice" & _
                  " SET  product_price = " & objProductPrice.ProductPrice & _
                    ",  start_date = '" & objProductPrice.StartDate & "'" & _
                    " WHERE product_price_id = " & objProductPrice.ProductPriceID
            affectedRows = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, sql, Nothing)
            objProductPrice.ActivityLog = New ActivityLog
            objProductPrice.ActivityLog.SQLType = "UPDATE"
            objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
            objProductPrice.ActivityLog.SQL = sql
            UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
            ' With no row updated, the cost step is skipped and only the logged UPDATE is
            ' committed.
            If affectedRows > 0 Then
                sql = "SELECT Average_cost, Cost_Type FROM tblDefProducts " & _
                    " WHERE product_id = " & objProductPrice.ProductID
                ' This read runs outside the transaction and sees only committed product data.
                da = New SqlDataAdapter(sql, SQLHelper.CON_STR)
                da.Fill(dtAverageCost)
                da.Dispose()
                If dtAverageCost.Rows.Count > 0 Then
                    power = IIf(IsDBNull(dtAverageCost.Rows(0).Item("Average_cost")), 0, dtAverageCost.Rows(0).Item("Average_cost"))
                    costType = Trim(IIf(IsDBNull(dtAverageCost.Rows(0).Item("Cost_Type")), "Fixed", dtAverageCost.Rows(0).Item("Cost_Type")))
                End If
                sql = "SELECT product_item_id FROM tblDefProductPrice " & _
                    " WHERE product_price_id = " & objProductPrice.ProductPriceID
                ' The product item ID is read inside the transaction. If no price row exists,
                ' Convert.ToInt32 turns the missing result into 0.
                ProductItemID = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, sql, Nothing))
                ' A zero ID skips the cost update. ProductItemID is a Long, so only the zero test
                ' can take effect.
                If Not (IsDBNull(ProductItemID) Or ProductItemID = 0) Then
                    If costType = "Percentage" Then
                        Dim averageCostPrice As Double
                        ' Uses the same formula as SavePrice: price less Average_cost percent of
                        ' the price.
                        averageCostPrice = Val(objProductPrice.ProductPrice) - Val(power / 100) * Val(objProductPrice.ProductPrice)
                        sql = "UPDATE tblProductItem" & _
                             " SET  Avg_Cost_Price = " & averageCostPrice & _
                             " WHERE Product_Item_ID = " & ProductItemID
                        Dim rows As Integer = SQLHelper.ExecuteScaler(tran, CommandType.Text, sql, Nothing)
                        objProductPrice.ActivityLog = New ActivityLog
                        objProductPrice.ActivityLog.SQLType = "UPDATE"
                        objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = sql
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
                    End If
                End If
            End If
            tran.Commit()
            Return True
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Removes every price period of the given product item ID, together with the item's inventory
    ''' level and block rows and its conflict prevention rows. Then it reopens the newest remaining
    ''' price of the product. All of this happens in one transaction, so a failure anywhere rolls
    ''' everything back and rethrows the error.
    ''' </summary>
    Public Function DeletePrice(ByVal objProductPrice As ProductPrice) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim trn As SqlTransaction = conn.BeginTransaction
        Try
            Dim sql As String = "select product_item_id from tblDefProductInvLevelNBlock " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
            ' The delete below runs only when the first returned product_item_id is greater than
            ' 0.
            Dim result As Integer = Val(SQLHelper.ExecuteScaler(trn, CommandType.Text, sql, Nothing))
            If result > 0 Then
                sql = "Delete from tblDefProductInvLevelNBlock" & _
                      " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                SQLHelper.ExecuteScaler(trn, CommandType.Text, sql, Nothing)
                objProductPrice.ActivityLog = New ActivityLog
                objProductPrice.ActivityLog.SQLType = "DELETE"
                objProductPrice.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
                objProductPrice.ActivityLog.SQL = sql
                UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, trn)
            End If

            sql = "select product_item_id from tblProductsBlocked " & _
                  " where product_item_id in (" & objProductPrice.ProductItemID & ")"
            result = Val(SQLHelper.ExecuteScaler(trn, CommandType.Text, sql, Nothing))
            If result > 0 Then
                sql = "Delete from tblProductsBlocked" & _
                      " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                SQLHelper.ExecuteScaler(trn, CommandType.Text, sql, Nothing)
                objProductPrice.ActivityLog = New ActivityLog
                objProductPrice.ActivityLog.SQLType = "DELETE"
                objProductPrice.ActivityLog.TableName = "tblProductsBlocked"
                objProductPrice.ActivityLog.SQL = sql
                UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, trn)
            End If

            ' This must run before the price rows are deleted, because it finds the price IDs
            ' through tblDefProductPrice. If it ran afterwards, no conflict prevention rows would
            ' match.
            sql = "DELETE FROM tblConflictPrevention" & _
                  " WHERE (product_price_id IN (SELECT product_price_id " & _
                    "From tblDefProductPrice " & _
                    "WHERE (product_item_id IN (" & objProductPrice.ProductItemID & "))))"
            SQLHelper.ExecuteNonQuery(trn, CommandType.Text, sql, Nothing)

            ' Deletes closed and open periods alike, not just the open one.
            sql = "delete from tblDefProductPrice " & _
                   " where product_item_id in (" & objProductPrice.ProductItemID & ")"
            SQLHelper.ExecuteNonQuery(trn, CommandType.Text, sql, Nothing)

            objProductPrice.ActivityLog = New ActivityLog
            objProductPrice.ActivityLog.SQLType = "DELETE"
            objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
            objProductPrice.ActivityLog.SQL = sql
            UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, trn)

            ' The reopened row is the highest price ID of the product's highest product item ID.
            ' That item may differ from the one just deleted, and then its newest period becomes
            ' open again.
            sql = "UPDATE tblDefProductPrice" & _
                " SET  end_date = NULL " & _
                " WHERE product_price_id = (SELECT MAX(product_price_id)" & _
                                " FROM tblDefProductPrice " & _
                                " WHERE product_item_id = (SELECT MAX(product_item_id)" & _
                                                          " FROM tblProductItem " & _
                                                          " WHERE product_id = " & objProductPrice.ProductID & "))"
            SQLHelper.ExecuteNonQuery(trn, CommandType.Text, sql, Nothing)

            objProductPrice.ActivityLog = New ActivityLog
            objProductPrice.ActivityLog.SQLType = "UPDATE"
            objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
            objProductPrice.ActivityLog.SQL = sql
            UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, trn)
            trn.Commit()
            Return True
        Catch ex As Exception
            trn.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function

#End Region

End Class
