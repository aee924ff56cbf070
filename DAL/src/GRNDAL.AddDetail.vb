' Saves each goods-received line of a supplier invoice into tblProductionInventory inside the
' caller's SQL transaction, and works out a weighted average cost for each line before it is
' inserted. When GRN posting is off and average-cost updating is on, current on-hand quantities
' are loaded once and keyed by product item, then reused for every line. Each qualifying line is
' inserted, logged through UtilityDAL.BuildSQLLog and passed on to
' CommonDAL.SaveShopProductionInventory. Under one version or shop condition, each line's price is
' compared with a copy of the cached product item table, and a difference triggers
' Update_Retail_Price. Progress forms are disposed on both the success path and the error path.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Utility.Utility
Imports Utility.ModuleFunctions
Imports Utility.ModuleFunctions.UpdateControls
Imports System.Text.RegularExpressions
Imports Utility.CustomConvert

Partial Public Class GRNDAL

    ''' <summary>
    ''' Every query runs on trans, so trans must already be open. The method returns True when every
    ''' line succeeds. Any failure is rethrown after the progress forms are closed, so the shown
    ''' code never returns False.
    ''' </summary>
    Public Function AddDetail(ByVal objSI As Model.SupplierInvoice, ByVal trans As System.Data.SqlClient.SqlTransaction) As Boolean
        Dim strSQL As String
        Dim _lngSerialNo As Int64
        ' Holds a ready-made SQL literal: either a quoted date string or the bare word NULL. It is
        ' spliced directly into the insert statement.
        Dim ExpDate As String = "NULL"
        ' AvailableQty and AvgWAC are declared outside the loop. They are reset only in the
        ' average-cost branch, where each line needs fresh values.
        Dim AvailableQty As Double = 0
        Dim AvgWAC As Double = 0
        Dim QtyRecevied As Double = 0
        Dim PuchasePrice As Double = 0
        Dim dtQTYOnHand As DataTable = Nothing
        Dim frmPBGrn As Utility.frmProgressBar_Dynamic = Nothing
        Dim frmPB As Utility.frmProgressBar_Dynamic = Nothing
        Try
            Dim UpdateStockBalance As String
            ' The per-line cost branch repeats this same pair of configuration tests. As a result,
            ' dtQTYOnHand is filled whenever that branch later calls Find on it.
            If GetSystemConfigurationValue("AllowGRNPosting") = "False" Or GetSystemConfigurationValue("AllowGRNPosting") = "" Then
                If GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                    ' Sums quantity per product item across every row of tblshopproductinventory,
                    ' with no shop filter. The GROUP BY yields at most one row per item.
                    UpdateStockBalance = "Select product_item_id, isnull(sum(quantity),0) as AvailableQty  from tblshopproductinventory group by product_item_id order by product_item_id"
                    ' The progress maximum is 10, and the two increments of 5 below fill it
                    ' exactly.
                    frmPBGrn = Utility.Utility.ShowProgressBar_Dynamic("frmGRN", 10, "Executing SP for Stock")
                    ' Pumps the message loop so the progress form can paint before the blocking
                    ' query runs.
                    Application.DoEvents()
                    Application.DoEvents()
                    frmPBGrn.PB.Value += 5
                    dtQTYOnHand = (New DALReports).GetDataTable(UpdateStockBalance, trans, CommandType.Text)
                    ' The third argument True makes this a primary key. Rows.Find needs a primary
                    ' key to look up AvailableQty by product item ID.
                    Dim ProductItemID As UniqueConstraint = New UniqueConstraint("PID", dtQTYOnHand.Columns("Product_Item_ID"), True)
                    dtQTYOnHand.Constraints.Add(ProductItemID)
                    frmPBGrn.PB.Value += 5
                    frmPBGrn.Dispose()
                    Application.DoEvents()
                    Application.DoEvents()
                End If
            End If

            ' The progress maximum is the number of lines. Only lines that pass the quantity test
            ' advance the bar, so it can stop short of full.
            frmPB = Utility.Utility.ShowProgressBar_Dynamic("frmGRN", objSI.lstProInventory.Count, "Saving GRN")
            Dim dtProductInventoryTrace As DataTable = Nothing
            ' The Version setting is decrypted with SymmetricEncryption and compared to 1. This
            ' same test guards the price check at the end of each loop pass, which is the only
            ' place the trace table is read.
            If CDbl(SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f")) = 1 Or Utility.Utility.IsNonReplicatedShop(objSI.shop_id) = True Then
                ' Works on a copy, so the constraint changes below do not alter the shared table
                ' held in gObjMyAppHashTable.
                dtProductInventoryTrace = CType(Utility.Utility.gObjMyAppHashTable(EnumHashTableKeyConstants.ProductItem.ToString), DataTable).Copy()
                ''apply primary key constraint on product item
                Dim constriant As UniqueConstraint = New UniqueConstraint("ProductItemID", dtProductInventoryTrace.Columns("Product Item ID"), True)
                ' A copied table can already carry a constraint named ProductItemID. Removing it
                ' first stops Add from failing on a duplicate name.
                If dtProductInventoryTrace.Constraints.Contains("ProductItemID") Then dtProductInventoryTrace.Constraints.Remove("ProductItemID")
                ' Makes "Product Item ID" the key for Rows.Find in the price check. Add fails if
                ' that column holds duplicate IDs.
                dtProductInventoryTrace.Constraints.Add(constriant)
                'add primary key constraint to avoide dublication of product item id
            End If


            For Each objProItem As Model.ProductionInventory In objSI.lstProInventory

                ' Counts product_ref_no as a number added to transfer_quantity. An empty ref
                ' counts as 0, and Val reads only the leading digits, so "12abc" counts as 12.
                ' Example: a transfer of 0 with ref "5" gives 5 and is saved. A transfer of 0 with
                ' ref "" gives 0 and is skipped, although it still reaches the price check.
                If objProItem.transfer_quantity + IIf(objProItem.product_ref_no = "", 0, Val(objProItem.product_ref_no)) > 0 Then
                    Application.DoEvents()
                    Application.DoEvents()
                    frmPB.PB.Value += 1

                    ' Quotes inside the expiry text are doubled so the date can sit inside a SQL
                    ' string literal.
                    If objProItem.expiry_date Is Nothing = False Then
                        ExpDate = "'" & Replace("" & objProItem.expiry_date, "'", "''") & "'"
                    Else
                        ExpDate = "NULL"
                    End If
                    'Added last value For AvgCostPrice
                    If GetSystemConfigurationValue("AllowGRNPosting") = "False" Or GetSystemConfigurationValue("AllowGRNPosting") = "" Then
                        If GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                            ' Resets the values per line, so an item missing from dtQTYOnHand is
                            ' treated as having 0 on hand. It also sets the SKU cost flag to
                            ' update unless a later step clears it.
                            AvailableQty = 0
                            AvgWAC = 0
                            objProItem.AllowUpdateSKUCost = True
                            ' Reads the item's Avg_Cost_Price from rows at the latest
                            ' transaction_date for this item and batch type. The outer WHERE
                            ' filters on item and date only, so several rows can match. Only the
                            ' first is used.
                            strSQL = "SELECT     Avg_Cost_Price as WeightedAvgCost, transaction_date  FROM  tblProductionInventory inner join tblProductITem  on tblProductionInventory.Product_item_id = tblProductITem.Product_item_id  WHERE     (transaction_date =  (SELECT     MAX(transaction_date)  FROM   tblProductionInventory AS tblProductionInventory_1     WHERE  (Product_Item_ID = " & objProItem.Product_Item_ID & ") and Batch_type = '" & Replace(objProItem.batch_type, "'", "''") & "'))  and (tblProductionInventory.Product_Item_ID = " & objProItem.Product_Item_ID & ") "

                            Dim dtReader As DataTable = (New DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                            If dtReader.Rows.Count > 0 Then
                                ' Both dates are formatted with the same pattern and parsed back,
                                ' which compares them at seconds precision. If the stored latest
                                ' date is at or after this line's date, the line is back-dated:
                                ' the stored average is kept and the SKU cost is not updated.
                                If CDate(Format(CDate(dtReader.Rows(0)("transaction_date").ToString), "yyyy/MM/dd hh:m:ss tt")) >= CDate(Format(objProItem.transaction_date, "yyyy/MM/dd hh:m:ss tt")) Then
                                    AvgWAC = Val("" & dtReader.Rows(0)("WeightedAvgCost"))
                                    objProItem.WeightedAvgCost = Val("" & dtReader.Rows(0)("WeightedAvgCost"))
                                    objProItem.AllowUpdateSKUCost = False
                                Else
                                    AvgWAC = Val("" & dtReader.Rows(0)("WeightedAvgCost"))
                                    objProItem.AllowUpdateSKUCost = True
                                    Dim foundRows As DataRow
                                    ' Looks up current on-hand stock by product item ID, using the
                                    ' primary key set when dtQTYOnHand was loaded.
                                    foundRows = dtQTYOnHand.Rows.Find(objProItem.Product_Item_ID)
                                    If foundRows Is Nothing = False Then
                                        AvailableQty = CType(foundRows("AvailableQty").ToString, Double)
                                    End If
                                    QtyRecevied = objProItem.transfer_quantity
                                    PuchasePrice = System.Math.Round(objProItem.Product_Unit_Price, gintAmountRound)
                                    ' Blends existing stock at the old average with the received
                                    ' quantity at the rounded purchase price. Example: 10 on hand
                                    ' at 5 plus 30 received at 7 gives (50 + 210) / 40 = 6.5. When
                                    ' on-hand plus received is 0, the divisor becomes 1 to avoid
                                    ' dividing by zero.
                                    objProItem.WeightedAvgCost = ((AvailableQty * AvgWAC) + (QtyRecevied * PuchasePrice)) / IIf(Val((AvailableQty + QtyRecevied)) = 0, 1, AvailableQty + QtyRecevied)
                                    ' With the divisor never zero, NaN can only come from a NaN
                                    ' input. In that case the cost is stored as 0.
                                    If (objProItem.WeightedAvgCost.ToString = "NaN") Then objProItem.WeightedAvgCost = 0
                                End If
                            Else
                                ' No earlier production rows exist for this item and batch type,
                                ' so the item's current average is used as the old cost. If the
                                ' item row is also missing, AvgWAC stays 0 and the new cost is
                                ' effectively the purchase price.
                                strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & objProItem.Product_Item_ID & ") "
                                Dim dtWeightedAvg As DataTable = (New DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                If dtWeightedAvg.Rows.Count > 0 Then
                                    AvgWAC = Val("" & dtWeightedAvg.Rows(0)("Avg_Cost_Price"))
                                    objProItem.AllowUpdateSKUCost = True
                                End If
                                Dim foundRows As DataRow
                                foundRows = dtQTYOnHand.Rows.Find(objProItem.Product_Item_ID)
                                If foundRows Is Nothing = False Then
                                    AvailableQty = CType(foundRows("AvailableQty").ToString, Double)
                                End If
                                QtyRecevied = objProItem.transfer_quantity
                                PuchasePrice = System.Math.Round(objProItem.Product_Unit_Price, gintAmountRound)
                                ' Uses the same weighted-average formula as the back-date check
                                ' branch.
                                objProItem.WeightedAvgCost = ((AvailableQty * AvgWAC) + (QtyRecevied * PuchasePrice)) / IIf(Val((AvailableQty + QtyRecevied)) = 0, 1, AvailableQty + QtyRecevied)
                                If (objProItem.WeightedAvgCost.ToString = "NaN") Then objProItem.WeightedAvgCost = 0
                            End If
                            dtReader = Nothing
                        Else
                            ' Average-cost updating is off, so the item's stored average is copied
                            ' unchanged. A null or empty scalar becomes 0 through Val.
                            objProItem.AllowUpdateSKUCost = False
                            strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & objProItem.Product_Item_ID & ") "
                            objProItem.WeightedAvgCost = Val("" & SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))
                        End If
                    Else
                        ' GRN posting is enabled, so the gross unit price becomes the recorded
                        ' cost and the SKU cost is not touched.
                        objProItem.AllowUpdateSKUCost = False
                        objProItem.WeightedAvgCost = objProItem.Gross_Unit_Price
                    End If
                    ' When False, the table generates the key and SCOPE_IDENTITY reads back the
                    ' identity value this insert issued. Otherwise the key comes from
                    ' GetMaxID for this shop and is inserted explicitly.
                    If DatalogEntery = False Then
                        ' The transaction date is written with the same pattern used in the date
                        ' comparison. Amounts are rounded to gintAmountRound, and free-text
                        ' columns use N'' literals with quotes doubled.
                        strSQL = "insert into tblProductionInventory " & _
                    "(" & _
                    "transaction_date,                " & _
                "shop_id,                     " & _
                "product_item_id,                        " & _
                "transfer_quantity,                  " & _
                "comments ,                          " & _
                "batch_no,                           " & _
                "batch_type,                     " & _
                "Gross_Unit_Price," & _
                " product_ref_no,     " & _
                "expiry_date,                            " & _
                "Product_distcount,                      " & _
                "product_Sampling,                   " & _
                "Product_Scheme,                         " & _
                "product_batch_no,                       " & _
                "Purchase_qty,                       " & _
                "Purchase_Unit,                      " & _
                "Purchase_factor,                       " & _
                "sale_tax,                     " & _
                 "Product_Discount_amount ,               " & _
                 "Sale_Tax_Amount,                    " & _
                 "Tax_At_Retail_Price,                        " & _
                 "price ,             pro_Weight , Product_Unit_Price, WeightedAvgCost " & _
                 ")  values (                " & _
                "'" & Format(objProItem.transaction_date, "yyyy/MM/dd hh:m:ss tt") & "'," & _
                "'" & Replace("" & objSI.shop_id, "'", "''") & "'," & _
                "'" & objProItem.Product_Item_ID & "'," & _
                "'" & objProItem.transfer_quantity & "'," & _
                "N'" & objProItem.comments.Trim().Replace("'", "''") & "'," & _
                "'" & Replace("" & objSI.batch_no, "'", "''") & "'," & _
                "N'" & Replace(objProItem.batch_type, "'", "''") & "'," & _
                "" & System.Math.Round(objProItem.Gross_Unit_Price, gintAmountRound) & "," & _
                "N'" & Replace(objProItem.product_ref_no, "'", "''") & "'," & _
                "" & ExpDate & "," & _
                "" & objProItem.Product_distcount & "," & _
                "" & objProItem.Product_Sampling & "," & _
                "" & objProItem.Product_scheme & "," & _
                "N'" & Replace(objProItem.product_batch_no, "'", "''") & "'," & _
                "'" & objProItem.Purchase_qty & "','" & Replace(objProItem.Purchase_Unit, "'", "''") & "','" & objProItem.Purchase_factor & "'," & _
                "" & objProItem.Sale_Tax & "," & _
                 "" & System.Math.Round(objProItem.Product_Discount_amount, gintAmountRound) & "," & _
                 "" & System.Math.Round(objProItem.Sale_Tax_Amount, gintAmountRound) & " ," & _
                 "'" & Replace("" & objProItem.Tax_At_Retail_Price, "'", "''") & "'," & _
                 "" & objProItem.price & "," & _
                 "" & objProItem.pro_Weight & "," & _
                 "" & System.Math.Round(objProItem.Product_Unit_Price, gintAmountRound) & " , " & _
                 "" & objProItem.WeightedAvgCost & "  " & _
                ") Select SCOPE_IDENTITY()"
                        _lngSerialNo = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
                    Else
                        ' GetMaxID gets this shop's next production_inventory_id within the same
                        ' transaction. The ID is then written explicitly as the row key.
                        Dim iSSID As Int64 = (New DALReports).GetMaxID("tblProductionInventory", "production_inventory_id", objSI.shop_id, trans)
                        strSQL = "insert into tblProductionInventory " & _
                    "(production_inventory_id,  " & _
                    "transaction_date,                " & _
                "shop_id,                     " & _
                "product_item_id,                        " & _
                "transfer_quantity,                  " & _
                "comments ,                          " & _
                "batch_no,                           " & _
                "batch_type,                     " & _
                "Gross_Unit_Price," & _
                " product_ref_no,     " & _
                "expiry_date,                            " & _
                "Product_distcount,                      " & _
                "product_Sampling,                   " & _
                "Product_Scheme,                         " & _
                "product_batch_no,                       " & _
                "Purchase_qty,                       " & _
                "Purchase_Unit,                      " & _
                "Purchase_factor,                       " & _
                "sale_tax,                     " & _
                 "Product_Discount_amount ,               " & _
                 "Sale_Tax_Amount,                    " & _
                 "Tax_At_Retail_Price,                        " & _
                 "price ,             pro_Weight , Product_Unit_Price, WeightedAvgCost " & _
                 ")  values (" & iSSID & " , " & _
                "'" & Format(objProItem.transaction_date, "yyyy/MM/dd hh:m:ss tt") & "'," & _
                "'" & Replace("" & objSI.shop_id, "'", "''") & "'," & _
                "'" & objProItem.Product_Item_ID & "'," & _
                "'" & objProItem.transfer_quantity & "'," & _
                "N'" & objProItem.comments.Trim().Replace("'", "''") & "'," & _
                "'" & Replace("" & objSI.batch_no, "'", "''") & "'," & _
                "N'" & Replace(objProItem.batch_type, "'", "''") & "'," & _
                "" & System.Math.Round(objProItem.Gross_Unit_Price, gintAmountRound) & "," & _
                "N'" & Replace(objProItem.product_ref_no, "'", "''") & "'," & _
                "" & ExpDate & "," & _
                "" & objProItem.Product_distcount & "," & _
                "" & objProItem.Product_Sampling & "," & _
                "" & objProItem.Product_scheme & "," & _
                "N'" & Replace(objProItem.product_batch_no, "'", "''") & "'," & _
                "'" & objProItem.Purchase_qty & "','" & Replace(objProItem.Purchase_Unit, "'", "''") & "','" & objProItem.Purchase_factor & "'," & _
                "" & objProItem.Sale_Tax & "," & _
                 "" & System.Math.Round(objProItem.Product_Discount_amount, gintAmountRound) & "," & _
                 "" & System.Math.Round(objProItem.Sale_Tax_Amount, gintAmountRound) & " ," & _
                 "'" & Replace("" & objProItem.Tax_At_Retail_Price, "'", "''") & "'," & _
                 "" & objProItem.price & "," & _
                 "" & objProItem.pro_Weight & "," & _
                 "" & System.Math.Round(objProItem.Product_Unit_Price, gintAmountRound) & " , " & _
                 "" & objProItem.WeightedAvgCost & "  " & _
                ")"
                        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
                        _lngSerialNo = iSSID
                    End If
                    ' Records the exact insert text that ran, whichever key branch built it,
                    ' before the activity log entry is written.
                    objProItem.ActivityLog.SQLType = "INSERT"
                    objProItem.ActivityLog.TableName = "tblProductionInventory"
                    objProItem.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objProItem.ActivityLog, trans)
                    ' Updates shop inventory using the invoice's BeforeLastPhyAuditDate. A False
                    ' result is turned into an exception, which the Catch rethrows, leaving trans
                    ' for the caller to handle.
                    If CommonDAL.SaveShopProductionInventory(objProItem, trans, objSI.BeforeLastPhyAuditDate, "", Nothing) = False Then
                        Throw New Exception("Can't Update Shop Inventory, Transaction Failed")
                    End If
                End If
                ' Runs for every line, including those skipped by the quantity test.
                ' dtProductInventoryTrace is filled under exactly this condition.
                If CDbl(SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f")) = 1 Or Utility.Utility.IsNonReplicatedShop(objSI.shop_id) = True Then
                    Dim foundRows1 As DataRow
                    foundRows1 = dtProductInventoryTrace.Rows.Find(objProItem.Product_Item_ID)
                    If foundRows1 Is Nothing = False Then
                        ' Items missing from the cached table are skipped. The retail price is
                        ' rewritten only when the cached Price differs from the line's price.
                        If foundRows1("Price") <> objProItem.price Then
                            Update_Retail_Price(objSI, objProItem.Product_Item_ID, objProItem.price, trans)
                        End If
                    End If
                End If
            Next
            ' On success, the per-line progress form is closed here. The stock-load form was
            ' already closed right after its query.
            frmPB.Dispose()
            Application.DoEvents()
            Application.DoEvents()
            Return True
        Catch ex As Exception
            ' Both forms may be open or already closed at this point, depending on where the
            ' failure happened. Each non-Nothing form is disposed before the exception is
            ' rethrown.
            If frmPBGrn IsNot Nothing Then frmPBGrn.Dispose()
            If frmPB IsNot Nothing Then frmPB.Dispose()
            Throw ex
        End Try

    End Function

End Class
