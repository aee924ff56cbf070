''' <summary>
''' Reads and writes the stock data behind transfers between shops. It covers on-hand quantity per
''' shop and product item, quantity still awaiting dispatch, quantity in transit, inventory levels,
''' product item grids and purchase GRN lists, plus a status update for products. The quantity
''' helpers build on each other: GetShopProductQtyCrnt supplies the on-hand figure, which
''' SingleShopOrderedQty lowers by awaiting transfers and GetShopProductQtyInProcess raises by
''' SingleShopProductQtyInTransit. Most reads splice values into SQL text, passing id lists through
''' ToIdList and level column names through QuoteColumn. Each read fills a fresh DataTable through
''' its own SqlDataAdapter on SQLHelper.CON_STR, and the GRN reads bind parameters instead of
''' splicing. Update is the only method that runs statements inside its transaction, committing once
''' at the end or rolling back on any error.
''' </summary>
Public Class STROneToOneDAL
#Region "Data Validation (Uniquness + Foriegn Key)"
    Public Function IsValidateForSave(ByVal objSetProductStatus As Model.SetProductStatus) As Boolean
    End Function
    Public Function IsValidateForDelete(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean
    End Function
#End Region
#Region "Add,Update,Delete"
    Public Function Add(ByVal objStr1to1 As Model.STROneToOne) As Boolean
        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Dim myTrans As SqlClient.SqlTransaction = cn.BeginTransaction
        Try
            Return True
        Catch ex As SqlClient.SqlException
            myTrans.Rollback()
            Throw ex
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            cn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Sets every product id in the comma-separated ProductList to Status, all inside one
    ''' transaction on one connection. For example, "12,15," gives two updates and skips the empty
    ''' entry after the last comma. Each update is followed by its own SQL log row, and one activity
    ''' log row comes after the loop. If any statement or log write fails, everything is rolled
    ''' back, including log rows already written.
    ''' </summary>
    Public Function Update(ByVal objSetProductStatus As Model.SetProductStatus) As Boolean
        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Dim myTrans As SqlClient.SqlTransaction = cn.BeginTransaction
        Try
            ' Splitting on commas keeps an empty entry for a leading, trailing or doubled comma,
            ' which the test below skips.
            Dim productArray = objSetProductStatus.ProductList.Split(",")
            Dim prdId As String
            Dim sql As String
            For Each prd As String In productArray
                prdId = prd
                If prdId <> "" Then
                    ' Both values pass through CLng before they are spliced into the text. A
                    ' non-numeric id therefore throws InvalidCastException, and the general Catch
                    ' rolls the whole batch back.
                    sql = "update tblDefProducts set status= " & CLng(objSetProductStatus.Status) & " where product_id = " & CLng(prdId)
                    ' Passing myTrans keeps the update in the same transaction as the log rows, so
                    ' they commit or roll back together.
                    Dim retvalue As Integer = SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, sql, Nothing, 0L)
                    ' One ActivityLog object is reused, so its fields are overwritten on every
                    ' pass before BuildSQLLog records the current statement.
                    objSetProductStatus.ActivityLog.SQLType = "UPDATE"
                    objSetProductStatus.ActivityLog.TableName = "TblDefProducts"
                    objSetProductStatus.ActivityLog.SQL = sql
                    UtilityDAL.BuildSQLLog(objSetProductStatus.ActivityLog, myTrans)
                End If
            Next
            ' Runs even when ProductList held no ids, so an activity row is still written and
            ' committed with no updates.
            objSetProductStatus.ActivityLog.FormAction = "Update"
            UtilityDAL.BuildActivityLog(objSetProductStatus.ActivityLog, myTrans)
            ' The commit comes only after every update and log row has succeeded, which makes the
            ' batch all-or-nothing.
            myTrans.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            myTrans.Rollback()
            Throw ex
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            ' Runs on both the success and the failure path, so the connection opened above is
            ' closed either way.
            cn.Close()
        End Try
    End Function
    Public Function Deleted(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean

    End Function
#End Region
#Region "Methods"

    ''' <summary>
    ''' Lists products joined to their line items. Products with no matching line item are dropped
    ''' by the inner join. Status '0' reads In-Active, and any other value, NULL included, reads
    ''' Active. Sr No comes back as empty text and Active DeActive as a bit that is always 0.
    ''' strCondition is appended after the join as raw text, so it must be a complete clause such as
    ''' a WHERE. The default empty string returns every row.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim Sql As String = " SELECT tblDefProducts.product_id as [Product Id], '' as [Sr No], tblDefProducts.Product_number as [Product Code], tblDefProducts.item_name as [Product Name],  " & _
            "CASE tblDefProducts.status " & _
            "WHEN '0' THEN 'In-Active' " & _
            "ELSE 'Active' " & _
            "END as [Status], convert (bit, 0) as [Active DeActive]   " & _
            "FROM tblDefLineItems " & _
            "INNER JOIN tblDefProducts " & _
            "ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id " & strCondition
            da = New SqlClient.SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            ' Fill opens the connection from the adapter's connection string and closes it again
            ' afterwards.
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the Quantity of the first inventory row for the product item. strCallFrom "D" reads
    ''' ToShopID, and anything else reads FromShopID. A missing row, or a NULL quantity, which
    ''' ToString turns into empty text, returns 0. A stored 25 comes back as the text "25" and
    ''' converts to 25.0 on return.
    ''' </summary>
    Public Function GetShopProductQtyCrnt(ByVal objModel As Model.STROneToOne, Optional ByVal strCallFrom As String = "") As Double
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim Sql As String
            Sql = "Select Quantity from tblShopProductInventory WHERE Shop_ID =  " & IIf(strCallFrom = "D", objModel.ToShopID, objModel.FromShopID) & " AND Product_Item_ID = " & objModel.Product_Item_ID
            da = New SqlClient.SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Return IIf(Not (IsDBNull(dt.Rows(0)("Quantity").ToString()) Or dt.Rows(0)("Quantity").ToString() = ""), dt.Rows(0)("Quantity").ToString(), 0)

            Else
                Return 0
            End If
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Gives the stock at FromShopID that is still free. It takes the on-hand quantity and
    ''' subtracts str_quantity for each transfer item from that shop whose dispatch is still
    ''' 'Awaited'. For example, 50 on hand with awaiting items of 10 and 5 returns 35. The result
    ''' can go below zero.
    ''' </summary>
    Public Function SingleShopOrderedQty(ByVal objModel As Model.STROneToOne) As Double
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim CurrentQty As Double
            ' No strCallFrom is passed here, so the on-hand figure is read for FromShopID, the
            ' same shop the query below filters on.
            CurrentQty = GetShopProductQtyCrnt(objModel)

            Dim Sql As String
            Sql = "SELECT tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, tblStrs.str_status, tblStrs.dispatch_status, tblStrs.receive_status, " & _
            "tblStrItems.str_quantity, tblStrItems.dispatch_quantity, tblStrItems.receive_quantity, tblStrItemAdjustment.str_Shop_Adj " & _
            "FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID LEFT OUTER JOIN tblStrItemAdjustment ON " & _
            "tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
            "tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
            "WHERE (tblStrs.dispatch_status = 'Awaited') AND tblStrs.dispatch_shop_id = " & objModel.FromShopID & " AND " & _
            "tblStrItems.Product_Item_ID = " & objModel.Product_Item_ID
            da = New SqlClient.SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                For rowIndex = 0 To dt.Rows.Count - 1
                    CurrentQty = CurrentQty - IIf(Not (IsDBNull(dt.Rows(rowIndex)("str_quantity").ToString())), dt.Rows(rowIndex)("str_quantity").ToString(), 0)
                Next
            End If
            Return CurrentQty
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Adds the on-hand quantity at ToShopID (the "D" option) to the in-transit quantity for that
    ''' shop. For example, 20 on hand plus 8 in transit returns 28.
    ''' </summary>
    Public Function GetShopProductQtyInProcess(ByVal objModel As Model.STROneToOne) As Double
        Try
            Dim CurrentQty As Double
            CurrentQty = GetShopProductQtyCrnt(objModel, "D")
            CurrentQty = CurrentQty + SingleShopProductQtyInTransit(objModel)
            Return CurrentQty
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Sums quantities still moving for ToShopID on transfers that are not 'Close' and are past
    ''' 'Awaited' dispatch, with the shop as dispatcher or receiver. A row counts in only one of two
    ''' ways. A 'Dispatched' row still awaiting receipt at ToShopID adds its dispatch_quantity. An
    ''' 'Inventory Update' row dispatched from ToShopID adds str_Shop_Adj. For example, 12
    ''' dispatched to the shop plus an adjustment of 3 gives 15. Rows matching neither case add
    ''' nothing.
    ''' </summary>
    Public Function SingleShopProductQtyInTransit(ByVal objModel As Model.STROneToOne) As Double
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim InTransitQty As Double = 0.0
            Dim Sql As String
            Sql = "SELECT tblStrs.dispatch_shop_id, tblStrs.receive_shop_id, tblStrItems.Product_Item_ID, tblStrs.str_status, tblStrs.dispatch_status, tblStrs.receive_status, " & _
            "tblStrItems.str_quantity, tblStrItems.dispatch_quantity, tblStrItems.receive_quantity, tblStrItemAdjustment.str_Shop_Adj " & _
            "FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN " & _
            "tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
            "tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
            "WHERE (tblStrs.str_status <> 'Close') AND (tblStrs.dispatch_status <> 'Awaited') AND (tblStrs.Dispatch_shop_id = " & objModel.ToShopID & " OR " & _
            "tblStrs.Receive_shop_id = " & objModel.ToShopID & ") AND tblStrItems.Product_Item_ID = " & objModel.Product_Item_ID
            da = New SqlClient.SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                For rowIndex = 0 To dt.Rows.Count - 1
                    ' The receiving case is tested first, so a row that fits both cases is counted
                    ' once, through dispatch_quantity.
                    If dt.Rows(rowIndex)("dispatch_status").ToString() = "Dispatched" And dt.Rows(rowIndex)("receive_status") = "Awaited" And dt.Rows(rowIndex)("Receive_Shop_ID") = objModel.ToShopID Then
                        InTransitQty = InTransitQty + Val(IIf(Not (IsDBNull(dt.Rows(rowIndex)("dispatch_quantity").ToString()) Or dt.Rows(rowIndex)("dispatch_quantity").ToString() = ""), dt.Rows(rowIndex)("dispatch_quantity").ToString(), 0))
                    ElseIf dt.Rows(rowIndex)("str_status") = "Inventory Update" And dt.Rows(rowIndex)("Dispatch_shop_id") = objModel.ToShopID Then
                        InTransitQty = InTransitQty + IIf(Not (IsDBNull(dt.Rows(rowIndex)("str_Shop_Adj").ToString()) Or dt.Rows(rowIndex)("str_Shop_Adj").ToString() = ""), dt.Rows(rowIndex)("str_Shop_Adj").ToString(), 0)
                    End If
                Next
            End If
            Return InTransitQty
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds the grid rows for the product items listed in Product_Item_IDs, with their product,
    ''' colour combination and size. The rows are renamed into a new table and numbered SrNo from 1
    ''' in the query's sort order. An empty result is refused with an exception instead of returning
    ''' an empty table.
    ''' </summary>
    Public Function FillMasterSTRGrid(ByVal objModel As Model.STROneToOne) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            ' The inner joins nested under the LEFT OUTER JOIN, together with the WHERE on
            ' tblProductItem, mean only items that have both a size row and a combination row come
            ' back. This is what the error message below refers to.
            Dim strSQL As String = "SELECT tblDefProducts.Product_Pic, " & _
    "tblProductItem.Product_Item_ID, " & _
    "tblDefProducts.Product_number, " & _
    "tblDefProducts.Item_Name, " & _
    "tblDefCombinitions.Combinition_ID, " & _
    "tblDefCombinitions.field_code AS ProductCombinitionCode, " & _
    "tblDefCombinitions.field_name AS Combinition, " & _
    "tblDefSizes.field_code AS SizeCode, " & _
    "tblDefSizes.field_name AS Size, " & _
    "tblProductItem.Size_ID " & _
    "FROM tblDefProducts LEFT OUTER JOIN " & _
    "tblDefCombinitions INNER JOIN " & _
    "tblDefSizes INNER JOIN " & _
    "tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " & _
    "tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON " & _
    "tblDefProducts.product_id = tblProductItem.Product_ID " & _
    "WHERE tblProductItem.Product_Item_ID IN (" & ToIdList(objModel.Product_Item_IDs) & ") " & _
    "ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_name, tblDefCombinitions.sort_order, tblDefCombinitions.field_name"

            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow

                Dim dtCopy As New DataTable

                Dim dcSrNo As DataColumn
                Dim dcColorID As DataColumn
                Dim dcColorName As DataColumn
                Dim dcColorCode As DataColumn
                Dim dcPrdPic As DataColumn
                Dim dcPrdName As DataColumn
                Dim dcPrdCode As DataColumn
                Dim dcPrdItemID As DataColumn
                Dim dcSizeID As DataColumn
                Dim dcSizeCode As DataColumn
                Dim dcSizeName As DataColumn
                ' Column order here is the order the returned table exposes. ID columns are typed
                ' Integer and the rest String.
                If dtCopy.Columns.Count <= 0 Then
                    dcSrNo = New DataColumn("SrNo", GetType(Integer))
                    dtCopy.Columns.Add(dcSrNo)

                    dcPrdPic = New DataColumn("PrdPic", GetType(String))
                    dtCopy.Columns.Add(dcPrdPic)

                    dcPrdItemID = New DataColumn("PrdItemID", GetType(Integer))
                    dtCopy.Columns.Add(dcPrdItemID)


                    dcPrdCode = New DataColumn("PrdCode", GetType(String))
                    dtCopy.Columns.Add(dcPrdCode)

                    dcPrdName = New DataColumn("PrdName", GetType(String))
                    dtCopy.Columns.Add(dcPrdName)

                    dcColorID = New DataColumn("ColorID", GetType(Integer))
                    dtCopy.Columns.Add(dcColorID)

                    dcColorCode = New DataColumn("ColorCode", GetType(String))
                    dtCopy.Columns.Add(dcColorCode)

                    dcColorName = New DataColumn("ColorName", GetType(String))
                    dtCopy.Columns.Add(dcColorName)

                    dcSizeID = New DataColumn("SizeID", GetType(Integer))
                    dtCopy.Columns.Add(dcSizeID)

                    dcSizeCode = New DataColumn("SizeCode", GetType(String))
                    dtCopy.Columns.Add(dcSizeCode)

                    dcSizeName = New DataColumn("SizeName", GetType(String))
                    dtCopy.Columns.Add(dcSizeName)
                End If
                ' SrNo is rowIndex + 1, so numbering follows the ORDER BY: the third sorted item
                ' gets 3. The text values are converted to each column's type as they are stored.
                For rowIndex As Integer = 0 To dt.Rows.Count - 1
                    dr = dtCopy.NewRow()
                    dr("SrNo") = rowIndex + 1
                    dr("PrdPic") = dt.Rows(rowIndex)("product_pic").ToString
                    dr("PrdItemID") = dt.Rows(rowIndex)("product_Item_id").ToString()
                    dr("PrdCode") = dt.Rows(rowIndex)("Product_number").ToString()
                    dr("PrdName") = dt.Rows(rowIndex)("Item_Name").ToString()
                    dr("ColorID") = dt.Rows(rowIndex)("combinition_ID").ToString()

                    dr("ColorCode") = dt.Rows(rowIndex)("ProductCombinitionCode").ToString()
                    dr("ColorName") = dt.Rows(rowIndex)("Combinition").ToString()
                    dr("SizeID") = dt.Rows(rowIndex)("Size_ID").ToString()
                    dr("SizeCode") = dt.Rows(rowIndex)("sizeCode").ToString()
                    dr("SizeName") = dt.Rows(rowIndex)("Size").ToString()
                    dtCopy.Rows.Add(dr)
                Next
                Return dtCopy
            Else
                ' Thrown inside the Try, this is caught by the general Catch and rethrown with the
                ' same message.
                Throw New Exception("STR cannot be populated. The selected Code(s) may not have selected size definitions.")
            End If
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads the inventory level column named by InvLevel_ColName for ToShopID and the product
    ''' item. It returns 0 when the shop has no level row for that item. The first row's value comes
    ''' back as text and converts to Double on return.
    ''' </summary>
    Public Function GetShopInvLevelQty(ByVal objModel As Model.STROneToOne) As Double
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim Sql As String
            Sql = "SELECT shop_id, Product_Item_ID, " & QuoteColumn(objModel.InvLevel_ColName) & " FROM tblDefProductInvLevelNBlock " & _
            " WHERE (shop_id = " & objModel.ToShopID & ") and (product_item_id =" & objModel.Product_Item_ID & ")"

            da = New SqlClient.SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)(objModel.InvLevel_ColName).ToString()
            Else
                Return 0
            End If
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns one row per inventory row of FromShopID for the listed items. Each row holds the
    ''' on-hand quantity, the summed str_quantity of transfers from that shop still awaiting
    ''' dispatch, and the level value. Source Qty is on-hand less that sum. For example, 40 on hand
    ''' and 15 awaiting gives 25. With nothing awaiting, STR_Qty is NULL and Source Qty is 40. Items
    ''' with no inventory row at the shop are absent, because inventory is the base of the joins.
    ''' </summary>
    Public Function ShopOrderedQty_InvLevel(ByVal objModel As Model.STROneToOne) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim Sql As String
            Sql = "select a.currentqty, a.str_qty, a.invlevelqty, isnull(a.currentqty,0) - isnull(a.str_qty,0) as [Source Qty], " & _
                        " a.product_item_id, a.shop_id from (" & _
                        "SELECT " & _
                        "    ISNULL(Inv.quantity, 0) AS CurrentQty, STR.STR_Qty, ISNULL(Inv_Level.Inv_LevelQty, 0) AS InvLevelQty, Inv.Product_Item_ID,   "

            ' FromShopID is spliced in as a constant shop_id column, so every row reports the
            ' requesting shop.
            Sql = Sql & objModel.FromShopID & " as shop_id" & _
                        " FROM  " & _
                        "       dbo.tblShopProductInventory Inv left OUTER JOIN " & _
                        " (SELECT     TOP 100 PERCENT dbo.tblStrItems.Product_Item_ID, SUM(dbo.tblStrItems.str_quantity) AS STR_Qty, dbo.tblStrs.dispatch_shop_id " & _
                              " FROM          dbo.tblStrs INNER JOIN" & _
                        " dbo.tblStrItems ON dbo.tblStrs.str_id = dbo.tblStrItems.str_id INNER JOIN " & _
                              " dbo.tblProductItem ON dbo.tblStrItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID LEFT OUTER JOIN " & _
                        " dbo.tblStrItemAdjustment ON dbo.tblStrItems.str_item_id = dbo.tblStrItemAdjustment.str_item_id AND  " & _
                              " dbo.tblStrItems.Dispatch_Shop_ID = dbo.tblStrItemAdjustment.Dispatch_Shop_ID AND  " & _
                              " dbo.tblStrItems.Receive_Shop_ID = dbo.tblStrItemAdjustment.Receive_Shop_ID " & _
                        " WHERE      (dbo.tblStrs.dispatch_status = 'Awaited') AND (dbo.tblStrs.dispatch_shop_id = " & objModel.FromShopID & ") " & _
                        " GROUP BY dbo.tblStrItems.Product_Item_ID, dbo.tblStrs.dispatch_shop_id) STR ON Inv.Product_Item_ID = STR.Product_Item_ID AND  " & _
                        " Inv.shop_id = STR.dispatch_shop_id LEFT OUTER JOIN" & _
                            " (SELECT     shop_id, Product_Item_ID, " & QuoteColumn(objModel.InvLevel_ColName) & " AS Inv_LevelQty " & _
                              " FROM          dbo.tblDefProductInvLevelNBlock) Inv_Level ON Inv.shop_id = Inv_Level.shop_id AND Inv.Product_Item_ID = Inv_Level.Product_Item_ID" & _
                              " where inv.shop_id = " & objModel.FromShopID & " and inv.product_item_id in " & "(" & ToIdList(objModel.Product_Item_IDs) & "))a " & _
                        " where a.product_item_id in " & "(" & ToIdList(objModel.Product_Item_IDs) & ") order by a.product_item_id"

            da = New SqlClient.SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns every inventory row of FromShopID, ordered by product item. Quantity is given as
    ''' Source Qty and the level as InvLevelQty, which is 0 when no level row exists. Unlike
    ''' ShopOrderedQty_InvLevel, it does not subtract awaiting transfers and does not filter by
    ''' item.
    ''' </summary>
    Public Function GetShopProductQtyCrnt_invLevel(ByVal objModel As Model.STROneToOne) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim Sql As String
            Sql = "Select tblShopProductInventory.Product_Item_ID, Quantity [Source Qty], ISNULL(Inv_Level.Inv_LevelQty, 0) AS InvLevelQty" & _
             " from tblShopProductInventory  LEFT OUTER JOIN" & _
                           " (SELECT     shop_id, Product_Item_ID, " & QuoteColumn(objModel.InvLevel_ColName) & " AS Inv_LevelQty " & _
                             " FROM          dbo.tblDefProductInvLevelNBlock) Inv_Level ON tblShopProductInventory.shop_id = Inv_Level.shop_id AND tblShopProductInventory.Product_Item_ID = Inv_Level.Product_Item_ID " & _
            " WHERE tblShopProductInventory.Shop_ID =  " & objModel.FromShopID & "  order by tblShopProductInventory.product_item_id"
            da = New SqlClient.SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Turns a comma-separated id list into a clean one for an IN clause. For example, "5,12,,7"
    ''' becomes "5,12,7". Blank entries are dropped, and a non-numeric entry throws from CLng. An
    ''' empty or all-blank list gives an empty string, so callers need at least one id to form a
    ''' valid IN list.
    ''' </summary>
    Private Shared Function ToIdList(ByVal ids As String) As String
        Dim parts As New System.Collections.Generic.List(Of String)
        For Each id As String In ids.Split(","c)
            If id.Trim() <> "" Then parts.Add(CLng(id).ToString())
        Next
        Return String.Join(",", parts)
    End Function
    ''' <summary>The inventory level column, or the number itself ("Send All" passes 0: no level kept).</summary>
    Private Shared Function QuoteColumn(ByVal name As String) As String
        ' The invariant culture keeps a dot as the decimal separator. A value like 1.5 therefore
        ' stays valid SQL even where the current culture writes 1,5.
        If IsNumeric(name) Then Return CDbl(name).ToString(Globalization.CultureInfo.InvariantCulture)
        ' Doubling any closing bracket keeps the whole name inside one bracketed identifier. For
        ' example, Min]Lvl becomes [Min]]Lvl].
        Return "[" & name.Replace("]", "]]") & "]"
    End Function
