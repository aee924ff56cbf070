Imports System.Data.SqlClient
Imports System.Data
Imports Utility.Utility
Imports Model
Partial Public Class ProductDAL
    ''' <summary>
    ''' Runs whatever SELECT text the caller passes, on a new connection from CON_STR, and returns
    ''' the rows in a table named "ProductsByAttribute". The caller builds the whole statement, so
    ''' its column list alone decides the shape of the table.
    ''' </summary>
    Public Function GetProductsByAttributeSelection(ByVal strSQL As String) As DataTable
        Dim da As SqlDataAdapter
        Try
            da = New SqlDataAdapter(strSQL, CON_STR)
            Dim dt As DataTable = New DataTable("ProductsByAttribute")
            da.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per item of the product that has an open price row (end_date null). The
    ''' inner joins drop any item that lacks a matching size, combination or price row. An item with
    ''' two open price rows would appear twice.
    ''' </summary>
    Public Function GetProductItems(ByVal lngProductId As Long) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT tblDefProductPrice.Product_Price_Id, " & _
            "tblProductItem.Product_Item_ID [Product Item ID], " & _
            "tblProductItem.Size_ID [Size ID], " & _
            "tblDefSizes.field_name [Size Name], " & _
            "tblProductItem.Combinition_id [Combination ID], " & _
            " tblDefCombinitions.field_name [Combination Name], " & _
            "tblDefProductPrice.product_price [Price], " & _
            "tblDefProductPrice.start_date [Start Date], tblDefProductPrice.end_date [End Date] " & _
            "FROM tblProductItem " & _
            "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
            "INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_Id = tblDefCombinitions.combinition_id " & _
            "INNER JOIN tblDefProductPrice ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID " & _
            "WHERE tblProductItem.PRODUCT_ID = " & lngProductId & " and tblDefProductPrice.End_Date is null"


            da = New SqlDataAdapter(strSQL, CON_STR)
            ' The table is named after the text of the EnumProductItem member, so anything that
            ' looks it up by that enum key finds it under a name that stays in step with the enum.
            Dim dt As New DataTable(EnumHashTableKeyConstants.EnumProductItem.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally block runs whether Fill succeeds or throws. da is still Nothing only
            ' when the failure came before the adapter was created.
            If da IsNot Nothing Then da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists each size used by at least one item of the product, once, with the name shown as
    ''' "name(code)". Because the WHERE filters on a tblProductItem column, sizes with no item for
    ''' this product are excluded, so only sizes actually in use come back. Rows sort by Sort_Order,
    ''' and ties sort by the display name.
    ''' </summary>
    Public Function GetProductSizes(ByVal intProductId As Integer) As DataTable
        Dim da As SqlDataAdapter
        Dim dt As New DataTable
        Try
            Dim strSQL As String = "SELECT DISTINCT tblDefSizes.size_id [Size ID], " & _
                    "tblDefSizes.field_name + '(' + tblDefSizes.field_code + ')' [Size Name], " & _
                    "tblDefSizes.Sort_Order " & _
                    "FROM tblDefSizes LEFT OUTER JOIN " & _
                    "tblProductItem ON tblDefSizes.size_id  = tblProductItem.Size_ID  " & _
                    "WHERE tblProductItem.Product_ID = " & intProductId & _
                    " ORDER BY tblDefSizes.Sort_Order ASC, tblDefSizes.field_name + '(' + tblDefSizes.field_code + ')' "

            da = New SqlDataAdapter(strSQL, CON_STR)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            If da IsNot Nothing Then da.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Works the same way as GetProductSizes, but for combinations. Only combinations that at least
    ''' one item of the product uses are returned, sorted by Sort_Order and then by the "name(code)"
    ''' text.
    ''' </summary>
    Public Function GetProductCombinations(ByVal intProductId As Integer) As DataTable
        Dim da As SqlDataAdapter
        Dim dt As New DataTable
        Try

            Dim strSQL As String = "SELECT DISTINCT " & _
                    "tblDefCombinitions.combinition_id [Combination ID], " & _
                    "tblDefCombinitions.field_name + '(' + tblDefCombinitions.field_code + ')' [Combination Name], " & _
                    "tblDefCombinitions.Sort_Order " & _
                    "FROM tblDefCombinitions LEFT OUTER JOIN " & _
                    "tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_id  " & _
                    "WHERE tblProductItem.Product_ID = " & intProductId & _
                    " ORDER BY tblDefCombinitions.Sort_Order ASC,tblDefCombinitions.field_name + '(' + tblDefCombinitions.field_code + ')'"

            da = New SqlDataAdapter(strSQL, CON_STR)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            If da IsNot Nothing Then da.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' The two modes never overlap. The default returns only open price rows, and blnShowHistory
    ''' returns only closed ones. Suppose an item has a closed price of 100 and an open price of
    ''' 120. The default call gives the 120 row, and passing True gives the 100 row.
    ''' </summary>
    Public Function GetProductPrices(ByVal intProductId As Integer, Optional ByVal blnShowHistory As Boolean = False) As DataTable
        Dim da As SqlDataAdapter
        Dim dt As New DataTable
        Try

            Dim strSQL As String = "SELECT tblDefProductPrice.product_price_id [Product_Price_ID], " & _
                                    "tblProductItem.Product_Item_ID [Product_Item_ID], " & _
                                    "tblDefSizes.size_id [Size ID], " & _
                                    "tblDefSizes.field_name [Size], " & _
                                    " tblDefCombinitions.combinition_id [Combinition ID], " & _
                                    "tblDefCombinitions.field_name [Color], " & _
                                    " tblDefProductPrice.product_price [Product Price], " & _
                                    "tblDefProductPrice.start_date [Start Date], " & _
                                    " tblDefProductPrice.end_date [End Date] " & _
                                     " FROM tblProductItem INNER JOIN " & _
                                    " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN " & _
                                    " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                                    " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " & _
                                    " WHERE tblProductItem.Product_ID = " & intProductId


            If blnShowHistory = True Then
                strSQL = strSQL + " AND tblDefProductPrice.End_Date IS NOT NULL"
            Else
                strSQL = strSQL + " AND tblDefProductPrice.End_Date IS NULL"
            End If

            da = New SqlDataAdapter(strSQL, CON_STR)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            If da IsNot Nothing Then da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Walks every size crossed with every combination of the product, so 3 sizes and 2
    ''' combinations give 6 checks. A pair that SKUExists reports as False gets an item row, a log
    ''' entry and a tblConflictPrevention row. With "Save", it also gets an opening price row with
    ''' its own log and conflict row. A pair that already exists is touched only on "Update" with
    ''' the product_code_only setting on, and then only its open price changes.
    ''' </summary>
    Public Sub SaveSKUs(ByVal trans As SqlTransaction, ByVal objProduct As Model.Product, ByVal strAction As String)
        ' One ProductItem object is shared by all pairs. Its ProductItemID and ActivityLog are
        ' overwritten for each insert before they are used.
        Dim objProductItem As New ProductItem
        Dim lst As New List(Of ProductItem)
        Dim sql As String = String.Empty
        Try
            For Each objSize As Model.Size In objProduct.Sizes
                For Each objCombination As Combinations In objProduct.Combinations
                    If SKUExists(trans, objProduct.ProductID, objSize.SizeID, objCombination.CombinationID) = False Then
                        ' The trailing SCOPE_IDENTITY returns the identity of the row this batch
                        ' inserted. AverageCost is written with the invariant culture, so the
                        ' decimal separator is always a point.
                        sql = "INSERT INTO tblProductItem (Product_ID, Size_ID, Combinition_id, Avg_Cost_Price) " & _
                            " VALUES(" & objProduct.ProductID & ", " & objSize.SizeID & ", " & objCombination.CombinationID & ", " & Convert.ToString(objProduct.AverageCost, System.Globalization.CultureInfo.InvariantCulture) & ") " & _
                            "SELECT SCOPE_IDENTITY()"

                        objProductItem.ProductItemID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, sql, Nothing))

                        ' The log copy names the new id as an explicit column, so the logged
                        ' statement shows the row as it was stored.
                        sql = "INSERT INTO tblProductItem (Product_Item_ID,Product_ID, Size_ID, Combinition_id, Avg_Cost_Price) " & _
                           " VALUES(" & objProductItem.ProductItemID & "," & objProduct.ProductID & ", " & objSize.SizeID & ", " & objCombination.CombinationID & ", " & objProduct.AverageCost & ") "

                        objProductItem.ActivityLog.SQLType = "INSERT"
                        objProductItem.ActivityLog.TableName = "tblProductItem"
                        objProductItem.ActivityLog.SQL = sql
                        UtilityDAL.BuildSQLLog(objProductItem.ActivityLog, trans)


                        ' The scalar result is thrown away. An INSERT with no SELECT yields
                        ' Nothing, and Convert.ToInt32 turns that into 0 rather than throwing.
                        sql = "INSERT INTO tblConflictPrevention(product_item_id) VALUES(" & objProductItem.ProductItemID & ") "
                        Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, sql, Nothing))

                        ' Only "Save" creates an opening price. Under "Update", a newly added pair
                        ' gets its item row and conflict row but no price row. The opening date is
                        ' written as yyyy-MM-dd text, and readonly is set to an empty string.
                        If strAction = "Save" Then
                            sql = "INSERT INTO tblDefProductPrice (Product_item_ID, Product_Price, Start_Date, readonly) " & _
                            " VALUES(" & objProductItem.ProductItemID & ", " & Convert.ToString(objProduct.Price, System.Globalization.CultureInfo.InvariantCulture) & ", '" & Format(objProduct.OpeningDate, "yyyy-MM-dd") & "', '') " & _
                            "SELECT SCOPE_IDENTITY()"

                            ' The new price id feeds both the log copy and the conflict row below,
                            ' so this scalar must run first.
                            Dim intProductPriceId As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, sql, Nothing))

                            sql = "INSERT INTO tblDefProductPrice (product_price_id,Product_item_ID, Product_Price, Start_Date, readonly) " & _
                            " VALUES(" & intProductPriceId & "," & objProductItem.ProductItemID & ", " & objProduct.Price & ", '" & Format(objProduct.OpeningDate, "yyyy-MM-dd") & "', '') "

                            objProductItem.ActivityLog.SQLType = "INSERT"
                            objProductItem.ActivityLog.TableName = "tblDefProductPrice"
                            objProductItem.ActivityLog.SQL = sql
                            UtilityDAL.BuildSQLLog(objProductItem.ActivityLog, trans)


                            sql = "INSERT INTO tblConflictPrevention (product_price_id) VALUES (" & intProductPriceId & ") "
                            Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, sql, Nothing))
                        End If
                    ElseIf strAction = "Update" AndAlso CBool(GetSystemConfigurationValue("product_code_only")) Then 'update

                        ' Reached only for a pair that already exists, when strAction is "Update"
                        ' and the product_code_only setting converts to True. CBool throws if that
                        ' setting cannot be read as a Boolean.
                        Dim objPrice As New ProductPrice
                        objPrice.StartDate = objProduct.OpeningDate
                        objPrice.ProductPrice = objProduct.Price

                        sql = "SELECT product_item_id FROM tblProductItem " & _
                                " WHERE size_id = " & objSize.SizeID & " AND combinition_id = " & _
                                objCombination.CombinationID & " AND product_id = " & objProduct.ProductID
                        ' CInt(Val(...)) reads the id through its numeric text, so a result that
                        ' is not numeric gives 0 instead of an error.
                        objProductItem.ProductItemID = CInt(Val(SQLHelper.ExecuteScaler(trans, CommandType.Text, sql, Nothing)))

                        'get the product price
                        sql = " SELECT product_Price_Id FROM tblDefProductPrice " & _
                              " WHERE product_item_id =  " & objProductItem.ProductItemID & " AND end_date IS NULL"
                        Dim intPricId As Object = SQLHelper.ExecuteScaler(trans, CommandType.Text, sql, Nothing)
                        ' If the item has no open price row, the scalar is Nothing and CInt gives
                        ' 0, so the UPDATE below matches no row.
                        Dim intPriceId As Integer = CInt(intPricId)

                        ' The open row is changed in place and keeps end_date null. No row is
                        ' closed and no new one is added, so this change leaves no entry in the
                        ' price history. The price is written with the invariant culture.
                        sql = "UPDATE tblDefProductPrice SET " & _
                             " product_price = " & Convert.ToString(objPrice.ProductPrice, System.Globalization.CultureInfo.InvariantCulture) & ", " & _
                             " start_date = '" & Format(objPrice.StartDate, "yyyy-MM-dd") & "' " & _
                             "WHERE product_price_id = " & intPriceId & " AND end_date IS NULL"
                        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, sql, Nothing, 0)

                        ' This statement already holds literal values, so it is logged exactly as
                        ' run, with no placeholder swapping.
                        objPrice.ActivityLog.SQLType = "UPDATE"
                        objPrice.ActivityLog.TableName = "TblDefProductPrice"
                        objPrice.ActivityLog.SQL = sql
                        objPrice.ActivityLog.FormAction = "Update"
                        UtilityDAL.BuildSQLLog(objPrice.ActivityLog, trans)

                    End If
                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
