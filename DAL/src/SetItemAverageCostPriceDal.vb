Imports System.Data.SqlClient
Imports Model
Imports Utility
''' <summary>
''' Two paths read the same cost rule. GetAll lists product items whose stored average cost differs
''' from the weighted average cost on their latest supplier invoice. Update writes that cost into
''' every such item in one pass. Because both use the same inner query, the rows GetAll returns are
''' the items Update would change. One exception: GetAll also inner-joins products, sizes and
''' combinations, so it leaves out items that lack one of those rows.
''' </summary>
Public Class SetItemAverageCostPriceDal

    Public Function IsValidateForSave(ByVal objSetItemAverageCostPrice As Model.AverageCostPriceList) As Boolean

    End Function

    Public Function IsValidateForDelete(ByVal objSetItemAverageCostPrice As Model.AverageCostPriceList) As Boolean

    End Function

    Public Function Add(ByVal objSetItemAverageCostPrice As Model.AverageCostPriceList) As Boolean

    End Function


    ''' <summary>
    ''' The whole table is updated in one statement, not per item. The update and both log records
    ''' share one transaction, so either all three are kept or none is.
    ''' </summary>
    Public Function Update(ByVal objSetItemAverageCostPrice As Model.AverageCostPriceList) As Boolean
        Dim connection As New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim transaction As SqlTransaction = connection.BeginTransaction
        Try

            ' For each product item, LatestInv picks the highest invoice_id among supplier
            ' invoices whose date is on or before now. Invoices are joined to production inventory
            ' on both shop and batch number. Only the first 11 characters of invoice_date are
            ' converted, so only that leading part of the value counts. CostQuery then takes the
            ' WeightedAvgCost rows of that invoice, with NULL read as 0. Items whose current cost
            ' already equals the new one are skipped by the <> test. So are items whose current
            ' cost is NULL, since that comparison is never true.
            Dim strSQL As String = "UPDATE tblProductItem SET  tblProductItem.Avg_Cost_Price = ISNULL(Rate, 0)" & _
                                    " FROM tblProductItem, " & _
                                    "( " & _
                                    " select product_item_id, Cost AS Rate from " & _
                                    " (SELECT max(convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11))) GRNDate, " & _
                                    "  dbo.tblProductionInventory.Product_Item_ID, " & _
                                    " Isnull(dbo.tblProductionInventory.WeightedAvgCost,0) as Cost " & _
                                    " FROM         dbo.tblSupplierInvoice INNER JOIN " & _
                                    " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND  " & _
                                    " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No  inner Join " & _
                                    " ((SELECT max(dbo.tblSupplierInvoice.invoice_id) InvID,  " & _
                                    " dbo.tblProductionInventory.Product_Item_ID " & _
                                    " FROM         dbo.tblSupplierInvoice INNER JOIN " & _
                                    " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND  " & _
                                    " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No " & _
                                    " Where(Convert(DateTime, Left(dbo.tblSupplierInvoice.invoice_date, 11)) <= getdate()) " & _
                                    " GROUP BY dbo.tblProductionInventory.Product_Item_ID) " & _
                                    " ) LatestInv on LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID and latestinv.InvID=dbo.tblSupplierInvoice.invoice_id " & _
                                    " Where(Convert(DateTime, Left(dbo.tblSupplierInvoice.invoice_date, 11)) <= getdate()) " & _
                                    " GROUP BY dbo.tblSupplierInvoice.invoice_id,dbo.tblProductionInventory.Product_Item_ID, " & _
                                    " dbo.tblProductionInventory.WeightedAvgCost) CostQuery " & _
                                    " ) As tblAvgRate " & _
                                    " WHERE tblProductItem.Product_Item_ID = tblAvgRate.Product_Item_ID and tblProductItem.Avg_Cost_Price <> tblAvgRate.Rate  "

            ' The statement runs on the transaction's connection, so nothing it changes is visible
            ' as committed until the Commit below.
            Dim intAffectedRows As Integer = SQLHelper.ExecuteNonQuery(transaction, CommandType.Text, strSQL, Nothing, 0)
            ' The same ActivityLog object first carries the SQL-level record. Its type, table and
            ' full statement text are set before BuildSQLLog writes it inside the open
            ' transaction.
            objSetItemAverageCostPrice.ActivityLog.SQLType = "UPDATE"
            objSetItemAverageCostPrice.ActivityLog.TableName = "tblProductItem"
            objSetItemAverageCostPrice.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSetItemAverageCostPrice.ActivityLog, transaction)

            ' Only the action, reference and reference type are changed after the SQL log is
            ' built. The fields set above are still on the object when BuildActivityLog runs. The
            ' reference names all products because the update is not limited to one item.
            objSetItemAverageCostPrice.ActivityLog.FormAction = "Update"
            objSetItemAverageCostPrice.ActivityLog.LogRef = "All Products"
            objSetItemAverageCostPrice.ActivityLog.RefType = "Set Average Cost"
            UtilityDAL.BuildActivityLog(objSetItemAverageCostPrice.ActivityLog, transaction)

            ' Commit comes only after both log writes succeed. A failure in either log therefore
            ' also undoes the price update.
            transaction.Commit()
            Return True
        Catch ex As SqlException
            ' Both catch blocks roll back before rethrowing. The caller sees the error with no
            ' partial update or log left behind.
            transaction.Rollback()
            Throw ex
        Catch ex As Exception
            transaction.Rollback()
            Throw ex
        Finally
            ' The connection is closed on success and on failure alike, after the commit or
            ' rollback has run.
            connection.Close()
        End Try
    End Function


    Public Function Deleted(ByVal objSetItemAverageCostPrice As Model.AverageCostPriceList) As Boolean

    End Function

    ''' <summary>
    ''' Returns item id, product code, name, size, combination, the current average cost as C Avg
    ''' Cost and the new cost as N Avg Cost. Only items whose two costs differ are listed. An empty
    ''' condition returns every such item.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try

            Dim QueryString As String

            ' The Version setting is stored encrypted and is decrypted here with the given key
            ' before it is compared as text.
            Dim strVersion As String = Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f")

            ' Both tests must pass for this branch. The setting must be the exact text "True" and
            ' the decrypted version must be exactly "1". Then the product code is the product
            ' number alone; any other combination uses the longer code below.
            If Utility.Utility.GetSystemConfigurationValue("product_code_only") = "True" And strVersion = "1" Then
                QueryString = "SELECT     Production.Product_Item_ID AS [Item Id], " & _
                                          " dbo.tblDefProducts.Product_number AS [Product Code],  " & _
                                          " dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_name AS Size, dbo.tblDefCombinitions.field_name AS Combination, " & _
                                          "  tblProductItem.[Avg_Cost_Price ] AS [C Avg Cost], Production.Rate AS [N Avg Cost] " & _
                                          " FROM         dbo.tblProductItem INNER JOIN " & _
                                          " (SELECT     product_item_id, Cost AS Rate " & _
                                          " FROM         " & _
                                          " (SELECT     max(CONVERT(datetime, LEFT(dbo.tblSupplierInvoice.invoice_date, 11))) GRNDate,  " & _
                                          " dbo.tblProductionInventory.Product_Item_ID, Isnull(dbo.tblProductionInventory.WeightedAvgCost, 0) AS Cost " & _
                                          " FROM          dbo.tblSupplierInvoice INNER JOIN " & _
                                          " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND  " & _
                                          " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No INNER JOIN " & _
                                          " ((SELECT     max(dbo.tblSupplierInvoice.invoice_id) InvID, dbo.tblProductionInventory.Product_Item_ID " & _
                                          " FROM         dbo.tblSupplierInvoice INNER JOIN " & _
                                          " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND  " & _
                                          " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No " & _
                                          " WHERE(Convert(DateTime, Left(dbo.tblSupplierInvoice.invoice_date, 11)) <= getdate()) " & _
                                          " GROUP BY dbo.tblProductionInventory.Product_Item_ID)) LatestInv ON  " & _
                                          " LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID And " & _
                                          " latestinv.InvID = dbo.tblSupplierInvoice.invoice_id " & _
                                          " WHERE(Convert(DateTime, Left(dbo.tblSupplierInvoice.invoice_date, 11)) <= getdate()) " & _
                                          " GROUP BY dbo.tblSupplierInvoice.invoice_id, dbo.tblProductionInventory.Product_Item_ID, dbo.tblProductionInventory.WeightedAvgCost) " & _
                                          " CostQuery) AS Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID AND  " & _
                                          " dbo.tblProductItem.Avg_Cost_Price <> Production.Rate INNER JOIN " & _
                                          " dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN " & _
                                          " dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN " & _
                                          " dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id "
            Else
                ' The product code here joins three parts with hyphens. Example: product number
                ' 1001, size code M and combination code BLU give 1001-M-BLU.
                QueryString = "SELECT     Production.Product_Item_ID AS [Item Id], " & _
                                          " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS [Product Code],  " & _
                                          " dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_name AS Size, dbo.tblDefCombinitions.field_name AS Combination, " & _
                                          "  tblProductItem.[Avg_Cost_Price ] AS [C Avg Cost], Production.Rate AS [N Avg Cost] " & _
                                          " FROM         dbo.tblProductItem INNER JOIN " & _
                                          " (SELECT     product_item_id, Cost AS Rate " & _
                                          " FROM         " & _
                                          " (SELECT     max(CONVERT(datetime, LEFT(dbo.tblSupplierInvoice.invoice_date, 11))) GRNDate,  " & _
                                          " dbo.tblProductionInventory.Product_Item_ID, Isnull(dbo.tblProductionInventory.WeightedAvgCost, 0) AS Cost " & _
                                          " FROM          dbo.tblSupplierInvoice INNER JOIN " & _
                                          " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND  " & _
                                          " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No INNER JOIN " & _
                                          " ((SELECT     max(dbo.tblSupplierInvoice.invoice_id) InvID, dbo.tblProductionInventory.Product_Item_ID " & _
                                          " FROM         dbo.tblSupplierInvoice INNER JOIN " & _
                                          " dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND  " & _
                                          " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No " & _
                                          " WHERE(Convert(DateTime, Left(dbo.tblSupplierInvoice.invoice_date, 11)) <= getdate()) " & _
                                          " GROUP BY dbo.tblProductionInventory.Product_Item_ID)) LatestInv ON  " & _
                                          " LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID And " & _
                                          " latestinv.InvID = dbo.tblSupplierInvoice.invoice_id " & _
                                          " WHERE(Convert(DateTime, Left(dbo.tblSupplierInvoice.invoice_date, 11)) <= getdate()) " & _
                                          " GROUP BY dbo.tblSupplierInvoice.invoice_id, dbo.tblProductionInventory.Product_Item_ID, dbo.tblProductionInventory.WeightedAvgCost) " & _
                                          " CostQuery) AS Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID AND  " & _
                                          " dbo.tblProductItem.Avg_Cost_Price <> Production.Rate INNER JOIN " & _
                                          " dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN " & _
                                          " dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN " & _
                                          " dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id "


            End If


            ' The query has no top-level WHERE clause before this, so the condition becomes the
            ' only one. It is appended as raw SQL. It must name real columns, such as
            ' dbo.tblDefProducts.Product_number, because output aliases like [Product Code] cannot
            ' be used in a WHERE clause.
            If strCondition <> "" Then QueryString = QueryString & " WHERE " & strCondition

            ' The adapter opens and closes its own connection during Fill. This read is not part
            ' of any transaction used by Update.
            da = New SqlDataAdapter(QueryString, SQLHelper.CON_STR)
            Dim dt As New DataTable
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


End Class
