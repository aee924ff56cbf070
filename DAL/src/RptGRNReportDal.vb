Imports System.Data.SqlClient
Imports SMSUtility
Imports Utility

Imports Model
''' <summary>
''' Builds and runs the GRN report query, combining supplier-invoice receipts with supplier purchase
''' returns in one result.
''' </summary>
Public Class RptGRNReportDal


    ''' <summary>
    ''' Builds a single SQL string from objRpt and runs it through
    ''' AtsMonthlySalesReportDal.GetDataTable. With ItemWise, it returns one row per inventory
    ''' movement. Otherwise, it returns totals per product, product group and supplier. In both
    ''' modes the receipt half and the return half are joined with UNION ALL and share the same
    ''' filters.
    ''' </summary>
    Public Function GetRecords(ByVal objRpt As RptGrnReport) As DataTable
        Try
            Dim GuerryWhereClause As String
            Dim sqlStr As String

            ' The "1=1" lets every later filter start with " AND". The ClosingInv test is later
            ' removed by an exact text match for the return half, so changing its spacing or case
            ' here stops that Replace from matching.
            GuerryWhereClause = " WHERE 1=1 and   (invoice_no <> 'ClosingInv')"
            If objRpt.ItemWise = True Then

                sqlStr = "            SELECT     TOP 100 PERCENT dbo.tblSupplierInvoice.invoice_no, dbo.tblProductionInventory.transaction_date,"

                ' The product_code_only setting chooses the Product column. When set, it is the
                ' product number alone. Otherwise it is number, size code and combination code, so
                ' "P100", "M" and "RED" give "P100-M-RED".
                If Utility.GetSystemConfigurationValue("product_code_only") Then

                    sqlStr &= "                   dbo.tblDefProducts.Product_number AS Product,"
                Else

                    sqlStr &= "                   dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS Product,"

                End If


                sqlStr &= "                  dbo.tblDefProducts.item_name AS product_name, dbo.tblDefSizes.field_code AS size_code, dbo.tblDefCombinitions.field_name AS comb_name,"
                sqlStr &= "                    dbo.tblProductionInventory.transfer_quantity,"
                ' The net unit price is the price minus the discount plus the sales tax, with a
                ' missing discount or tax counted as 0. A price of 100 with discount 10 and tax 5
                ' gives 95.
                sqlStr &= "                   dbo.tblProductionInventory.Product_Unit_Price -ISNULL(dbo.tblProductionInventory.Product_Discount_amount, 0)"
                ' po_ref_no and po_no show 0 when the invoice has no linked purchase order,
                ' because the right outer join keeps such invoices.
                sqlStr &= "                   + ISNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0) AS Product_Unit_Price, ISNULL(dbo.tblPurchaseOrders.po_ref_no, 0) AS po_ref_no,"
                sqlStr &= "                   ISNULL(dbo.tblPurchaseOrders.po_no, 0) AS po_no, dbo.tblPurchaseOrders.po_date, Isnull(dbo.tblDefProductGroups.field_name,'None') as field_name,"
                sqlStr &= "                   dbo.tblDefSuppliers.field_name AS Supplier_Name, dbo.tblSupplierInvoice.batch_no"

                sqlStr &= "          FROM   dbo.tblDefSizes INNER JOIN"
                sqlStr &= "                    dbo.tblDefProducts INNER JOIN"
                sqlStr &= "                    dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN"
                sqlStr &= "                    dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.Combinition_id ON"
                sqlStr &= "                    dbo.tblDefSizes.size_id = dbo.tblProductItem.Size_ID INNER JOIN"
                sqlStr &= "                    dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID LEFT OUTER JOIN"
                sqlStr &= "                    dbo.tblDefProductGroups ON dbo.tblDefProducts.Product_group_id = dbo.tblDefProductGroups.product_group_id LEFT OUTER JOIN"
                sqlStr &= "                    dbo.tblDefSuppliers INNER JOIN"
                sqlStr &= "                    dbo.tblPurchaseOrders RIGHT OUTER JOIN"
                sqlStr &= "                   dbo.tblSupplierInvoice ON dbo.tblPurchaseOrders.po_id = dbo.tblSupplierInvoice.po_id ON"
                sqlStr &= "                  dbo.tblDefSuppliers.supplier_id = dbo.tblSupplierInvoice.supplier_id ON"
                ' Inventory rows are tied to a supplier invoice by both shop_id and batch_no, so
                ' the same batch number in two shops does not cross-match.
                sqlStr &= "                 tblProductionInventory.shop_id = tblSupplierInvoice.shop_id AND dbo.tblProductionInventory.batch_no = dbo.tblSupplierInvoice.batch_no"
            Else
                ' The outer query re-aggregates the derived table A, which holds the grouped
                ' receipt rows and the grouped return rows. Qty and Amount are summed across both
                ' halves. Product_Unit_Price is the plain mean of the halves' averages, not
                ' weighted by quantity.
                sqlStr &= " SELECT     TOP 100 PERCENT Product, product_name, SUM(Qty) AS Qty, field_name, Supplier_Name, SUM(Amount) AS Amount, AVG(Product_Unit_Price)"
                sqlStr &= "                  AS Product_Unit_Price"
                sqlStr &= " FROM         ("
                sqlStr &= "    SELECT     TOP 100 PERCENT dbo.tblDefProducts.Product_number AS Product, dbo.tblDefProducts.item_name AS product_name,"
                sqlStr &= "                       SUM(dbo.tblProductionInventory.transfer_quantity) AS Qty, Isnull(dbo.tblDefProductGroups.field_name,'None') as field_name, dbo.tblDefSuppliers.field_name AS Supplier_Name,"
                ' In summary mode, Amount uses the raw unit price times quantity, without the
                ' discount and tax adjustment used in item-wise mode.
                sqlStr &= "                       SUM(dbo.tblProductionInventory.Product_Unit_Price * dbo.tblProductionInventory.transfer_quantity) AS Amount,"
                sqlStr &= "                        AVG(dbo.tblProductionInventory.Product_Unit_Price) AS Product_Unit_Price"
                sqlStr &= "          FROM   dbo.tblDefSizes INNER JOIN"
                sqlStr &= "                    dbo.tblDefProducts INNER JOIN"
                sqlStr &= "                    dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN"
                sqlStr &= "                    dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.Combinition_id ON"
                sqlStr &= "                    dbo.tblDefSizes.size_id = dbo.tblProductItem.Size_ID INNER JOIN"
                sqlStr &= "                    dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID LEFT OUTER JOIN"
                sqlStr &= "                    dbo.tblDefProductGroups ON dbo.tblDefProducts.Product_group_id = dbo.tblDefProductGroups.product_group_id LEFT OUTER JOIN"
                sqlStr &= "                    dbo.tblDefSuppliers INNER JOIN"
                sqlStr &= "                    dbo.tblPurchaseOrders RIGHT OUTER JOIN"
                sqlStr &= "                   dbo.tblSupplierInvoice ON dbo.tblPurchaseOrders.po_id = dbo.tblSupplierInvoice.po_id ON"
                sqlStr &= "                  dbo.tblDefSuppliers.supplier_id = dbo.tblSupplierInvoice.supplier_id ON"
                sqlStr &= "                  tblProductionInventory.shop_id = tblSupplierInvoice.shop_id AND dbo.tblProductionInventory.batch_no = dbo.tblSupplierInvoice.batch_no"

            End If

            ' Despite its name, vendorIDs is matched against the supplier's name. An empty value
            ' means no supplier filter. Single quotes are doubled so that a name containing an
            ' apostrophe still forms a valid literal.
            If objRpt.vendorIDs.ToString.Length > 0 Then
                GuerryWhereClause &= " AND dbo.tblDefSuppliers.field_name = '" & Replace(objRpt.vendorIDs, "'", "''") & "'  "

            End If

            If objRpt.ProductCode.ToString.Length <> 0 Then
                ' The filter is on Product_code, although the Product column shows Product_number.
                ' The value is trimmed before quoting.
                GuerryWhereClause &= " AND dbo.tblDefProducts.Product_code  =  '" & Replace(Trim(objRpt.ProductCode), "'", "''") & "'"
            End If


            If objRpt.LineItemIDs.ToString.Length > 0 Then
                ' The line item filter is a single equality, so exactly one line item id can be
                ' applied.
                GuerryWhereClause &= " AND (dbo.tblDefProducts.line_item_id  = '" & Replace(objRpt.LineItemIDs, "'", "''") & "')  "
            End If


            If objRpt.ApplyDate = True Then
                ' The range covers whole days, from midnight of FromDate through the last second
                ' of ToDate. The dates are formatted as yyyy-MM-dd, so the server's date order
                ' does not matter.
                GuerryWhereClause &= " AND dbo.tblProductionInventory.transaction_date BETWEEN  '" & Format(objRpt.FromDate, "yyyy-MM-dd") & " 00:00:00' AND '" & Format(objRpt.ToDate, "yyyy-MM-dd") & " 23:59:59' "
            End If
            ' Movements with zero quantity are dropped from both the receipt half and the return
            ' half.
            GuerryWhereClause &= " AND (dbo.tblProductionInventory.transfer_quantity <> 0)"
            If objRpt.ItemWise = True Then
                ' The receipt half takes the clause as it stands here. The return half below
                ' reuses it with extra changes, so every filter added above applies to both
                ' halves.
                sqlStr &= GuerryWhereClause

                ' Add Return

                sqlStr &= "  UNION ALL "
                ' Return rows put return_no in the invoice_no position. Both halves of the UNION
                ' ALL must keep the same column count and order.
                sqlStr &= "   SELECT     TOP 100 PERCENT tblSuppPurchaseReturn.return_no AS invoice_no, tblProductionInventory.transaction_date,"

                If Utility.GetSystemConfigurationValue("product_code_only") Then
                    sqlStr &= "                   tblDefProducts.Product_number AS Product,"
                Else
                    sqlStr &= "                   tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product,"
                End If

                sqlStr &= "                  tblDefProducts.item_name AS product_name, tblDefSizes.field_code AS size_code, tblDefCombinitions.field_name AS comb_name,"

                sqlStr &= "                  tblProductionInventory.transfer_quantity , tblProductionInventory.Product_Unit_Price - ISNULL(tblProductionInventory.Product_Discount_amount, 0)"
                sqlStr &= "                  + ISNULL(tblProductionInventory.Sale_Tax_Amount, 0) AS Product_Unit_Price, ISNULL(tblPurchaseOrders.po_ref_no, 0) AS po_ref_no,"
                sqlStr &= "                  ISNULL(tblPurchaseOrders.po_no, 0) AS po_no, tblPurchaseOrders.po_date, ISNULL(tblDefProductGroups.field_name, 'None') AS field_name,"
                sqlStr &= "                  tblDefSuppliers.field_name AS Supplier_Name, tblSupplierInvoice.batch_no"

                sqlStr &= "  FROM         tblDefSizes INNER JOIN"
                sqlStr &= "                      tblProductItem INNER JOIN"
                sqlStr &= "                      tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN"
                sqlStr &= "                      tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID INNER JOIN"
                ' This inner join keeps a return movement only if its item has a price row. Each
                ' matching price row produces its own output row.
                sqlStr &= "                    tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id ON"
                sqlStr &= "                      tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN"
                sqlStr &= "                    tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.Combinition_id  LEFT OUTER JOIN"
                sqlStr &= "                    tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN"
                sqlStr &= "                   tblSupplierInvoice RIGHT OUTER JOIN"
                sqlStr &= "                   tblSuppPurchaseReturn INNER JOIN"
                sqlStr &= "                tblDefSuppliers ON tblSuppPurchaseReturn.supplier_id = tblDefSuppliers.supplier_id ON"
                sqlStr &= "             tblSupplierInvoice.invoice_id = tblSuppPurchaseReturn.invoice_id LEFT OUTER JOIN"
                ' Returns are matched to inventory by shop and return_batchno. The original
                ' invoice and purchase order are reached through the return's invoice_id with
                ' outer joins, so a return without them still appears.
                sqlStr &= "            tblPurchaseOrders ON tblSupplierInvoice.po_id = tblPurchaseOrders.po_id ON tblProductionInventory.shop_id = tblSuppPurchaseReturn.shop_id AND"
                sqlStr &= "          tblProductionInventory.Batch_No = tblSuppPurchaseReturn.return_batchno"

                ' This is appended only after the receipt half has already used the clause, so
                ' only the return half is limited to Return batches.
                GuerryWhereClause &= " AND (tblProductionInventory.batch_type = 'Return')"

                ' Removing the exact ClosingInv text turns " WHERE 1=1 and   (invoice_no <>
                ' 'ClosingInv') AND ..." into " WHERE 1=1  AND ...". The return half therefore
                ' keeps every other filter.
                sqlStr &= Replace(GuerryWhereClause, "and   (invoice_no <> 'ClosingInv')", "")

            Else
                sqlStr &= GuerryWhereClause
                ' The receipt half is grouped on the same four columns that it selects without
                ' aggregation.
                sqlStr &= "   GROUP BY tblDefProducts.Product_number, tblDefProducts.item_name, tblDefProductGroups.field_name, tblDefSuppliers.field_name"

                ' Add Return
                sqlStr &= " UNION ALL "
                ' In summary mode the return half produces the same seven columns as the receipt
                ' half, so the outer query can add the two halves together.
                sqlStr &= " SELECT     TOP 100 PERCENT dbo.tblDefProducts.Product_number AS Product, dbo.tblDefProducts.item_name AS product_name,"
                sqlStr &= "                       SUM(dbo.tblProductionInventory.transfer_quantity) AS Qty, Isnull(dbo.tblDefProductGroups.field_name,'None') as field_name, dbo.tblDefSuppliers.field_name AS Supplier_Name,"
                sqlStr &= "                       SUM(dbo.tblProductionInventory.Product_Unit_Price * dbo.tblProductionInventory.transfer_quantity) AS Amount,"
                sqlStr &= "                        AVG(dbo.tblProductionInventory.Product_Unit_Price) AS Product_Unit_Price"

                sqlStr &= "  FROM         tblDefSizes INNER JOIN"
                sqlStr &= "                      tblProductItem INNER JOIN"
                sqlStr &= "                      tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN"
                sqlStr &= "                      tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID INNER JOIN"
                sqlStr &= "                    tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id ON"
                sqlStr &= "                      tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN"
                sqlStr &= "                    tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.Combinition_id  LEFT OUTER JOIN"
                sqlStr &= "                   tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN"
                sqlStr &= "                  tblSupplierInvoice RIGHT OUTER JOIN"
                sqlStr &= "                   tblSuppPurchaseReturn INNER JOIN"
                sqlStr &= "                tblDefSuppliers ON tblSuppPurchaseReturn.supplier_id = tblDefSuppliers.supplier_id ON"
                sqlStr &= "            tblSupplierInvoice.invoice_id = tblSuppPurchaseReturn.invoice_id LEFT OUTER JOIN"
                sqlStr &= "            tblPurchaseOrders ON tblSupplierInvoice.po_id = tblPurchaseOrders.po_id ON tblProductionInventory.shop_id = tblSuppPurchaseReturn.shop_id AND"
                sqlStr &= "          tblProductionInventory.Batch_No = tblSuppPurchaseReturn.return_batchno"

                GuerryWhereClause &= " AND (tblProductionInventory.batch_type = 'Return')"

                sqlStr &= Replace(GuerryWhereClause, "and   (invoice_no <> 'ClosingInv')", "")

            End If


            If objRpt.ItemWise <> True Then


                ' This GROUP BY belongs to the return half. ORDER BY then closes the derived table
                ' A, which SQL Server accepts only because the inner selects use TOP 100 PERCENT.
                sqlStr &= "   GROUP BY tblDefProducts.Product_number, tblDefProducts.item_name, tblDefProductGroups.field_name, tblDefSuppliers.field_name"

                sqlStr &= "                      ORDER BY tblDefProducts.Product_number) A "
                sqlStr &= " GROUP BY Product, product_name, field_name, Supplier_Name"
                ' Products whose receipt and return quantities add up to zero are left out of the
                ' summary.
                sqlStr &= " Having SUM(Qty) <> 0"
            End If
            ' Execution is delegated to AtsMonthlySalesReportDal.GetDataTable, which receives the
            ' finished SQL text.
            Dim rptDAL As New AtsMonthlySalesReportDal
            Return rptDAL.GetDataTable(sqlStr)
        Catch ex As Exception
            Throw ex
        End Try

    End Function


End Class
