Imports System.Data.SqlClient
Imports Model
Imports Utility

Partial Public Class ProductDAL

    ''' <summary>
    ''' Saves the default attribute values for one line item inside a transaction that this method
    ''' opens itself. It inserts a row when none exists for objProduct.LineItemID and otherwise
    ''' updates the existing rows. It returns True after the commit. Any failure rolls back and
    ''' rethrows, so False is never returned.
    ''' </summary>
    Public Function SaveProductDefaultValues(ByVal objProduct As Product) As Boolean
        Dim sqlConn As SqlConnection
        Dim count As Integer
        Dim strSQL As String = String.Empty

        ' The connection and transaction belong to this method. The Finally block disposes the
        ' connection whether the save committed or rolled back.
        sqlConn = New SqlConnection(SQLHelper.CON_STR)
        sqlConn.Open()
        Dim sqlTrans As SqlTransaction = sqlConn.BeginTransaction()

        Try
            ' UPDLOCK with HOLDLOCK keeps a lock on the matching key range until the transaction
            ' ends, so two saves for the same line item run one after the other. The second waits,
            ' then counts 1 and takes the update branch instead of inserting a second row.
            strSQL = "SELECT COUNT(*) FROM tblDefProductsDefaultValues WITH (UPDLOCK, HOLDLOCK) WHERE line_item_id = " & objProduct.LineItemID
            count = Convert.ToInt32(SQLHelper.ExecuteScaler(sqlTrans, CommandType.Text, strSQL, Nothing))

            ' For example, saving LineItemID 7 with no default row gives a count of 0 and inserts.
            ' The next save for 7 gives a count of 1 and updates that row.
            If count = 0 Then
                ' Numbers are concatenated as they are. Gender, TechnicalDetails and CreationDate
                ' are quoted with any single quotes doubled. TechnicalDetails must not be Nothing,
                ' because Replace is called on it directly, while Gender and CreationDate go
                ' through Convert.ToString first. BarcodePrint True is written as 1 and anything
                ' else as 0. The trailing Select SCOPE_IDENTITY() returns the identity value this
                ' insert generated in this scope.
                strSQL = "INSERT INTO tblDefProductsDefaultValues  " & _
             "(line_item_id, category_id, Gender, Average_cost, product_life_type, calendar_season_id, " & _
             "Technical_details, supplier_id, Basic_designed,  Value_addition_by_ID, Product_group_id, " & _
             "Acquire_type, Manufacture_type, Purchase_type, Packaging_code_id, Age_groups_id, status,   " & _
             "Creation_Date, subcategory_id, Cost_type, Barcode_Print) " & _
             " VALUES( " & objProduct.LineItemID & ", " & _
             objProduct.CategoryID & ", " & _
             "'" & Convert.ToString(objProduct.Gender).Replace("'", "''") & "', " & _
             objProduct.AverageCost & ", " & _
             objProduct.ProductLifeType & ", " & _
             objProduct.CalendarSeasonID & ", " & _
             "'" & objProduct.TechnicalDetails.Replace("'", "''") & "', " & _
             objProduct.SupplierID & ", " & _
             objProduct.BasicDesigned & ", " & _
             objProduct.ValueAdditionByID & ", " & _
             objProduct.ProductGroupID & ", " & _
             objProduct.AcquireType & ", " & _
             objProduct.ManufactureType & ", " & _
             objProduct.PurchaseType & ", " & _
             objProduct.PackagingCodeId & ", " & _
             objProduct.AgeGroupsID & ", " & _
             objProduct.Status & ", " & _
             "'" & Convert.ToString(objProduct.CreationDate).Replace("'", "''") & "', " & _
             objProduct.SubCategoryID & ", " & _
             objProduct.CostType & ", " & _
             IIf(objProduct.BarcodePrint = True, 1, 0) & _
             ") Select SCOPE_IDENTITY()"

                ' The scalar returned here is the new identity from the insert above, converted to
                ' Integer.
                Dim newProductDefaultValueId As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(sqlTrans, CommandType.Text, strSQL, Nothing))

                ' This second INSERT text is never executed. It is built only as the SQL to log,
                ' repeating the same values with the generated Product_Default_Value_ID in front,
                ' so the log records the id the new row received.
                strSQL = "INSERT INTO tblDefProductsDefaultValues  " & _
                "(Product_Default_Value_ID,line_item_id, category_id, Gender, Average_cost, product_life_type, calendar_season_id, " & _
                "Technical_details, supplier_id, Basic_designed,  Value_addition_by_ID, Product_group_id, " & _
                "Acquire_type, Manufacture_type, Purchase_type, Packaging_code_id, Age_groups_id, status,   " & _
                "Creation_Date, subcategory_id, Cost_type, Barcode_Print) " & _
                " VALUES( " & newProductDefaultValueId & "," & objProduct.LineItemID & ", " & _
                objProduct.CategoryID & ", " & _
                "'" & Convert.ToString(objProduct.Gender).Replace("'", "''") & "', " & _
                objProduct.AverageCost & ", " & _
                objProduct.ProductLifeType & ", " & _
                objProduct.CalendarSeasonID & ", " & _
                "'" & objProduct.TechnicalDetails.Replace("'", "''") & "', " & _
                objProduct.SupplierID & ", " & _
                objProduct.BasicDesigned & ", " & _
                objProduct.ValueAdditionByID & ", " & _
                objProduct.ProductGroupID & ", " & _
                objProduct.AcquireType & ", " & _
                objProduct.ManufactureType & ", " & _
                objProduct.PurchaseType & ", " & _
                objProduct.PackagingCodeId & ", " & _
                objProduct.AgeGroupsID & ", " & _
                objProduct.Status & ", " & _
                "'" & Convert.ToString(objProduct.CreationDate).Replace("'", "''") & "', " & _
                objProduct.SubCategoryID & ", " & _
                objProduct.CostType & ", " & _
                IIf(objProduct.BarcodePrint = True, 1, 0) & _
                ")"
                ' A new ActivityLog replaces whatever objProduct carried, so after the call the
                ' caller's object holds the log entry of this save.
                objProduct.ActivityLog = New ActivityLog()
                objProduct.ActivityLog.SQLType = "INSERT"
                objProduct.ActivityLog.TableName = "tblDefProductsDefaultValues"
                objProduct.ActivityLog.SQL = strSQL
                ' The log call is passed sqlTrans, the same transaction that holds the insert.
                UtilityDAL.BuildSQLLog(objProduct.ActivityLog, sqlTrans)

            Else
                ' The update hits every row with this line_item_id and rewrites the same columns
                ' the insert fills, with the same quoting rules. line_item_id is set to the value
                ' it already matches.
                strSQL = "UPDATE tblDefProductsDefaultValues SET " & _
                " line_item_id = " & objProduct.LineItemID & ", " & _
                " category_id = " & objProduct.CategoryID & ", " & _
                " Gender = '" & Convert.ToString(objProduct.Gender).Replace("'", "''") & "', " & _
                " Average_cost = " & objProduct.AverageCost & "," & _
                " product_life_type = " & objProduct.ProductLifeType & "," & _
                " calendar_season_id = " & objProduct.CalendarSeasonID & ", " & _
                " Technical_details = '" & objProduct.TechnicalDetails.Replace("'", "''") & "', " & _
                " supplier_id = " & objProduct.SupplierID & ", " & _
                " Basic_designed = " & objProduct.BasicDesigned & ", " & _
                " Value_addition_by_ID = " & objProduct.ValueAdditionByID & ", " & _
                " Product_group_id = " & objProduct.ProductGroupID & ", " & _
                " Acquire_type = " & objProduct.AcquireType & ", " & _
                " Manufacture_type = " & objProduct.ManufactureType & ", " & _
                " Purchase_type = " & objProduct.PurchaseType & ", " & _
                " Packaging_code_id = " & objProduct.PackagingCodeId & ", " & _
                " Age_groups_id = " & objProduct.AgeGroupsID & ", " & _
                " status = " & objProduct.Status & ", " & _
                " Creation_Date = '" & Convert.ToString(objProduct.CreationDate).Replace("'", "''") & "', " & _
                " subcategory_id = " & objProduct.SubCategoryID & ", " & _
                " Cost_Type = " & objProduct.CostType & ", " & _
                " Barcode_Print = " & IIf(objProduct.BarcodePrint = True, 1, 0) & _
                " WHERE line_item_id = " & objProduct.LineItemID

                SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0)

                objProduct.ActivityLog = New ActivityLog()
                objProduct.ActivityLog.SQLType = "UPDATE"
                objProduct.ActivityLog.TableName = "tblDefProductsDefaultValues"
                objProduct.ActivityLog.SQL = strSQL
                ' Here the logged SQL is the UPDATE that actually ran.
                UtilityDAL.BuildSQLLog(objProduct.ActivityLog, sqlTrans)
            End If

            ' The commit happens only after the write and its log call have both succeeded.
            sqlTrans.Commit()

            Return True
        Catch Exception As Exception
            ' The rollback undoes any insert or update done so far and releases the lock taken by
            ' the count, then the exception goes to the caller.
            sqlTrans.Rollback()
            Throw Exception
        Finally
            sqlConn.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Reads the saved default values for one line item, outside any transaction. An unknown line
    ''' item gives an empty table, not an error. Columns come back under display aliases such as
    ''' [Sort Order], and they include sort_order, custom_discount and number_of_pieces, which
    ''' SaveProductDefaultValues never writes.
    ''' </summary>
    Public Function GetProductDefaultValues(ByVal intLineItemId As Integer) As DataTable
        Dim da As SqlDataAdapter = Nothing
        Try
            Dim dt As DataTable = New DataTable()
            Dim strSQL As String

            strSQL = "SELECT sort_order [Sort Order], category_id [Category ID], Gender, Average_cost [Average Cost], product_life_type [Product Life Type], " & _
            " calendar_season_id [Calendar Season Id], Technical_details [Technical Details], supplier_id [Supplier Id], Basic_designed [Basic Designed], " & _
            " Value_addition_by_ID [Value Addition By Id], Product_group_id [Product Group Id], Acquire_type [Acquire Type], Manufacture_type [Manufacture Type], " & _
            " Purchase_type [Purchase Type], Packaging_code_id [Packaging Code Id], Age_groups_id [Age Group Id], status, custom_discount [Custom Discount], " & _
            " number_of_pieces [No Of Pieces], Creation_Date [Creation Date], subcategory_id [Sub Category Id], Cost_type [Cost Type], Barcode_Print [Barcode Print] " & _
            " FROM tblDefProductsDefaultValues WHERE line_item_id = " & intLineItemId

            ' Given a connection string, the adapter makes its own connection, which Fill opens
            ' and closes again. The Finally block then disposes the adapter.
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(dt)

            Return dt
        Catch Exception As Exception
            Throw Exception
        Finally
            If da IsNot Nothing Then da.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Shared. Lists the barcode templates with is_active = 1, with their report file, row count
    ''' and margin settings. No ORDER BY is given, so the row order is whatever the server returns.
    ''' </summary>
    Public Shared Function GetTemplateProBarCode() As DataTable
        Dim dt As DataTable = New DataTable()

        Try
            Dim da As SqlDataAdapter
            Dim strSQL As String

            strSQL = "SELECT barcode_name, image_name, rpt_file_name, with_size_color, is_active," & _
                "no_of_rows, left_margin, top_margin, max_product_code, " & _
                "default_left_margin, default_right_margin " & _
                " From tblTemplateProductBarcode WHERE (is_active = 1)"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(dt)
            Return dt
        Catch Exception As Exception
            Throw Exception
        End Try
    End Function

    ''' <summary>
    ''' Tells whether a size can be removed from a product. It returns True when no
    ''' tblShopProductInventory row points at any tblProductItem of that product with that Size_Id,
    ''' and False when at least one does. It runs on the caller's transaction, so it sees that
    ''' transaction's uncommitted changes.
    ''' </summary>
    Public Shared Function CanRemoveSize(ByVal trans As SqlTransaction, _
   ByVal lngProductId As Long, _
  ByVal lngSizeId As Long) As Boolean
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            ' For example, product 12 with size 3 whose two items are each stocked in one shop
            ' gives a count of 2 and the result False.
            strSQL = "SELECT COUNT(*) FROM tblShopProductInventory" & _
                        " INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_Id = tblProductItem.Product_Item_Id" & _
                        " WHERE tblProductItem.Product_Id = " & lngProductId & " AND tblProductItem.Size_Id = " & lngSizeId
            Dim lngCount As Integer = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
            If lngCount = 0 Then Return True
            Return False
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Performs the same inventory check as CanRemoveSize, keyed on Combinition_Id instead of
    ''' Size_Id, and also on the caller's transaction.
    ''' </summary>
    Public Shared Function CanRemoveCombination(ByVal trans As SqlTransaction, _
   ByVal lngProductId As Long, _
  ByVal lngCombinationId As Long) As Boolean
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "SELECT COUNT(*) FROM tblShopProductInventory" & _
                        " INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_Id = tblProductItem.Product_Item_Id" & _
                        " WHERE tblProductItem.Product_Id = " & lngProductId & " AND tblProductItem.Combinition_Id = " & lngCombinationId
            Dim lngCount As Integer = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
            If lngCount = 0 Then Return True
            Return False
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Deletes one product's SKUs for a size or a combination on the caller's transaction; it
    ''' neither commits nor rolls back. A positive lngSizeId wins and lngCombinationId is then
    ''' ignored. If both are 0 or less, nothing is deleted and True is still returned. Errors are
    ''' rethrown, so any value it returns is True.
    ''' </summary>
    Public Shared Function DeleteSKU(ByVal trans As SqlTransaction, ByVal lngProductId As Long, Optional ByVal lngSizeId As Long = 0, Optional ByVal lngCombinationId As Long = 0) As Boolean

        ' ObjProProductItem is used only to carry ActivityLog. Its log fields are overwritten
        ' before each log call.
        Dim ObjProProductItem As New Product()

        Try
            Dim strSQL As String

            If lngSizeId > 0 Then
                ' The order matters. Every statement finds the items through tblProductItem, so
                ' the item rows go last. The price-linked conflict rows must go before
                ' tblDefProductPrice, because their subquery reads through it.
                strSQL = "DELETE FROM tblConflictPrevention " & _
                         " WHERE product_item_id IN " & _
                         " (SELECT product_item_id FROM tblProductItem " & _
                         " WHERE product_id = " & lngProductId & " AND size_id = " & lngSizeId & ")"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                ' This delete reaches conflict rows through the items' prices rather than through
                ' the items directly. Like the delete above, it is not logged.
                strSQL = "DELETE FROM tblConflictPrevention " & _
                         " WHERE product_price_id IN " & _
                         " (SELECT product_price_id FROM tblDefProductPrice " & _
                         " WHERE product_item_id IN " & _
                         " (SELECT product_item_id FROM tblProductItem " & _
                         " WHERE product_id = " & lngProductId & " AND size_id = " & lngSizeId & "))"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                strSQL = "DELETE FROM tblDefProductPrice " & _
                         " WHERE product_item_id IN " & _
                         " (SELECT product_item_id FROM tblProductItem " & _
                         " WHERE product_id = " & lngProductId & " AND size_id = " & lngSizeId & ")"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                ObjProProductItem.ActivityLog.SQLType = "DELETE"
                ObjProProductItem.ActivityLog.TableName = "tblDefProductPrice"
                ObjProProductItem.ActivityLog.SQL = strSQL

                UtilityDAL.BuildSQLLog(ObjProProductItem.ActivityLog, trans)

                ' Removes the item rows for the product and size, after every statement that finds
                ' them through a subquery.
                strSQL = "DELETE FROM TblProductItem " & _
                         " WHERE product_id = " & lngProductId & " AND size_id = " & lngSizeId

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                ObjProProductItem.ActivityLog.SQLType = "DELETE"
                ObjProProductItem.ActivityLog.TableName = "TblProductItem"
                ObjProProductItem.ActivityLog.SQL = strSQL

                UtilityDAL.BuildSQLLog(ObjProProductItem.ActivityLog, trans)

            ElseIf lngCombinationId > 0 Then
                ' Runs the same four steps as the size branch, matched on combinition_id. For
                ' example, DeleteSKU(t, 12, 0, 5) removes product 12's items with combinition_id
                ' 5, together with their prices and conflict rows.
                strSQL = "DELETE FROM tblConflictPrevention " & _
                         " WHERE product_item_id IN " & _
                         " (SELECT product_item_id FROM tblProductItem " & _
                         " WHERE product_id = " & lngProductId & " AND combinition_id = " & lngCombinationId & ")"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                strSQL = "DELETE FROM tblConflictPrevention " & _
                         " WHERE product_price_id IN " & _
                         " (SELECT product_price_id FROM tblDefProductPrice " & _
                         " WHERE product_item_id IN " & _
                         " (SELECT product_item_id FROM tblProductItem " & _
                         " WHERE product_id = " & lngProductId & " AND combinition_id = " & lngCombinationId & "))"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                strSQL = "DELETE FROM tblDefProductPrice " & _
                         " WHERE product_item_id IN " & _
                         " (SELECT product_item_id FROM tblProductItem " & _
                         " WHERE product_id = " & lngProductId & " AND combinition_id = " & lngCombinationId & ")"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                ObjProProductItem.ActivityLog.SQLType = "DELETE"
                ObjProProductItem.ActivityLog.TableName = "tblDefProductPrice"
                ObjProProductItem.ActivityLog.SQL = strSQL

                UtilityDAL.BuildSQLLog(ObjProProductItem.ActivityLog, trans)

                strSQL = "DELETE FROM TblProductItem " & _
                         " WHERE product_id = " & lngProductId & " AND combinition_id = " & lngCombinationId

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                ObjProProductItem.ActivityLog.SQLType = "DELETE"
                ObjProProductItem.ActivityLog.TableName = "TblProductItem"
                ObjProProductItem.ActivityLog.SQL = strSQL

                UtilityDAL.BuildSQLLog(ObjProProductItem.ActivityLog, trans)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns True when a tblProductItem row matches all three ids exactly, on the caller's
    ''' transaction. A 0 is compared like any other value, so size 3 with combination 0 matches only
    ''' rows whose combinition_id is 0.
    ''' </summary>
    Public Function SKUExists(ByVal trans As SqlTransaction, ByVal lngProductId As Long, ByVal lngSizeId As Long, ByVal lngCombinationId As Long) As Boolean
        Dim strSQL As String
        Try
            strSQL = "SELECT Count(*) FROM tblProductItem " & _
                     "WHERE product_id = " & lngProductId & _
                     " AND size_id = " & lngSizeId & _
                     " AND combinition_id = " & lngCombinationId
            Dim intCount As Integer = Convert.ToInt16(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))
            If intCount = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
