''' <summary>
''' Stores stock transfers as a master row in tblWarehouseTransfer with detail rows in
''' tblWarehouseTransferDetail, tied together by warehouse_transfer_id and shop_id, and reads them
''' back for listing and editing. The public Add, Update and Deleted each open their own connection
''' and transaction, and the private Add, AddDetail and UpdateDetail run inside it. Master rows,
''' detail rows and log rows therefore commit or roll back together. Every statement is recorded
''' through UtilityDAL.BuildSQLLog using the object's ActivityLog, and each save, update or delete
''' ends with BuildActivityLog. IsValidateForEditDelete, which Update and Deleted do not call
''' themselves, rejects a transfer dated before the shop's last stock audit. GetDetail computes
''' warehouse and shop stock for products offered on a transfer, GetAll lists totals per transfer,
''' and RetrieveRecord returns a saved transfer's lines.
''' </summary>
Public Class WarehouseTransferDAL

    ''' <summary>
    ''' Inserts the master row with SELECT SCOPE_IDENTITY() in the same batch, so ExecuteScaler
    ''' returns the identity generated in this scope. The date is written as yyyy/MM/dd with 12-hour
    ''' time and AM/PM. Comments has its quotes doubled inside an N'' literal, and must not be
    ''' Nothing because Trim is called on it.
    ''' </summary>
    Private Function Add(ByVal objWT As Model.WarehouseTransfer, ByVal trans As SqlClient.SqlTransaction) As Boolean

        Try
            Dim strSQL As String
            'Master 
            strSQL = "INSERT INTO tblWarehouseTransfer (shop_id,warehouse_transfer_no,warehouse_transfer_date,comments) Values (" & objWT.ShopID & "," & objWT.WarehouseTransferNo & ",'" & Format(objWT.WarehouseTransferDate, "yyyy/MM/dd hh:mm:ss tt") & "',N'" & objWT.Comments.Trim.Replace("'", "''") & "') Select SCOPE_IDENTITY()"

            ' The new id is stored before AddDetail runs, since every detail row is keyed by it.
            objWT.WarehouseTransferID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))

            ' SQLType, TableName and SQL are overwritten for each statement; the shop and user
            ' written with them are whatever the caller put on ActivityLog.
            objWT.ActivityLog.SQLType = "INSERT"
            objWT.ActivityLog.TableName = "tblWarehouseTransfer"
            objWT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objWT.ActivityLog, trans)

            'Detail
            AddDetail(objWT, trans)


            ' The Save activity is reached only when the master and every detail insert above
            ' succeeded.
            objWT.ActivityLog.FormAction = "Save"
            objWT.ActivityLog.RefType = "Warehouse Transfer No."
            objWT.ActivityLog.LogRef = objWT.WarehouseTransferNo
            UtilityDAL.BuildActivityLog(objWT.ActivityLog, trans)
            Return True

        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Inserts one detail row per TransferDetailList item under the new WarehouseTransferID and the
    ''' master's shop. WarehouseQty and ShopQty are stored as warehouse_inventory and
    ''' shop_inventory, a snapshot of stock at save time that RetrieveRecord later shows unchanged.
    ''' Each insert is logged through the item's own ActivityLog, not the master's.
    ''' </summary>
    Private Function AddDetail(ByVal objWT As Model.WarehouseTransfer, ByVal trans As SqlClient.SqlTransaction) As Boolean

        Try
            Dim strSQL As String
            For Each item As Model.WarehouseTransferDetail In objWT.TransferDetailList
                strSQL = "INSERT INTO tblWarehouseTransferDetail (warehouse_transfer_id,shop_id,product_item_id,unit_price,transfer_qty,warehouse_inventory,shop_inventory) Values (" & objWT.WarehouseTransferID & "," & objWT.ShopID & "," & item.Product_Item_ID & "," & item.ProductRate & "," & item.TransferQty & "," & item.WarehouseQty & "," & item.ShopQty & ")"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)

                item.ActivityLog.SQLType = "INSERT"
                item.ActivityLog.TableName = "tblWarehouseTransferDetail"
                item.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(item.ActivityLog, trans)
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Applies an edited detail list. Items with TransferDetailID 0 are new and inserted. Other
    ''' items update only transfer_qty and unit_price, leaving the stored inventory snapshot
    ''' untouched. Afterwards the ids in DeletedIDs are removed.
    ''' </summary>
    Private Function UpdateDetail(ByVal objWT As Model.WarehouseTransfer, ByVal trans As SqlClient.SqlTransaction) As Boolean

        Try

            Dim strSQL As String
            For Each item As Model.WarehouseTransferDetail In objWT.TransferDetailList
                If item.TransferDetailID = 0 Then

                    strSQL = "INSERT INTO tblWarehouseTransferDetail (warehouse_transfer_id,shop_id,product_item_id,unit_price,transfer_qty,warehouse_inventory,shop_inventory) Values (" & objWT.WarehouseTransferID & "," & objWT.ShopID & "," & item.Product_Item_ID & "," & item.ProductRate & "," & item.TransferQty & "," & item.WarehouseQty & "," & item.ShopQty & ")"

                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)

                    ' Here the master's ActivityLog carries each detail log row, unlike in
                    ' AddDetail.
                    objWT.ActivityLog.SQLType = "INSERT"

                Else

                    ' The update also matches warehouse_transfer_id and shop_id, so a detail id
                    ' belonging to another transfer changes nothing.
                    strSQL = "Update tblWarehouseTransferDetail set transfer_qty=" & item.TransferQty & ",unit_price=" & item.ProductRate & " Where warehouse_transfer_detail_id=" & item.TransferDetailID & " And warehouse_transfer_id=" & objWT.WarehouseTransferID & " And shop_id=" & objWT.ShopID

                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)

                    objWT.ActivityLog.SQLType = "UPDATE"

                End If
                objWT.ActivityLog.TableName = "tblWarehouseTransferDetail"
                objWT.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objWT.ActivityLog, trans)
            Next


            ' In Visual Basic a Nothing string equals String.Empty, so a Nothing DeletedIDs also
            ' skips the delete.
            If objWT.DeletedIDs <> String.Empty Then
                Dim deletedIDList As New System.Collections.Generic.List(Of String)
                ' Each entry is trimmed and reparsed as Long, so a non-numeric entry throws and
                ' rolls back the whole update. Blank entries are dropped: "15, ,22" becomes
                ' "15,22".
                For Each deletedID As String In objWT.DeletedIDs.Split(","c)
                    If deletedID.Trim() <> String.Empty Then
                        deletedIDList.Add(Long.Parse(deletedID.Trim()).ToString())
                    End If
                Next
                ' Like the update, the delete is limited to rows of this transfer and shop.
                strSQL = "Delete from tblWarehouseTransferDetail Where (warehouse_transfer_detail_id in ( " & String.Join(",", deletedIDList) & ")) and warehouse_transfer_id = " & objWT.WarehouseTransferID & " And shop_id=" & objWT.ShopID

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Reads the stored date of the transfer on a separate connection, outside any transaction, for
    ''' IsValidateForEditDelete.
    ''' </summary>
    Private Function GetTransferDateTime(ByVal TransferID As Integer, ByVal ShopID As Integer) As DateTime
        Try
            Dim sqlStr As String
            sqlStr = "Select tblWarehouseTransfer.warehouse_transfer_date AS [Transfer Date] FROM tblWarehouseTransfer  WHERE tblWarehouseTransfer.warehouse_transfer_id = " & TransferID & " AND tblWarehouseTransfer.shop_id = " & ShopID

            Return CDate(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlStr))

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the shop's latest stock audit date. With no audit, the 01/01/1900 fallback makes any
    ''' transfer date later, so the check passes.
    ''' </summary>
    Private Function GetAuditDateTime(ByVal ShopID As Integer) As DateTime
        Try
            Dim strSQL As String
            Dim Result As Object

            strSQL = "Select ISNULL(Max(shop_stock_audit_date),'01/01/1900') from tblShopStockAudit Where shop_id=" & ShopID
            Result = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL)

            Return CDate(Result)

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' The next transfer number is the highest warehouse_transfer_no over all shops plus one: 41
    ''' gives 42, and an empty table gives 1. It reads on its own connection, outside the
    ''' transaction that later inserts the number.
    ''' </summary>
    Public Shared Function GetTransferNo() As Double
        Try
            Dim SQL As String
            Dim NextNo As Double

            SQL = "Select (ISNULL(Max(warehouse_transfer_no), 0) + 1) As NextNo from tblWarehouseTransfer"
            ' ExecuteScaler returns an Object, which is converted to Double implicitly here.
            NextNo = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, SQL)

            Return NextNo

        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Throws with a user message when the transfer's stored date is earlier than the shop's last
    ''' stock audit; otherwise returns True, and an equal date passes. It replaces
    ''' objWT.WarehouseTransferDate with the stored date, so an edited date on the object is lost
    ''' unless set again before Update.
    ''' </summary>
    Public Function IsValidateForEditDelete(ByVal objWT As Model.WarehouseTransfer) As Boolean

        Try
            Try
                objWT.WarehouseTransferDate = GetTransferDateTime(objWT.WarehouseTransferID, objWT.ShopID)
                Dim dtAudit As Date = GetAuditDateTime(objWT.ShopID)

                If objWT.WarehouseTransferDate < dtAudit Then
                    Throw New Exception("Transfer date is less than last shop stock audit. " & vbCrLf & "Therefore transfer can't be Updated/Deleted")
                End If
            Catch ex As Exception
                Throw ex
            End Try
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Opens a connection and transaction for the private Add and commits when master, details and
    ''' logs are all written. Otherwise it rolls back and rethrows. The connection is closed in
    ''' every case.
    ''' </summary>
    Public Function Add(ByVal objWT As Model.WarehouseTransfer) As Boolean

        Dim Connection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim trans As SqlClient.SqlTransaction = Connection.BeginTransaction
        Try

            Add(objWT, trans)
            trans.Commit()
            Return True

        Catch ex As SqlClient.SqlException
            trans.Rollback()
            Throw ex

        Catch ex As Exception
            trans.Rollback()
            Throw ex

        Finally
            Connection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Rewrites the master's date and comments, then applies detail changes through UpdateDetail,
    ''' all in one transaction. The master update runs first but is logged after the detail rows,
    ''' since strsql is held until UpdateDetail returns. The transfer number and shop are not
    ''' changed.
    ''' </summary>
    Public Function Update(ByVal objWT As Model.WarehouseTransfer) As Boolean

        Dim Connection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim trans As SqlClient.SqlTransaction = Connection.BeginTransaction

        Try
            Dim strsql As String

            ' The WHERE includes shop_id, so WarehouseTransferID and ShopID together must match
            ' the stored master.
            strsql = "UPDATE tblWarehouseTransfer Set warehouse_transfer_date='" & Format(objWT.WarehouseTransferDate, "yyyy/MM/dd hh:mm:ss tt") & "',comments=N'" & objWT.Comments.Trim.Replace("'", "''") & "' Where warehouse_transfer_id=" & objWT.WarehouseTransferID & " And shop_id=" & objWT.ShopID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strsql)

            UpdateDetail(objWT, trans)

            objWT.ActivityLog.SQLType = "UPDATE"
            objWT.ActivityLog.TableName = "tblWarehouseTransfer"
            objWT.ActivityLog.SQL = strsql
            UtilityDAL.BuildSQLLog(objWT.ActivityLog, trans)

            objWT.ActivityLog.FormAction = "Update"
            objWT.ActivityLog.RefType = "Warehouse Transfer No"
            objWT.ActivityLog.LogRef = objWT.WarehouseTransferNo
            UtilityDAL.BuildActivityLog(objWT.ActivityLog, trans)


            trans.Commit()
            Return True

        Catch ex As SqlClient.SqlException
            trans.Rollback()
            Throw ex

        Catch ex As Exception
            trans.Rollback()
            Throw ex

        Finally
            Connection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Deletes all detail rows of the transfer before the master, both matched by transfer id and
    ''' shop. Each statement is logged and a Delete activity is recorded, all in one transaction.
    ''' </summary>
    Public Function Deleted(ByVal objWT As Model.WarehouseTransfer) As Boolean

        Dim Connection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim trans As SqlClient.SqlTransaction = Connection.BeginTransaction
        Try
            Dim strSQL As String
            'Detail
            strSQL = "DELETE FROM tblWarehouseTransferDetail WHERE warehouse_transfer_id=" & objWT.WarehouseTransferID & " And shop_id=" & objWT.ShopID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            objWT.ActivityLog.SQLType = "DELETE"
            objWT.ActivityLog.TableName = "tblWarehouseTransferDetail"
            objWT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objWT.ActivityLog, trans)

            'Master
            strSQL = "DELETE FROM tblWarehouseTransfer WHERE warehouse_transfer_id=" & objWT.WarehouseTransferID & " And shop_id=" & objWT.ShopID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            objWT.ActivityLog.SQLType = "DELETE"
            objWT.ActivityLog.TableName = "tblWarehouseTransfer"
            objWT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objWT.ActivityLog, trans)

            objWT.ActivityLog.FormAction = "Delete"
            objWT.ActivityLog.RefType = "Warehouse Transfer No."
            objWT.ActivityLog.LogRef = objWT.WarehouseTransferNo
            UtilityDAL.BuildActivityLog(objWT.ActivityLog, trans)


            trans.Commit()
            Return True

        Catch ex As SqlClient.SqlException
            trans.Rollback()
            Throw ex

        Catch ex As Exception
            trans.Rollback()
            Throw ex

        Finally
            Connection.Close()
        End Try

    End Function


    ''' <summary>
    ''' Returns one grid row for Product_Item_ID at ShopID with its current price and stock. [WH
    ''' Qty] is the quantity at the shop's last closed physical check, plus purchases (GRN) and
    ''' return quantities (GRR) dated after that check, minus all transfers to the shop. [Shop Qty]
    ''' is all transfers minus all sales. Example: 100 + 20 + 5 - 30 gives WH Qty 95, and 30
    ''' transferred with 12 sold gives Shop Qty 18. TransferDetailID 0 marks the row as new for
    ''' UpdateDetail.
    ''' </summary>
    Public Function GetDetail(ByVal ShopID As Integer, ByVal Product_Item_ID As Integer, Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String

            strSQL = "Select TOP 100 PERCENT 0 As TransferDetailID,tblProductItem.Product_Item_ID AS [Product Item ID],"
            ' A product_code_only value of FALSE, in any case, shows the product number joined
            ' with the size and color codes; any other value shows the product number alone.
            If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper() = "FALSE" Then
                strSQL = strSQL & " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],"
            Else
                strSQL = strSQL & " tblDefProducts.Product_number AS [Product Code],"
            End If
            ' The INNER JOINs require size, color and price rows, so an item missing any of them
            ' yields no row. The end_date IS NULL filter keeps only the current price.
            strSQL = strSQL & "tblDefProducts.item_name AS [Product Name],tblDefSizes.field_name AS Size,tblDefCombinitions.field_name AS Color,tblDefProductPrice.product_price AS [Product Rate],ISNULL(PhysicalQty.PhyQty,0)+ISNULL(GRN.GRNQ,0)+ISNULL(GRR.GRRQ,0)-ISNULL(Transfer.TQ,0) As [WH Qty],ISNULL(Transfer.TQ,0)-ISNULL(Sale.SQ,0) As [Shop Qty],0 As [Transfer Qty],0 As [Total] FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id LEFT OUTER JOIN "

            ' With no closed check, the 01/01/1900 fallback becomes the cut-off: the physical
            ' subquery finds only checks on that date, and purchases and returns count from then
            ' on.
            strSQL = strSQL & "(SELECT tblPhysicalInventoryItems.Product_Item_ID,ISNULL(SUM(tblPhysicalInventoryItems.Physical_Quantity),0) AS PhyQty FROM tblPhysicalInventoryChecks INNER JOIN tblPhysicalInventoryItems ON tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id And tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id WHERE tblPhysicalInventoryChecks.check_date = (Select ISNULL(Max(check_Date),'01/01/1900') from tblPhysicalInventoryChecks Where Status = 'Close' And shop_id=" & ShopID & ") And Product_Item_id=" & Product_Item_ID & " And tblPhysicalInventoryChecks.shop_id=" & ShopID & " GROUP BY Product_Item_ID) PhysicalQty ON tblProductItem.Product_Item_ID = PhysicalQty.Product_Item_ID LEFT OUTER JOIN "

            strSQL = strSQL & "(SELECT tblProductionInventory.Product_Item_ID,ISNULL(SUM(tblProductionInventory.Purchase_qty),0) AS GRNQ FROM tblSupplierInvoice INNER JOIN tblProductionInventory ON tblSupplierInvoice.shop_id = tblProductionInventory.shop_id And tblSupplierInvoice.batch_no = tblProductionInventory.Batch_No WHERE tblSupplierInvoice.bill_date > (Select ISNULL(Max(check_Date),'01/01/1900') from tblPhysicalInventoryChecks Where Status = 'Close' And shop_id=" & ShopID & ") And product_item_id=" & Product_Item_ID & " And tblSupplierInvoice.shop_id=" & ShopID & " And tblProductionInventory.batch_type=N'" & Utility.Utility.EnumTransactionType.Purchase.ToString() & "' GROUP BY tblProductionInventory.Product_Item_ID) GRN ON tblProductItem.Product_Item_ID = GRN.Product_Item_ID LEFT OUTER JOIN "

            strSQL = strSQL & "(SELECT tblProductionInventory.Product_Item_ID,ISNULL(SUM(tblProductionInventory.Transfer_quantity),0) AS GRRQ FROM tblProductionInventory INNER JOIN tblSuppPurchaseReturn ON tblProductionInventory.shop_id = tblSuppPurchaseReturn.shop_id And tblProductionInventory.Batch_No = tblSuppPurchaseReturn.return_batchno WHERE tblProductionInventory.batch_type = N'" & Utility.Utility.EnumTransactionType.PurchaseReturn.ToString() & "' And product_item_id=" & Product_Item_ID & " And tblSuppPurchaseReturn.shop_id=" & ShopID & " And tblSuppPurchaseReturn.return_date > (Select ISNULL(Max(check_Date),'01/01/1900') from tblPhysicalInventoryChecks Where Status = 'Close' And shop_id=" & ShopID & ") GROUP BY tblProductionInventory.Product_Item_ID) GRR ON tblProductItem.Product_Item_id = GRR.Product_Item_id LEFT OUTER JOIN "

            ' Transfers here and sales below are summed over all dates, not from the last check.
            strSQL = strSQL & "(SELECT wtd.product_item_id,ISNULL(SUM(wtd.transfer_Qty),0) AS TQ FROM tblWarehouseTransfer wt INNER JOIN tblWarehouseTransferDetail wtd ON wt.warehouse_Transfer_id = wtd.warehouse_Transfer_id And wt.shop_id = wtd.shop_id WHERE product_item_id=" & Product_Item_ID & " And wt.shop_id=" & ShopID & " GROUP BY wtd.product_item_id) Transfer ON tblProductItem.product_item_id = Transfer.product_item_id LEFT OUTER JOIN "

            strSQL = strSQL & "(SELECT tblSalesLineItems.Product_Item_ID,ISNULL(SUM(tblSalesLineItems.qty),0) AS SQ FROM  tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id Where product_item_id=" & Product_Item_ID & " And tblSales.shop_id=" & ShopID & " GROUP BY tblSalesLineItems.Product_Item_ID) Sale ON tblProductItem.product_item_id = Sale.product_item_id "

            strSQL = strSQL & "Where (tblDefProductPrice.end_date IS NULL) And tblProductItem.Product_Item_ID = " & Product_Item_ID & " ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_code, tblDefSizes.field_code"

            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtStockAudit As New DataTable()
            da.Fill(dtStockAudit)

            Return dtStockAudit

        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same columns and formulas as the single-item GetDetail, for every item matching
    ''' strCondition, with the subqueries not limited to one item. strCondition goes straight after
    ''' WHERE and is followed by AND. It must therefore be a complete, non-empty SQL condition using
    ''' the query's table names.
    ''' </summary>
    Public Function GetDetail(ByVal ShopID As Integer, ByVal strCondition As String) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String

            strSQL = "Select TOP 100 PERCENT 0 As TransferDetailID,tblProductItem.Product_Item_ID AS [Product Item ID],"
            If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper() = "FALSE" Then
                strSQL = strSQL & " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],"
            Else
                strSQL = strSQL & " tblDefProducts.Product_number AS [Product Code],"
            End If
            strSQL = strSQL & "tblDefProducts.item_name AS [Product Name],tblDefSizes.field_name AS Size,tblDefCombinitions.field_name AS Color,tblDefProductPrice.product_price AS [Product Rate],ISNULL(PhysicalQty.PhyQty,0)+ISNULL(GRN.GRNQ,0)+ISNULL(GRR.GRRQ,0)-ISNULL(Transfer.TQ,0) As [WH Qty],ISNULL(Transfer.TQ,0)-ISNULL(Sale.SQ,0) As [Shop Qty],0 As [Transfer Qty],0 As [Total] FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id LEFT OUTER JOIN "

            strSQL = strSQL & "(SELECT tblPhysicalInventoryItems.Product_Item_ID,ISNULL(SUM(tblPhysicalInventoryItems.Physical_Quantity),0) AS PhyQty FROM tblPhysicalInventoryChecks INNER JOIN tblPhysicalInventoryItems ON tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id And tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id WHERE tblPhysicalInventoryChecks.check_date = (Select ISNULL(Max(check_Date),'01/01/1900') from tblPhysicalInventoryChecks Where Status = 'Close' And shop_id=" & ShopID & ") And tblPhysicalInventoryChecks.shop_id=" & ShopID & " GROUP BY Product_Item_ID) PhysicalQty ON tblProductItem.Product_Item_ID = PhysicalQty.Product_Item_ID LEFT OUTER JOIN "

            strSQL = strSQL & "(SELECT tblProductionInventory.Product_Item_ID,ISNULL(SUM(tblProductionInventory.Purchase_qty),0) AS GRNQ FROM tblSupplierInvoice INNER JOIN tblProductionInventory ON tblSupplierInvoice.shop_id = tblProductionInventory.shop_id And tblSupplierInvoice.batch_no = tblProductionInventory.Batch_No WHERE tblSupplierInvoice.bill_date > (Select ISNULL(Max(check_Date),'01/01/1900') from tblPhysicalInventoryChecks Where Status = 'Close' And shop_id=" & ShopID & ") And tblSupplierInvoice.shop_id=" & ShopID & " And tblProductionInventory.batch_type=N'" & Utility.Utility.EnumTransactionType.Purchase.ToString() & "' GROUP BY tblProductionInventory.Product_Item_ID) GRN ON tblProductItem.Product_Item_ID = GRN.Product_Item_ID LEFT OUTER JOIN "

            strSQL = strSQL & "(SELECT tblProductionInventory.Product_Item_ID,ISNULL(SUM(tblProductionInventory.Transfer_quantity),0) AS GRRQ FROM tblProductionInventory INNER JOIN tblSuppPurchaseReturn ON tblProductionInventory.shop_id = tblSuppPurchaseReturn.shop_id And tblProductionInventory.Batch_No = tblSuppPurchaseReturn.return_batchno WHERE tblProductionInventory.batch_type = N'" & Utility.Utility.EnumTransactionType.PurchaseReturn.ToString() & "' And tblSuppPurchaseReturn.shop_id=" & ShopID & " And tblSuppPurchaseReturn.return_date > (Select ISNULL(Max(check_Date),'01/01/1900') from tblPhysicalInventoryChecks Where Status = 'Close' And shop_id=" & ShopID & ") GROUP BY tblProductionInventory.Product_Item_ID) GRR ON tblProductItem.Product_Item_id = GRR.Product_Item_id LEFT OUTER JOIN "

            strSQL = strSQL & "(SELECT wtd.product_item_id,ISNULL(SUM(wtd.transfer_Qty),0) AS TQ FROM tblWarehouseTransfer wt INNER JOIN tblWarehouseTransferDetail wtd ON wt.warehouse_Transfer_id = wtd.warehouse_Transfer_id And wt.shop_id = wtd.shop_id WHERE wt.shop_id=" & ShopID & " GROUP BY wtd.product_item_id) Transfer ON tblProductItem.product_item_id = Transfer.product_item_id LEFT OUTER JOIN "

            strSQL = strSQL & "(SELECT tblSalesLineItems.Product_Item_ID,ISNULL(SUM(tblSalesLineItems.qty),0) AS SQ FROM  tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id Where tblSales.shop_id=" & ShopID & " GROUP BY tblSalesLineItems.Product_Item_ID) Sale ON tblProductItem.product_item_id = Sale.product_item_id "

            strSQL = strSQL & "Where " & strCondition & " And (tblDefProductPrice.end_date IS NULL) ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_code, tblDefSizes.field_code"

            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtStockAudit As New DataTable()
            da.Fill(dtStockAudit)

            Return dtStockAudit

        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Lists one row per transfer with its total quantity and value (quantity times unit price),
    ''' ordered by shop, id and date. strCondition is placed before GROUP BY, so it must be empty or
    ''' start with WHERE. The LEFT JOINs keep a transfer without detail rows, with null totals, and
    ''' Convert to Numeric with no precision rounds to whole numbers.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try

            Dim strSQL As String

            strSQL = "SELECT wt.shop_id,'[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name As Shop,wt.warehouse_transfer_ID AS [Transfer ID],wt.warehouse_transfer_date As [Transfer Date],wt.warehouse_transfer_no AS [Transfer No],Convert(Numeric,SUM(wtd.transfer_qty)) AS [Transfer Qty],Convert(Numeric,SUM(wtd.transfer_Qty*wtd.unit_Price)) AS [Total Value],wt.comments [Comments] FROM tblWarehouseTransfer wt Left JOIN tblWarehouseTransferDetail wtd ON wt.warehouse_transfer_id = wtd.warehouse_transfer_id And wt.shop_id = wtd.shop_id Left JOIN tblDefShops ON wt.shop_id = tblDefShops.shop_id " & strCondition & " GROUP BY wt.shop_id,wt.warehouse_transfer_id,wt.warehouse_transfer_date,wt.warehouse_transfer_no,'[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name,wt.comments ORDER BY  '[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name,wt.warehouse_transfer_id,wt.warehouse_transfer_date"

            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable()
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
    ''' Returns the saved lines of one transfer for editing. They carry real TransferDetailID
    ''' values, so UpdateDetail updates them instead of inserting them. They show the stored
    ''' inventory snapshots, not recomputed stock. Rates and totals are rounded to gintAmountRound
    ''' decimals and quantities to gintQtyRound.
    ''' </summary>
    Public Function RetrieveRecord(ByVal TransferID As Integer, ByVal ShopID As Integer) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String

            strSQL = "SELECT  TOP 100 PERCENT tblValues.warehouse_transfer_detail_id [TransferDetailID],tblDetail.Product_Item_ID [Product Item ID],tblDetail.ProductCode [Product Code],tblDetail.ProductName [Product Name],tblDetail.ProductSize [Size],tblDetail.Combinition [Color],Convert(Numeric(18," & Utility.Utility.gintAmountRound & "),tblValues.unit_price) [Product Rate],Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.warehouse_Inventory) [Wh Qty],Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.shop_Inventory) [Shop Qty],Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.Transfer_Qty) [Transfer Qty],Convert(Numeric(18," & Utility.Utility.gintAmountRound & "),tblValues.unit_price*tblValues.transfer_qty) [Total] FROM "

            strSQL = strSQL & "(SELECT .tblProductItem.Product_Item_ID,"
            If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper() = "FALSE" Then
                strSQL = strSQL & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS ProductCode,"
            Else
                strSQL = strSQL & " dbo.tblDefProducts.Product_number AS ProductCode,"
            End If
            ' Product descriptions come only from rows with a current price, so a line whose item
            ' has no price row with a null end_date is dropped by the INNER JOIN below.
            strSQL = strSQL & " dbo.tblDefProducts.item_name AS ProductName, dbo.tblDefSizes.field_name AS ProductSize,dbo.tblDefCombinitions.field_name AS Combinition, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.Other_Code,dbo.tblDefProductPrice.product_price FROM dbo.tblDefProducts LEFT JOIN dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID LEFT JOIN dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id LEFT JOIN dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id LEFT JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id WHERE (dbo.tblDefProductPrice.end_date IS NULL)) tblDetail "

            ' Lines are matched on transfer id and shop, and ordered by color name.
            strSQL = strSQL & " INNER JOIN (SELECT  wtd.warehouse_transfer_detail_id, product_item_id, wtd.unit_price,Warehouse_Inventory,shop_inventory,transfer_qty FROM tblWarehouseTransfer wt,tblWarehouseTransferDetail wtd WHERE (wt.warehouse_transfer_id=" & TransferID & " And wt.shop_id=" & ShopID & ") AND wt.warehouse_transfer_id = wtd.warehouse_transfer_id And wt.shop_id = wtd.shop_id) tblValues ON tblDetail.Product_Item_ID = tblValues.product_item_id ORDER BY tblDetail.Combinition"

            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable()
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


End Class
