Imports Model
Imports Utility
Imports System.Data.SqlClient
Partial Public Class GRNDAL

    ''' <summary>
    ''' Reverses a supplier invoice's stock effect for the SKUs listed in objSI.DeletedIDs, a
    ''' comma-separated id list. When the configuration allows, it first takes their quantity back
    ''' out of shop stock and recomputes each SKU's weighted average cost. It then deletes their
    ''' tblProductionInventory rows for this shop, batch and batch_type. All work runs in the
    ''' caller's trans, and any exception is turned into a False return, so the caller must check
    ''' the result and decide whether to roll back.
    ''' </summary>
    Private Function funReverseShopInventoryEffect(ByVal objSI As SupplierInvoice, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSQL, strSKUAvgPrice As String
            ' The cost block runs only when AllowGRNPosting is "False" or empty and
            ' AllowUpdateAvgCostPrice is "True"; otherwise only the delete at the end runs.
            If (Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "False" Or Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "") AndAlso Utility.Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                ' This total is per SKU over every shop, and it is read before the subtraction
                ' below. AvailableQty is therefore the stock as it stood before this reversal, and
                ' the formulas below take it as that.
                strSKUAvgPrice = "Select product_item_id, isnull(sum(quantity),0) as AvailableQty  from tblshopproductinventory group by product_item_id order by product_item_id"
                Dim dttSkuAvlQty As DataTable
                dttSkuAvlQty = New DAL.DALReports().GetDataTable(strSKUAvgPrice, trans, CommandType.Text)
                ' Passing True makes Product_Item_ID the table's primary key, which Rows.Find
                ' needs for its lookups below.
                Dim unConstraintID As UniqueConstraint = New UniqueConstraint("PID", dttSkuAvlQty.Columns("Product_Item_ID"), True)
                dttSkuAvlQty.Constraints.Add(unConstraintID)
                ' Shop stock is reduced only when BeforeLastPhyAuditDate is False; the cost
                ' recalculation below runs either way.
                If objSI.BeforeLastPhyAuditDate = False Then
                    ' Each listed SKU loses this batch's transfer_quantity in the shop the batch
                    ' went to. A stock of 10 with a transfer of 3 becomes 7.
                    strSQL = "UPDATE tblShopProductInventory Set tblShopProductInventory.quantity = tblShopProductInventory.quantity - tblProductionInventory.transfer_quantity " & _
                           "From tblShopProductInventory, tblProductionInventory " & _
                           "WHERE (tblProductionInventory.Batch_No = " & objSI.batch_no & ") AND (tblShopProductInventory.shop_id = tblProductionInventory.shop_id) " & _
                           " AND (dbo.tblProductionInventory.batch_type = '" & objSI.batch_type & "') AND (tblShopProductInventory.Product_Item_ID = tblProductionInventory.Product_Item_ID) " & _
                           " and (tblProductionInventory.Product_Item_ID  in (" & objSI.DeletedIDs & "))"
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
                    objSI.ActivityLog.SQL = strSQL
                    objSI.ActivityLog.SQLType = "UPDATE"
                    objSI.ActivityLog.TableName = "tblShopProductInventory"
                    UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
                End If
                If objSI.DeletedIDs <> "" Then
                    ' Each id is handled on its own, so "12,15" gives two passes of the loop.
                    Dim strSKU() As String = objSI.DeletedIDs.Split(",")
                    'To Update Avg Cost Price
                    Dim dblQty As Double
                    Dim dtIPIAS As DataTable
                    Dim dblOldQty As Double
                    Dim dblOPP As Double
                    Dim dblSupCP As Double
                    Dim intOpID As Long
                    Dim counter As Long
                    For counter = 0 To strSKU.Length - 1
                        dblQty = 0
                        dblOldQty = 0
                        dblSupCP = 0
                        dblOPP = 0
                        ' Reset on every pass, because the branches below may set it to False for
                        ' an earlier SKU.
                        objSI.ProInv.AllowUpdateSKUCost = True
                        strSQL = "SELECT     WeightedAvgCost, transaction_date " & _
                                 " FROM  tblProductionInventory " & _
                                 " WHERE   (shop_id = '" & objSI.shop_id & "' AND Batch_no = '" & objSI.batch_no & "') " & _
                                 " And (Product_Item_ID = " & strSKU(counter) & ") " & _
                                 " and Batch_type = '" & objSI.batch_type & "'"

                        ' This batch's row supplies the date that decides, below, whether the
                        ' batch was the SKU's latest receipt.
                        dtIPIAS = New DAL.DALReports().GetDataTable(strSQL, trans, CommandType.Text)
                        Dim sPIIDt As Date
                        If dtIPIAS.Rows.Count > 0 Then
                            sPIIDt = Format(CDate(dtIPIAS.Rows(0)("transaction_date").ToString), "yyyy/MM/dd hh:m:ss tt")
                        Else
                            ' With no row for this batch, the date falls back to
                            ' objSI.ProInv.transaction_date.
                            sPIIDt = Format(objSI.ProInv.transaction_date, "yyyy/MM/dd hh:m:ss tt")
                        End If
                        ' Finds the SKU's newest receipt of the same batch_type from any other
                        ' shop-and-batch pair. The pair is compared as text, so shop 2 with batch
                        ' 7 excludes only "2-7".
                        strSQL = "SELECT     WeightedAvgCost, transaction_date " & _
                             " FROM  tblProductionInventory " & _
                             " WHERE     (transaction_date =  " & _
                             " (SELECT     MAX(transaction_date) " & _
                             " FROM   tblProductionInventory AS tblProductionInventory_1 " & _
                             "    WHERE   (rtrim(ltrim(str(shop_id))) + '-' + rtrim(ltrim(str(Batch_no))) <> '" & objSI.shop_id & "-" & objSI.batch_no & "') " & _
                             " AND  (Product_Item_ID = " & strSKU(counter) & ") " & _
                              " and Batch_type = '" & objSI.batch_type & "'))  and (Product_Item_ID = " & strSKU(counter) & ") "

                        dtIPIAS = New DAL.DALReports().GetDataTable(strSQL, trans, CommandType.Text)
                        If dtIPIAS.Rows.Count > 0 Then
                            ' Both dates go through the same format string, so the comparison
                            ' works to the second. If another receipt is as new or newer, this
                            ' batch was not the latest, and AllowUpdateSKUCost is set to False.
                            If CDate(Format(CDate(dtIPIAS.Rows(0)("transaction_date").ToString), "yyyy/MM/dd hh:m:ss tt")) >= CDate(Format(sPIIDt, "yyyy/MM/dd hh:m:ss tt")) Then
                                dblSupCP = Val("" & dtIPIAS.Rows(0)("WeightedAvgCost"))
                                objSI.ProInv.AllowUpdateSKUCost = False
                            Else
                                ' This batch was the newest receipt, so the cost is rebuilt from
                                ' the previous receipt's WeightedAvgCost.
                                dblSupCP = Val("" & dtIPIAS.Rows(0)("WeightedAvgCost"))
                                objSI.ProInv.AllowUpdateSKUCost = True
                                Dim drw As DataRow
                                ' A SKU with no stock rows keeps dblQty at 0.
                                drw = dttSkuAvlQty.Rows.Find(strSKU(counter))
                                If Not drw Is Nothing Then
                                    dblQty = drw.Item("AvailableQty").ToString
                                End If

                                ' This batch's quantity and unit price are the part of the stock
                                ' being taken out of the average.
                                strSQL = "SELECT     transfer_quantity, Product_Unit_Price" & _
                                    " FROM  tblProductionInventory " & _
                                    " WHERE   shop_id = '" & objSI.shop_id & "' AND Batch_no  = '" & objSI.batch_no & "' " & _
                                     "   And Product_Item_ID = " & strSKU(counter) & "  AND batch_type = '" & objSI.batch_type.ToString & "'"

                                Dim dblOldTransferQty As Double = 0
                                Dim dblOldProductUnitPrice As Double = 0
                                Dim dttOld As DataTable
                                dttOld = New DAL.DALReports().GetDataTable(strSQL, trans, CommandType.Text)
                                If dttOld.Rows.Count > 0 Then
                                    dblOldTransferQty = dttOld.Rows(0)("transfer_quantity")
                                    dblOldProductUnitPrice = dttOld.Rows(0)("Product_Unit_Price")
                                End If
                                dttOld = Nothing
                                ' A non-positive previous cost falls back to the item's stored
                                ' Avg_Cost_Price.
                                If dblSupCP <= 0 Then
                                    strSQL = "Select Avg_Cost_Price from tblproductitem where Product_Item_ID = " & strSKU(counter)
                                    Dim tblPI As DataTable
                                    tblPI = New DAL.DALReports().GetDataTable(strSQL, trans, CommandType.Text)
                                    If tblPI.Rows.Count > 0 Then
                                        dblSupCP = tblPI.Rows(0)("Avg_Cost_Price")
                                    End If
                                End If
                                ' In this branch dblOldQty and dblOPP are still 0. With cost 50,
                                ' stock 30 and transfer 10 it gives 50*20/20 = 50. When stock
                                ' equals the transfer, the divisor becomes 1 and the result is 0.
                                objSI.ProInv.WeightedAvgCost = ((dblSupCP * (dblQty - dblOldTransferQty) + dblOldQty * dblOPP) / IIf(dblQty - dblOldTransferQty + dblOldQty = 0, 1, dblQty - dblOldTransferQty + dblOldQty))
                                ' A zero average is replaced by the item's stored Avg_Cost_Price.
                                ' Rows(0) throws if the item row is missing, and that exception
                                ' ends in a False return.
                                If objSI.ProInv.WeightedAvgCost = 0 Then
                                    strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & strSKU(counter) & ") "
                                    Dim dttAvlPrice As DataTable
                                    dttAvlPrice = New DAL.DALReports().GetDataTable(strSQL, trans, CommandType.Text)
                                    dblSupCP = Val("" & dttAvlPrice.Rows(0)("Avg_Cost_Price"))
                                    objSI.ProInv.WeightedAvgCost = dblSupCP
                                End If
                                ' A NaN result is stored as 0.
                                If objSI.ProInv.WeightedAvgCost.ToString = "NaN" Then
                                    objSI.ProInv.WeightedAvgCost = 0
                                End If
                            End If
                        Else
                            ' With no other receipt for the SKU, the item's stored Avg_Cost_Price
                            ' is the starting cost.
                            objSI.ProInv.AllowUpdateSKUCost = True
                            strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & strSKU(counter) & ") "
                            Dim dttAvlPrice As DataTable
                            dttAvlPrice = New DAL.DALReports().GetDataTable(strSQL, trans, CommandType.Text)
                            dblSupCP = Val("" & dttAvlPrice.Rows(0)("Avg_Cost_Price"))
                            Dim drw As DataRow
                            drw = dttSkuAvlQty.Rows.Find(strSKU(counter))
                            If Not drw Is Nothing Then
                                dblQty = drw.Item("AvailableQty").ToString
                            End If

                            strSQL = "SELECT     transfer_quantity, Product_Unit_Price" & _
                                     " FROM  tblProductionInventory " & _
                                     " WHERE   shop_id = '" & objSI.shop_id & "' AND Batch_no  = '" & objSI.batch_no & "' " & _
                                     "   And Product_Item_ID = " & strSKU(counter) & "  AND batch_type = '" & objSI.batch_type.ToString & "'"

                            Dim dblOldTransferQty As Double = 0
                            Dim dblOldProductUnitPrice As Double = 0
                            Dim dttOld As DataTable
                            dttOld = New DAL.DALReports().GetDataTable(strSQL, trans, CommandType.Text)
                            If dttOld.Rows.Count > 0 Then
                                dblOldTransferQty = dttOld.Rows(0)("transfer_quantity")
                                dblOldProductUnitPrice = dttOld.Rows(0)("Product_Unit_Price")
                            End If
                            dttOld = Nothing
                            ' Here this batch's own quantity and price feed the average's second
                            ' term.
                            dblOldQty = dblOldTransferQty
                            dblOPP = dblOldProductUnitPrice
                            If dblSupCP <= 0 Then
                                strSQL = "Select Avg_Cost_Price from tblproductitem where Product_Item_ID = " & strSKU(counter)
                                Dim tblPI As DataTable
                                tblPI = New DAL.DALReports().GetDataTable(strSQL, trans, CommandType.Text)
                                If tblPI.Rows.Count > 0 Then
                                    dblSupCP = tblPI.Rows(0)("Avg_Cost_Price")
                                End If
                            End If
                            ' With cost 40, stock 30, and this batch's 10 units at 55, it gives
                            ' (40*20 + 10*55)/30 = 45.
                            objSI.ProInv.WeightedAvgCost = ((dblSupCP * (dblQty - dblOldTransferQty) + dblOldQty * dblOPP) / IIf(dblQty - dblOldTransferQty + dblOldQty = 0, 1, dblQty - dblOldTransferQty + dblOldQty))
                            If objSI.ProInv.WeightedAvgCost.ToString = "NaN" Then
                                objSI.ProInv.WeightedAvgCost = 0
                            End If
                        End If
                        dtIPIAS = Nothing

                        ' ProInv is reused for each SKU. Its Product_Item_ID is swapped to the
                        ' current SKU for UpdateCostPrice and restored afterwards.
                        intOpID = objSI.ProInv.Product_Item_ID
                        objSI.ProInv.Product_Item_ID = strSKU(counter)
                        ' UpdateCostPrice is called only when the setting is not "False". It
                        ' receives the WeightedAvgCost and AllowUpdateSKUCost values set above.
                        If Utility.Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") <> "False" Then
                            CommonDAL.UpdateCostPrice(objSI.ProInv, trans)
                        End If
                        objSI.ProInv.Product_Item_ID = intOpID

                    Next
                End If
            End If

            ' This delete must come after the cost block, because the reads above depend on these
            ' rows. It runs whether or not the configuration allowed the cost work.
            strSQL = "Delete from tblProductionInventory where (shop_id = '" & objSI.shop_id & "') and (batch_no = '" & _
                                  objSI.batch_no & "') and (Product_Item_ID  in (" & objSI.DeletedIDs & ")) AND (dbo.tblProductionInventory.batch_type = '" & objSI.batch_type & "')"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            objSI.ActivityLog.SQL = strSQL
            objSI.ActivityLog.SQLType = "DELETE"
            objSI.ActivityLog.TableName = "tblProductionInventory"
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            Return True
        Catch ex As Exception
            ' The exception is not passed on, and nothing is rolled back here; trans stays open
            ' for the caller.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Column 0 of each objDetail row is read as a product item id. When that item is a part of any
    ''' assembly, each such assembly's Avg_Cost_Price is set to the sum over its parts of part
    ''' Avg_Cost_Price times Quantity. The reads see earlier updates made in the same trans.
    ''' </summary>
    Public Function AutoUpdate_AssemblyCost(ByVal objDetail As DataTable, ByVal trans As SqlTransaction, Optional ByVal CheckChange As Boolean = False) As Boolean
        Dim strSQL As String = ""
        Dim assCost As Double
        Dim dtt As New DataTable
        Try
            For Each drow As DataRow In objDetail.Rows
                strSQL = "Select Product_Item_ID_Part from tblDefProductAssembly where Product_Item_ID_Part = " & drow(0).ToString & " "
                Dim DAlRep As DAL.DALReports
                DAlRep = New DAL.DALReports
                ' Used only as an existence check: a row means the item is a part of some
                ' assembly, and Nothing skips it.
                Dim dr As DataRow = DAlRep.ReturnDataRow(strSQL, trans)
                strSQL = ""
                If Not dr Is Nothing Then
                    strSQL = "Select Product_Item_ID_Assembly from tblDefProductAssembly where Product_Item_ID_Part = " & drow(0).ToString & " "
                    Dim dtt2 As DataTable
                    dtt2 = DAlRep.GetDataTable(strSQL, trans, CommandType.Text)
                    strSQL = ""
                    For j As Integer = 0 To dtt2.Rows.Count - 1
                        ' The inner join leaves out parts with no tblProductItem row, so they add
                        ' nothing to the cost.
                        strSQL = "Select PA.Product_Item_ID_Part, PA.Quantity, PItem.Avg_Cost_Price from tblDefProductAssembly PA " & _
                                                              " Inner join tblProductItem PItem on PA.Product_Item_ID_Part = PItem.Product_Item_ID " & _
                                                              " where PA.Product_Item_ID_Assembly = " & dtt2.Rows(j).Item("Product_Item_ID_Assembly").ToString & " "
                        dtt = DAlRep.GetDataTable(strSQL, trans, CommandType.Text)
                        Dim i As Integer
                        For i = 0 To dtt.Rows.Count - 1
                            ' Parts costing 5 with quantity 2 and 3 with quantity 4 give 10 + 12 =
                            ' 22.
                            assCost = assCost + CDbl(dtt.Rows(i).Item("Avg_Cost_Price").ToString) * CDbl(dtt.Rows(i).Item("Quantity").ToString)
                        Next
                        strSQL = ""
                        strSQL = "Update tblProductItem Set Avg_Cost_Price = " & assCost & " Where Product_Item_ID = " & dtt2.Rows(j).Item("Product_Item_ID_Assembly").ToString & ""
                        ' The new cost is written and logged in the same trans as the reads.
                        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                        Dim objLog As New ActivityLog()
                        objLog.SQLType = "Update"
                        objLog.TableName = "tblProductItem"
                        objLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objLog, trans)

                        ' assCost is declared once outside the loops, so it must go back to 0
                        ' before the next assembly's sum.
                        assCost = 0
                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            ' Unlike the reversal method above, errors here reach the caller as exceptions.
            Throw ex
        Finally

        End Try

    End Function
End Class
