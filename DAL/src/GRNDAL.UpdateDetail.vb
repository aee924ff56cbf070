Imports System.Data
Imports System.Data.SqlClient
Imports Model
Imports Utility
Imports SMSUtility
Imports System.Text.RegularExpressions

Partial Public Class GRNDAL


    ''' <summary>
    ''' Saves the detail lines of a goods-received note inside the caller's transaction. For each
    ''' line it deletes, updates or inserts the matching tblProductionInventory row, fills in the
    ''' weighted average cost stored on that row, logs the SQL, and passes the quantity to shop
    ''' stock through CommonDAL.SaveShopProductionInventory. Two lookup tables are built before the
    ''' loop and read once per line: per-product stock totals for cost averaging, and a keyed copy
    ''' of the cached central inventory level for retail price checks. Lines listed in DeletedIDs
    ''' are reversed before any line is written. Failures surface as exceptions, after the progress
    ''' window has been closed.
    ''' </summary>
    Public Function UpdateDetail(ByVal objSI As Model.SupplierInvoice, ByVal trans As SqlTransaction) As Boolean
        ' Holds the Count(*) returned by the combined count-and-write batches below, not a new
        ' identity value; zero means no matching row existed before the write.
        Dim intProductInventory_ID As Integer
        ' Holds a ready-made SQL literal: either the quoted, quote-escaped expiry text or the bare
        ' word NULL, so it is concatenated without extra quotes.
        Dim strExpiryDate As String = ""
        Dim strSQL As String
        Dim blnFound As Boolean
        ' Keyed copy of the cached central inventory level; it is filled and read only when the
        ' Version or non-replicated-shop test passes.
        Dim dtInventoryLevel As DataTable
        ' Per-product quantity totals. They are filled only when GRN posting is off and average
        ' cost updating is on, and the loop reads them only under the same two checks.
        Dim dtShopProductInventory As DataTable
        Dim c_Progress As Utility.frmProgressBar_Dynamic
        Dim UniqueConstraint As UniqueConstraint
        Dim uniBump As UniqueConstraint
        Try

            '-------Get Stock Level Advanced
            If Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "False" Or Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "" Then

                ' The same AllowGRNPosting and AllowUpdateAvgCostPrice checks are repeated inside
                ' the loop, so dtShopProductInventory is never searched when it was not loaded
                ' here.
                If Utility.Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                    ' There is no shop filter, so each product's AvailableQty is the sum over
                    ' every row of tblshopproductinventory. ISNULL turns a product whose
                    ' quantities are all NULL into 0.
                    strSQL = "Select product_item_id, isnull(sum(quantity),0) as AvailableQty  from tblshopproductinventory group by product_item_id order by product_item_id"

                    ' The progress window is given a maximum of 10 and is advanced in two steps of
                    ' 5, one around the query and one after the key is added.
                    c_Progress = CType(Utility.Utility.ShowProgressBar_Dynamic("frmGRN", 10, "Executing SP for Stock"), Utility.frmProgressBar_Dynamic)
                    ' DoEvents lets the new window paint while the UI thread is busy with database
                    ' work.
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    c_Progress.PB.Value = c_Progress.PB.Value + 5
                    dtShopProductInventory = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)

                    ' Passing True makes Product_Item_ID the primary key, which Rows.Find needs
                    ' later. The GROUP BY guarantees one row per product, so adding the constraint
                    ' cannot fail on duplicates.
                    UniqueConstraint = New UniqueConstraint("PID", dtShopProductInventory.Columns("Product_Item_ID"), True)
                    dtShopProductInventory.Constraints.Add(UniqueConstraint)
                    c_Progress.PB.Value = c_Progress.PB.Value + 5
                    c_Progress.Dispose()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
            '------End AdvancedLevel
            If objSI.DeletedIDs <> "" Then funReverseShopInventoryEffect(objSI, trans)

            ' The maximum is the number of lines. Only lines with a non-negative effective
            ' quantity advance the bar, by 1 each.
            c_Progress = CType(Utility.Utility.ShowProgressBar_Dynamic("frmGRN", objSI.lstProInventory.Count, "Updating GRN"), Utility.frmProgressBar_Dynamic)

            ' 6.2 Retail Price
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = 1 Or Utility.Utility.IsNonReplicatedShop(objSI.shop_id) = True Then
                ' Copy keeps the constraint changes below off the shared table held in the
                ' application hashtable.
                dtInventoryLevel = CType(Utility.Utility.gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.LocalCentralShopLevelInventory_DtID.ToString), DataTable).Copy

                ' True makes "Product Item ID" the primary key so Rows.Find can look up a
                ' product's central price for each line.
                uniBump = New UniqueConstraint("ProductItemID", dtInventoryLevel.Columns("Product Item ID"), True)
                ' Any constraint already named ProductItemID is dropped first, so adding the new
                ' one does not fail on a duplicate name.
                If dtInventoryLevel.Constraints.Contains("ProductItemID") Then dtInventoryLevel.Constraints.Remove("ProductItemID")
                dtInventoryLevel.Constraints.Add(uniBump)
            End If
            ' Every line runs the same sequence: build the expiry literal, record old values, then
            ' delete, or cost and upsert, then update shop stock, and finally check the retail
            ' price.
            For Each objPI As Model.ProductionInventory In objSI.lstProInventory

                ' The effective quantity is transfer_quantity plus Val(product_ref_no), with 0
                ' used when product_ref_no is empty. For example, 10 and "2" give 12, and 0 and ""
                ' give 0. A negative result skips all writing, but the retail price check at the
                ' end of the loop still runs.
                If objPI.transfer_quantity + IIf(objPI.product_ref_no = "", 0, Val(objPI.product_ref_no)) >= 0 Then

                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    c_Progress.PB.Value = c_Progress.PB.Value + 1

                    If objPI.expiry_date IsNot Nothing Then
                        ' Single quotes are doubled so the value can sit inside a SQL string
                        ' literal.
                        strExpiryDate = "'" & Replace(objPI.expiry_date, "'", "''") & "'"
                    Else
                        strExpiryDate = "NULL"
                    End If

                    ' old values store nedded to update stock in DB
                    SetOldValues(objPI, trans)

                    ' A zero effective quantity removes the line's stored row instead of writing
                    ' one.
                    If (objPI.transfer_quantity + IIf(objPI.product_ref_no = "", 0, Val(objPI.product_ref_no))) = 0 Then

                        ' Both statements run as one batch. ExecuteScaler returns the first
                        ' result, so the count reflects the rows present before the delete.
                        strSQL = "Select Count(*) from tblProductionInventory  where  (batch_no = '" & objPI.Batch_No & "') and (product_item_id = '" & objPI.Product_Item_ID & "') and (shop_id = '" & objPI.shop_id & "')" & _
                                 "Delete From tblProductionInventory  where  (batch_no = '" & objPI.Batch_No & "') and (product_item_id = '" & objPI.Product_Item_ID & "') and (shop_id = '" & objPI.shop_id & "') AND Batch_Type ='" & objPI.batch_type.ToString & "'"

                        ' The count is read into an Integer; only its being above zero is used
                        ' below.
                        intProductInventory_ID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)

                        ' The delete is logged through the invoice's activity log only when a row
                        ' actually existed.
                        If intProductInventory_ID > 0 Then
                            objSI.ActivityLog.TableName = "tblProductionInventory"
                            objSI.ActivityLog.SQLType = "DELETE"
                            objSI.ActivityLog.SQL = strSQL
                            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
                        End If
                    ElseIf (objPI.transfer_quantity + IIf(objPI.product_ref_no = "", 0, Val(objPI.product_ref_no))) > 0 Then

                        ' Chooses the cost source. With posting off and average cost updating on,
                        ' the cost is calculated from stock and history. With posting off and
                        ' updating off, the product's Avg_Cost_Price is used. With posting on, the
                        ' line's Gross_Unit_Price is used.
                        If Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "False" Or Utility.Utility.GetSystemConfigurationValue("AllowGRNPosting") = "" Then
                            If Utility.Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                                ' These Dim statements carry initialisers, so the values are reset
                                ' to zero for each line.
                                Dim dblAvailableQty As Double = 0
                                Dim dblPurchaseQty As Double = 0
                                Dim dblLatestCost As Double = 0
                                Dim dblUnitCostPrice As Double = 0
                                Dim dr As DataRow
                                Dim dtShopPIHistory, dtSelectedProductQty, dtSelectedProduct As DataTable
                                Dim maxTransactionDate As DateTime
                                Dim LatestCost As Double

                                ' Finds the newest cost recorded for this product and batch type
                                ' in any other batch. The current batch is excluded by comparing
                                ' the "shop-batch" string. Grouping by cost and sorting by each
                                ' group's latest date puts the cost seen most recently in row 0.
                                strSQL = "SELECT     Max(transaction_date) as LatestDate,  WeightedAvgCost as LatestCost FROM  tblProductionInventory  " &
                                         "WHERE   Product_Item_ID = " & objPI.Product_Item_ID & " AND (rtrim(ltrim(str(shop_id))) + '-' + rtrim(ltrim(str(Batch_no))) <> '" & objSI.shop_id & "-" & objSI.batch_no & "') " & _
                                          "  AND Batch_Type ='" & objPI.batch_type.ToString & "' Group by WeightedAvgCost ORDER BY Max(transaction_date) DESC "

                                ' With no other history, the line's own date is kept, so the
                                ' comparison below falls to the equal-dates branch.
                                maxTransactionDate = objPI.transaction_date
                                LatestCost = 0
                                dtShopPIHistory = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                If dtShopPIHistory.Rows.Count > 0 Then
                                    ' LatestDate is taken as is, while a NULL WeightedAvgCost is
                                    ' read as 0.
                                    maxTransactionDate = dtShopPIHistory.Rows(0).Item("LatestDate") : If IsDBNull(dtShopPIHistory.Rows(0).Item("LatestCost")) Then LatestCost = 0 Else LatestCost = dtShopPIHistory.Rows(0).Item("LatestCost")
                                End If
                                dtShopPIHistory = Nothing

                                ' Both dates go through the same "yyyy/MM/dd hh:m:ss tt" text and
                                ' back, so they are compared to the whole second. The three
                                ' branches cover a line that is newer than, older than, or equal
                                ' to the latest other batch.
                                If CDate(Format(maxTransactionDate, "yyyy/MM/dd hh:m:ss tt")) < CDate(Format(objPI.transaction_date, "yyyy/MM/dd hh:m:ss tt")) Then
                                    ' This line is the newest movement, so the cost is
                                    ' recalculated and the product's stored cost may be updated
                                    ' from it.
                                    objPI.AllowUpdateSKUCost = True
                                    ' Takes the WeightedAvgCost stored on rows at the latest
                                    ' Purchase date in other batches. The subquery also requires
                                    ' the line's own batch_type, so it matches only when that type
                                    ' is Purchase.
                                    strSQL = "SELECT  WeightedAvgCost, transaction_date  " & _
                                        "FROM  tblProductionInventory  " & _
                                        "WHERE     (transaction_date = " & _
                                                  " (SELECT     MAX(transaction_date)  FROM   tblProductionInventory AS tblProductionInventory_1 " & _
                                                    "    WHERE batch_type='Purchase' and  (rtrim(ltrim(str(shop_id))) + '-' + rtrim(ltrim(str(Batch_no))) <> '" & objSI.shop_id & "-" & objSI.batch_no & "')  " & _
                                                    "AND  (Product_Item_ID = " & objPI.Product_Item_ID & ") " & _
                                                    " and Batch_type = '" & objPI.batch_type & "'"
                                    strSQL += ")) "
                                    strSQL += " and (Product_Item_ID = " & objPI.Product_Item_ID & ") "

                                    dtSelectedProductQty = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                    If dtSelectedProductQty.Rows.Count > 0 Then
                                        ' Prefixing "" before Val turns a DBNull cost into 0
                                        ' instead of an error.
                                        dblLatestCost = Val("" & dtSelectedProductQty.Rows(0).Item("WeightedAvgCost"))
                                    Else
                                        ' With no earlier purchase, the product master's
                                        ' Avg_Cost_Price becomes the base cost. Rows(0) assumes
                                        ' the product row exists.
                                        strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & objPI.Product_Item_ID & ") "
                                        dtSelectedProduct = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                        dblLatestCost = Val("" & dtSelectedProduct.Rows(0).Item("Avg_Cost_Price"))

                                    End If
                                    dtSelectedProductQty = Nothing

                                    ' Current stock comes from the preloaded totals. A product
                                    ' missing there keeps an available quantity of 0.
                                    dr = dtShopProductInventory.Rows.Find(objPI.Product_Item_ID)
                                    If dr IsNot Nothing Then dblAvailableQty = dr.Item("AvailableQty").ToString
                                    ' Only transfer_quantity is weighted; the product_ref_no part
                                    ' of the effective quantity does not enter the cost.
                                    dblPurchaseQty = objPI.transfer_quantity
                                    ' Round Unit Price
                                    dblUnitCostPrice = Math.Round(objPI.Product_Unit_Price, Utility.Utility.gintAmountRound)


                                    ' Quantity already saved for this product in this same batch.
                                    ' It is already inside the stock totals, so it is subtracted
                                    ' to avoid counting it twice when a saved note is edited.
                                    strSQL = "SELECT     transfer_quantity, Product_Unit_Price FROM  tblProductionInventory  WHERE   shop_id = '" & objSI.shop_id & "' AND Batch_no  = '" & objSI.batch_no & "'   And Product_Item_ID = " & objPI.Product_Item_ID & "  AND batch_type = '" & _
                        objSI.batch_type.ToString & "'"
                                    Dim dblAdjustQty As Double = 0
                                    Dim dblAdjustPrice As Double = 0
                                    Dim dtAdjustmentQty As DataTable = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                    ' Only the first matching row is read. With no saved row, both
                                    ' adjustments stay 0.
                                    If dtAdjustmentQty.Rows.Count > 0 Then
                                        dblAdjustQty = dtAdjustmentQty.Rows(0).Item("transfer_quantity")
                                        dblAdjustPrice = dtAdjustmentQty.Rows(0).Item("Product_Unit_Price")
                                    End If

                                    dtAdjustmentQty = Nothing

                                    ' Blends the old cost over existing stock with the new unit
                                    ' cost over the purchased quantity. For example, a latest cost
                                    ' of 10, stock of 100, 20 already saved in this batch, and 30
                                    ' bought at 12 give (10×80 + 30×12) ÷ 110 = 1160 ÷ 110 ≈
                                    ' 10.55. A zero total quantity divides by 1 instead.
                                    objPI.WeightedAvgCost = ((dblLatestCost * (dblAvailableQty - dblAdjustQty)) + (dblPurchaseQty * dblUnitCostPrice)) / IIf((dblAvailableQty - dblAdjustQty) + dblPurchaseQty = 0, 1, (dblAvailableQty - dblAdjustQty) + dblPurchaseQty)

                                    ' exception handling when initial stock with zero price so division with zero occured to avoide an exception
                                    If objPI.WeightedAvgCost.ToString = "NaN" Then objPI.WeightedAvgCost = 0

                                ElseIf CDate(Format(maxTransactionDate, "yyyy/MM/dd hh:m:ss tt")) > CDate(Format(objPI.transaction_date, "yyyy/MM/dd hh:m:ss tt")) Then
                                    ' An older line must not replace a newer cost, so it takes the
                                    ' most recent recorded cost from the other batches, and the
                                    ' product's stored cost is left alone.
                                    objPI.AllowUpdateSKUCost = False
                                    objPI.WeightedAvgCost = LatestCost
                                ElseIf CDate(Format(maxTransactionDate, "yyyy/MM/dd hh:m:ss tt")) = CDate(Format(objPI.transaction_date, "yyyy/MM/dd hh:m:ss tt")) Then
                                    ' Equal dates include the case with no other history. The cost
                                    ' is recalculated as in the newer-line branch, with an extra
                                    ' fallback when the result is zero.
                                    objPI.AllowUpdateSKUCost = True
                                    strSQL = "SELECT  WeightedAvgCost, transaction_date  " & _
                                        "FROM  tblProductionInventory  " & _
                                        "WHERE     (transaction_date = " & _
                                        " (SELECT     MAX(transaction_date)  FROM   tblProductionInventory AS tblProductionInventory_1 " & _
                                        "    WHERE  batch_type='Purchase' and (rtrim(ltrim(str(shop_id))) + '-' + rtrim(ltrim(str(Batch_no))) <> '" & objSI.shop_id & "-" & objSI.batch_no & "') " & _
                                        " AND  (Product_Item_ID = " & objPI.Product_Item_ID & ") " & _
                                        " and Batch_type = '" & objPI.batch_type & "'"

                                    strSQL += ")) "
                                    strSQL += " and (Product_Item_ID = " & objPI.Product_Item_ID & ") "

                                    Dim dtMaxTransactionDate, dtSelectedProductDApQty, dtSelectedProductDApCostPrice As DataTable
                                    ' Same base-cost lookup as the newer-line branch: the latest
                                    ' other Purchase cost, or the product master cost when there
                                    ' is none.
                                    dtSelectedProductDApQty = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                    If dtSelectedProductDApQty.Rows.Count > 0 Then
                                        dblLatestCost = Val("" & dtSelectedProductDApQty.Rows(0).Item("WeightedAvgCost"))
                                    Else
                                        strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & objPI.Product_Item_ID & ") "
                                        dtSelectedProductDApCostPrice = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                        dblLatestCost = Val("" & dtSelectedProductDApCostPrice.Rows(0).Item("Avg_Cost_Price"))
                                    End If


                                    strSQL = "SELECT     Transaction_Date FROM  tblProductionInventory  WHERE " & _
                                    " batch_type='" & objSI.batch_type.ToString & "' and shop_id = '" & objSI.shop_id & "' AND Batch_no  = '" & objSI.batch_no & "'   And Product_Item_ID = " & objPI.Product_Item_ID & " "


                                    ' Replaces maxTransactionDate with the date already stored for
                                    ' this product in this batch, when such a row exists.
                                    dtMaxTransactionDate = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                    maxTransactionDate = objPI.transaction_date
                                    If dtMaxTransactionDate.Rows.Count > 0 Then
                                        maxTransactionDate = dtMaxTransactionDate.Rows(0).Item("Transaction_Date")
                                    End If

                                    dtMaxTransactionDate = Nothing

                                    ' Stock, purchase quantity, rounded unit cost and same-batch
                                    ' adjustment are gathered exactly as in the newer-line branch.
                                    dr = dtShopProductInventory.Rows.Find(objPI.Product_Item_ID)
                                    If dr IsNot Nothing Then dblAvailableQty = dr.Item("AvailableQty").ToString
                                    dblPurchaseQty = objPI.transfer_quantity
                                    ' Round Unit Price
                                    dblUnitCostPrice = Math.Round(objPI.Product_Unit_Price, Utility.Utility.gintAmountRound)
                                    strSQL = "SELECT     transfer_quantity, Product_Unit_Price FROM  tblProductionInventory  WHERE   shop_id = '" & objSI.shop_id & "' AND Batch_no  = '" & objSI.batch_no & "'   And Product_Item_ID = " & objPI.Product_Item_ID & "  AND batch_type = '" & _
                                       objSI.batch_type.ToString & "'"
                                    Dim dblAdjustQty As Double = 0
                                    Dim dblAdjustPrice As Double = 0
                                    Dim dtAdjustmentQty As DataTable = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                    If dtAdjustmentQty.Rows.Count > 0 Then
                                        dblAdjustQty = dtAdjustmentQty.Rows(0).Item("transfer_quantity")
                                        dblAdjustPrice = dtAdjustmentQty.Rows(0).Item("Product_Unit_Price")
                                    End If
                                    dtAdjustmentQty = Nothing
                                    ' Same weighted formula as above. Here the result is first
                                    ' tested for zero.
                                    objPI.WeightedAvgCost = ((dblLatestCost * (dblAvailableQty - dblAdjustQty)) + (dblPurchaseQty * dblUnitCostPrice)) / IIf((dblAvailableQty - dblAdjustQty) + dblPurchaseQty = 0, 1, (dblAvailableQty - dblAdjustQty) + dblPurchaseQty)

                                    ' A zero result, for example with no stock and a zero unit
                                    ' price, falls back to the product master's Avg_Cost_Price.
                                    ' Otherwise the formula is applied again with unchanged
                                    ' inputs, so the value stays the same.
                                    If objPI.WeightedAvgCost = 0 Then
                                        strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & objPI.Product_Item_ID & ") "
                                        Dim dtProduct As DataTable = (New DAL.DALReports).GetDataTable(strSQL, trans, CommandType.Text)
                                        dblLatestCost = Val("" & dtProduct.Rows(0).Item("Avg_Cost_Price"))
                                        objPI.WeightedAvgCost = dblLatestCost
                                    Else
                                        objPI.WeightedAvgCost = ((dblLatestCost * (dblAvailableQty - dblAdjustQty)) + (dblPurchaseQty * dblUnitCostPrice)) / IIf((dblAvailableQty - dblAdjustQty) + dblPurchaseQty = 0, 1, (dblAvailableQty - dblAdjustQty) + dblPurchaseQty)
                                    End If
                                    ' exception handling when initial stock with zero price so division with zero occured to avoide an exception
                                    If objPI.WeightedAvgCost.ToString = "NaN" Then objPI.WeightedAvgCost = 0
                                End If
                            Else
                                ' With average cost updating off, the stored product cost is
                                ' copied and never recalculated. Val of "" & result treats a NULL
                                ' as 0.
                                objPI.AllowUpdateSKUCost = False
                                strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & objPI.Product_Item_ID & ") "
                                objPI.WeightedAvgCost = Val("" & SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))
                            End If

                        Else
                            ' When GRN posting is allowed, the gross unit price itself is stored
                            ' as the average cost.
                            objPI.AllowUpdateSKUCost = False
                            objPI.WeightedAvgCost = objPI.Gross_Unit_Price
                        End If

                        ' The count and the update run in one batch. The returned count tells
                        ' whether the row already existed; when it is 0, the update matched
                        ' nothing and an insert follows.
                        strSQL = "Select Count(*) from tblProductionInventory  where  (batch_no = '" & objPI.Batch_No & "') and (product_item_id = '" & objPI.Product_Item_ID & "') and (shop_id = '" & objPI.shop_id & "')" & _
                                  "  AND batch_type = '" & objSI.batch_type.ToString & "'" & _
                                 "Update tblProductionInventory set transaction_date = '" & Format(objPI.transaction_date, "yyyy/MM/dd hh:m:ss tt") & "' , shop_id = '" & objPI.shop_id & "', product_item_id = '" & objPI.Product_Item_ID & "', " & _
                                 " transfer_quantity = '" & objPI.transfer_quantity & "', comments ='" & objPI.comments.Trim.Replace("'", "''") & "', Gross_Unit_Price = " & Math.Round(objPI.Gross_Unit_Price, Utility.Utility.gintAmountRound) & ",product_ref_no= '" & Replace(objPI.product_ref_no, "'", "''") & "',expiry_date=" & strExpiryDate & ",Product_distcount=" & objPI.Product_distcount & ",product_sampling = " & objPI.Product_Sampling & ",product_Scheme=" & objPI.Product_scheme & ",product_batch_no='" & Replace(objPI.product_batch_no, "'", "''") & "' , " & _
                                 " Purchase_qty='" & objPI.Purchase_qty & "',Sale_Tax=" & objPI.Sale_Tax & ", Product_Discount_amount  =" & Math.Round(objPI.Product_Discount_amount, Utility.Utility.gintAmountRound) & " ,Sale_Tax_Amount =" & Math.Round(objPI.Sale_Tax_Amount) & " ,price=" & objPI.price & ",pro_Weight =" & objPI.pro_Weight & _
                                 ", product_unit_price =" & Math.Round(objPI.Product_Unit_Price, Utility.Utility.gintAmountRound) & ", Purchase_factor = " & objPI.Purchase_factor

                        ' WeightedAvgCost is appended after the shared column list, so all three
                        ' cost branches above feed the same statement.
                        strSQL += " , WeightedAvgCost = " & objPI.WeightedAvgCost
                        strSQL += " where  (batch_no = '" & objPI.Batch_No & "') and (product_item_id = '" & objPI.Product_Item_ID & "') and (shop_id = '" & objPI.shop_id & "') AND batch_type = '" & objSI.batch_type.ToString & "'"

                        ' The scalar is the pre-update count from the first statement of the
                        ' batch.
                        intProductInventory_ID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)

                        objPI.ActivityLog.SQLType = "UPDATE"
                        ' No existing row for this batch, product, shop and type means the line is
                        ' new and must be inserted.
                        If intProductInventory_ID = 0 Then

                            If objPI.transfer_quantity + IIf(objPI.product_ref_no = "", 0, Val(objPI.product_ref_no)) > 0 Then
                                ' When DatalogEntery is off, the identity column supplies the key.
                                ' When it is on, an explicit production_inventory_id is generated
                                ' per shop.
                                If Not DatalogEntery Then

                                    ' Text columns are sent as N'' literals and quote-escaped;
                                    ' expiry_date uses the prepared literal or NULL. The trailing
                                    ' SELECT SCOPE_IDENTITY is returned by the batch.
                                    strSQL = "insert into tblProductionInventory (transaction_date, " _
                                     & "               shop_id, " _
                                     & "                    product_item_id, " _
                                     & "                       transfer_quantity, " _
                                     & "                 comments , " _
                                     & "                        batch_no, " _
                                     & "                         batch_type, " _
                                     & "                    Gross_Unit_Price, product_ref_no, " _
                                     & "     expiry_date, " _
                                     & "                           Product_distcount, " _
                                     & "                     product_Sampling, " _
                                     & "                  Product_Scheme, " _
                                     & "                        product_batch_no, " _
                                     & "                      Purchase_qty, " _
                                     & "                       Purchase_Unit, " _
                                     & "                      Purchase_factor, " _
                                     & "                       sale_tax, " _
                                     & "                    Product_Discount_amount , " _
                                     & "               Sale_Tax_Amount, " _
                                     & "                   Tax_At_Retail_Price, " _
                                     & "                        price ,             pro_Weight , Product_Unit_Price, WeightedAvgCost )  " _
                                     & "values ( " _
                                     & "               '" & Format(objPI.transaction_date, "yyyy/MM/dd hh:m:ss tt") & "','" & objSI.shop_id & "','" _
                                     & objPI.Product_Item_ID & "','" & objPI.transfer_quantity & "',N'" & objPI.comments.Trim.Replace("'", "''") & "','" & objPI.Batch_No & "',N'" & objPI.batch_type & "'," & Math.Round(objPI.Gross_Unit_Price, Utility.Utility.gintAmountRound) & ",N'" & Replace(objPI.product_ref_no, "'", "''") & "'," & strExpiryDate & "," & objPI.Product_distcount & "," & objPI.Product_Sampling & "," & objPI.Product_scheme & ",N'" & Replace(objPI.product_batch_no, "'", "''") & "','" & objPI.Purchase_qty & "','" & Replace(objPI.Purchase_Unit, "'", "''") & "','" & _
                                     objPI.Purchase_factor & "'," & objPI.Sale_Tax & "," & Math.Round(objPI.Product_Discount_amount, Utility.Utility.gintAmountRound) & "," & Math.Round(objPI.Sale_Tax_Amount, Utility.Utility.gintAmountRound) & " ,'" & objPI.Tax_At_Retail_Price & "'," & objPI.price & "," & objPI.pro_Weight & "," & Math.Round(objPI.Product_Unit_Price, Utility.Utility.gintAmountRound) & ", " & objPI.WeightedAvgCost & " )" _
                                     & " Select SCOPE_IDENTITY()"
                                Else
                                    ' The explicit key comes from DALReports.GetMaxID for
                                    ' tblProductionInventory, scoped to the line's shop and run
                                    ' inside the same transaction.
                                    Dim intPkID As Long = (New DALReports).GetMaxID("tblProductionInventory", "production_inventory_id", objPI.shop_id, trans)
                                    ' Same column list as the identity insert, with
                                    ' production_inventory_id added first and no SCOPE_IDENTITY
                                    ' query at the end.
                                    strSQL = "insert into tblProductionInventory (production_inventory_id, transaction_date, " _
                                    & "               shop_id, " _
                                    & "                    product_item_id, " _
                                    & "                       transfer_quantity, " _
                                    & "                 comments , " _
                                    & "                        batch_no, " _
                                    & "                         batch_type, " _
                                    & "                    Gross_Unit_Price, product_ref_no, " _
                                    & "     expiry_date, " _
                                    & "                           Product_distcount, " _
                                    & "                     product_Sampling, " _
                                    & "                  Product_Scheme, " _
                                    & "                        product_batch_no, " _
                                    & "                      Purchase_qty, " _
                                    & "                       Purchase_Unit, " _
                                    & "                      Purchase_factor, " _
                                    & "                       sale_tax, " _
                                    & "                    Product_Discount_amount , " _
                                    & "               Sale_Tax_Amount, " _
                                    & "                   Tax_At_Retail_Price, " _
                                    & "                        price ,             pro_Weight , Product_Unit_Price, WeightedAvgCost )  " _
                                    & "values (" & intPkID & ", " _
                                    & "'" & Format(objPI.transaction_date, "yyyy/MM/dd hh:m:ss tt") & "','" & objSI.shop_id & "','" _
                                    & objPI.Product_Item_ID & "','" & objPI.transfer_quantity & "',N'" & objPI.comments.Trim.Replace("'", "''") & "','" & objPI.Batch_No & "',N'" & objPI.batch_type & "'," & Math.Round(objPI.Gross_Unit_Price, Utility.Utility.gintAmountRound) & ",N'" & Replace(objPI.product_ref_no, "'", "''") & "'," & strExpiryDate & "," & objPI.Product_distcount & "," & objPI.Product_Sampling & "," & objPI.Product_scheme & ",N'" & Replace(objPI.product_batch_no, "'", "''") & "','" & _
                                      objPI.Purchase_qty & "','" & Replace(objPI.Purchase_Unit, "'", "''") & "','" & _
                                     objPI.Purchase_factor & "'," & objPI.Sale_Tax & "," & Math.Round(objPI.Product_Discount_amount, Utility.Utility.gintAmountRound) & "," & Math.Round(objPI.Sale_Tax_Amount, Utility.Utility.gintAmountRound) & " ,'" & objPI.Tax_At_Retail_Price & "'," & objPI.price & "," & objPI.pro_Weight & "," & Math.Round(objPI.Product_Unit_Price, Utility.Utility.gintAmountRound) & ", " & objPI.WeightedAvgCost & " )"
                                End If
                                ' ExecuteNonQuery is used, so any SCOPE_IDENTITY result is not
                                ' read.
                                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
                                ' Marks the log entry as an insert; otherwise it stays UPDATE, as
                                ' set before the check.
                                objPI.ActivityLog.SQLType = "INSERT"
                            End If
                        End If
                    Else
                        objPI.ActivityLog.SQLType = "UPDATE"
                    End If

                    ' Runs for both zero and positive lines. strSQL holds the last statement
                    ' built: the delete batch, the count-and-update batch, or the insert.
                    objPI.ActivityLog.TableName = "tblProductionInventory"
                    objPI.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objPI.ActivityLog, trans)

                    ' Per the existing comment, False means shop quantity would fall below zero.
                    ' Throwing ends the loop and leaves the transaction's rollback to the caller.
                    If Not CommonDAL.SaveShopProductionInventory(objPI, trans, objSI.BeforeLastPhyAuditDate, "", Nothing) Then
                        'False Means shop qty is less than zero.
                        Throw New Exception("Can't Update Shop Inventory, Transaction Failed")
                    End If
                End If

                ' 6.2 Retail Price
                If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = 1 Or Utility.Utility.IsNonReplicatedShop(objSI.shop_id) = True Then
                    ' Runs for every line, including lines with a negative effective quantity,
                    ' whenever the Version or non-replicated-shop test holds.
                    Dim drcentralcopy As DataRow
                    ' Looks the product up in the keyed copy made before the loop. Products not in
                    ' the central level are skipped.
                    drcentralcopy = dtInventoryLevel.Rows.Find(objPI.Product_Item_ID)
                    If drcentralcopy IsNot Nothing Then
                        ' Update_Retail_Price is called only when the line's price differs from
                        ' the central Price.
                        If drcentralcopy("Price") <> objPI.price Then
                            Update_Retail_Price(objSI, objPI.Product_Item_ID, objPI.price, trans)
                        End If
                    End If
                End If
            Next
            ' Closes the per-line progress window after all lines are written.
            c_Progress.Dispose()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ' c_Progress can still be Nothing if the failure happened before the first window was
            ' created, hence the check.
            If c_Progress IsNot Nothing Then c_Progress.Dispose()
            ' The exception is passed on so the caller, which owns trans, can decide whether to
            ' roll back.
            Throw ex
        End Try
    End Function
End Class