#End Region
#Region "GRN Loader"
    ''' <summary>
    ''' The purchase GRNs received at a shop between two dates (whole days), newest first, with
    ''' their supplier and total quantity: the list frmSTRLoaderByGRN picks from.
    ''' </summary>
    Public Function GetGRNList(ByVal intShopID As Integer, ByVal dtFrom As Date, ByVal dtTo As Date) As DataTable
        ' Quantity sums transfer_quantity over the batch's Purchase rows, matched on both shop and
        ' batch number. Invoices numbered 'ClosingInv' and assembly invoices are left out, and a
        ' NULL IsAssembly counts as not assembly. The left join keeps a GRN whose supplier row is
        ' missing, with Supplier NULL.
        Dim strSQL As String = "SELECT SI.batch_no AS [Batch No], SI.invoice_no AS [Invoice No], SI.invoice_date AS [GRN Date], " & _
            "tblDefSuppliers.field_name AS Supplier, SUM(PI.transfer_quantity) AS Quantity " & _
            "FROM tblSupplierInvoice SI INNER JOIN tblProductionInventory PI ON SI.shop_id = PI.shop_id AND SI.batch_no = PI.Batch_No " & _
            "LEFT OUTER JOIN tblDefSuppliers ON SI.supplier_id = tblDefSuppliers.supplier_id " & _
            "WHERE SI.shop_id = @ShopID AND PI.batch_type = 'Purchase' AND SI.invoice_no <> 'ClosingInv' AND ISNULL(SI.IsAssembly, 0) = 0 " & _
            "AND SI.invoice_date >= @FromDate AND SI.invoice_date < @ToDate " & _
            "GROUP BY SI.batch_no, SI.invoice_no, SI.invoice_date, tblDefSuppliers.field_name " & _
            "ORDER BY SI.invoice_date DESC, SI.batch_no DESC"
        ' Using disposes the adapter on every exit, and Fill opens and closes its own connection.
        Using da As New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.Add(SQLHelper.CreateParameter("@ShopID", SqlDbType.Int, intShopID))
            da.SelectCommand.Parameters.Add(SQLHelper.CreateParameter("@FromDate", SqlDbType.DateTime, dtFrom.Date))
            ' The upper bound is midnight after dtTo and is exclusive. When dtFrom and dtTo fall
            ' on the same day, this covers every time on that day and none of the next.
            da.SelectCommand.Parameters.Add(SQLHelper.CreateParameter("@ToDate", SqlDbType.DateTime, dtTo.Date.AddDays(1)))
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' The SKUs of one purchase GRN of a shop, in the GRN's row order, with their product, size and
    ''' colour and the quantity received (a SKU entered twice is summed).
    ''' </summary>
    Public Function GetGRNItems(ByVal intShopID As Integer, ByVal strBatchNo As String) As DataTable
        ' Grouping on all descriptive columns merges repeated entries of one SKU into a single row
        ' with their quantities summed. MIN(production_inventory_id) orders each SKU by its first
        ' appearance in the GRN. The inner join drops rows with no product item. The left joins
        ' keep an item whose product, size or colour row is missing, with those columns NULL.
        Dim strSQL As String = "SELECT tblDefProducts.Product_Pic, tblProductItem.Product_Item_ID, tblDefProducts.Product_number, tblDefProducts.Item_Name, " & _
            "tblDefSizes.field_code AS SizeCode, tblDefSizes.field_name AS SizeName, tblProductItem.Size_ID, " & _
            "tblProductItem.Combinition_ID, tblDefCombinitions.field_code AS ColorCode, tblDefCombinitions.field_name AS ColorName, " & _
            "SUM(PI.transfer_quantity) AS Quantity " & _
            "FROM tblProductionInventory PI INNER JOIN tblProductItem ON PI.Product_Item_ID = tblProductItem.Product_Item_ID " & _
            "LEFT OUTER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
            "LEFT OUTER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
            "LEFT OUTER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
            "WHERE PI.shop_id = @ShopID AND PI.Batch_No = @BatchNo AND PI.batch_type = 'Purchase' " & _
            "GROUP BY tblDefProducts.Product_Pic, tblProductItem.Product_Item_ID, tblDefProducts.Product_number, tblDefProducts.Item_Name, " & _
            "tblDefSizes.field_code, tblDefSizes.field_name, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
            "tblDefCombinitions.field_code, tblDefCombinitions.field_name " & _
            "ORDER BY MIN(PI.production_inventory_id)"
        Using da As New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.Add(SQLHelper.CreateParameter("@ShopID", SqlDbType.Int, intShopID))
            da.SelectCommand.Parameters.Add(SQLHelper.CreateParameter("@BatchNo", SqlDbType.NVarChar, strBatchNo))
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.Result.ToString)
            da.Fill(dt)
            Return dt
        End Using
    End Function
#End Region
End Class
