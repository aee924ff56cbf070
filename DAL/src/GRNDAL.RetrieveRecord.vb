' Loads the line items of one purchase batch for one shop into a DataTable. It builds a single
' SELECT that joins inventory rows to product, item, size and combination definitions, then fills
' a new table through a SqlDataAdapter on SQLHelper.CON_STR. Shop and batch are bound as
' parameters. The product-code expression and the batch-type text are joined into the SQL string.
' Most money and quantity columns are computed in SQL, with ISNULL defaults for missing purchase
' unit, factor, discount, tax and expense values.
Imports System.Data.SqlClient
Imports Utility.Utility


Partial Public Class GRNDAL

#Region "Retrive Data"

#Region "Retrieve Record "
    Public Function RetrieveRecord(ByVal ShopID As Integer, ByVal BatchNo As Double, Optional ByVal blnMatrix As Boolean = False) As DataTable
        Dim DA As SqlDataAdapter
        Dim sSql As String
        Dim Product_Code As String
        Try

            ' In matrix mode the product column is the bare product number, while size and colour
            ' still come back as separate columns.
            If blnMatrix = True Then
                Product_Code = " dbo.tblDefProducts.Product_number "
            Else
                ' Otherwise the product_code_only setting decides. When it is true the column is
                ' the bare number. When it is false, size and combination codes are appended with
                ' dashes, so number P100, size code M and combination code RD give P100-M-RD.
                Product_Code = " dbo.tblDefProducts.Product_number " & IIf(GetSystemConfigurationValue("product_code_only"), "", "+ '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code")
            End If

            ' Worked figures: Gross_Unit_Price 100, discount amount 10 and tax amount 5 give N
            ' Rate 95. Adding expense 2 gives Net Cost PU 97. Pack Qty 4 gives Total Amt 380.
            ' Total Qty is (Sampling + Scheme) / factor + Pack Qty, so 2 and 4 free with factor 6
            ' and pack 4 give 5. FOC adds sampling and scheme without ISNULL, so it is null when
            ' either is null. Order, Received and Balance Qty are constants 1, 0 and 1. Expiry
            ' uses style 103 (dd/mm/yyyy). Because every join is INNER, rows without a matching
            ' product, item, size or combination are dropped. Only products with status 1 and rows
            ' whose Batch_Type equals the enum name Purchase are returned, in
            ' production_inventory_id order.
            sSql = "SELECT     dbo.tblProductionInventory.transaction_date, dbo.tblProductionInventory.Product_Item_ID, dbo.tblDefProducts.product_id,  " & _
                   "                     " & Product_Code & " AS Product,  " & _
                   "                     dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_code AS [Size], dbo.tblDefCombinitions.field_name AS Color, " & _
                   "                      isNULL(dbo.tblProductionInventory.Purchase_Unit, 'Pcs') AS Unit, dbo.tblProductionInventory.price AS [R Price], " & _
                   "                      isNULL(dbo.tblProductionInventory.Purchase_factor, 1) AS [Qty/Unit], " & _
                   "                      dbo.tblProductionInventory.price * isNULL(dbo.tblProductionInventory.Purchase_factor, 1) AS [RP Unit], " & _
                   "                      dbo.tblProductionInventory.Gross_Unit_Price  AS Rate, " & _
                   "                      dbo.tblProductionInventory.Product_distcount AS [Disc%],  " & _
                   "                      dbo.tblProductionInventory.Product_Discount_amount   AS [Disc Amt], " & _
                   "                      dbo.tblProductionInventory.Sale_Tax AS [ST%], " & _
                   "                      dbo.tblProductionInventory.Sale_Tax_Amount   AS [ST Amt], " & _
                   "                      (dbo.tblProductionInventory.Gross_Unit_Price - isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) +  isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0)) AS [N Rate], " & _
                   "                       IsNULL(Total_Expanse_PerUnit, 0 ) as [Other Cost] , " & _
                   "                       ( (dbo.tblProductionInventory.Gross_Unit_Price - isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) +  isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0)) + IsNULL(Total_Expanse_PerUnit, 0 ) ) as [Net Cost PU],  1 AS [Order Qty], " & _
                   "                       0 AS [Received Qty], 1 AS [Balance Qty], isNULL(dbo.tblProductionInventory.Purchase_qty, dbo.tblProductionInventory.transfer_quantity) AS [Pack Qty], " & _
                   "                       (isNULL(dbo.tblProductionInventory.Purchase_qty, dbo.tblProductionInventory.transfer_quantity) * (isNULL(dbo.tblProductionInventory.Gross_Unit_Price, 0) - isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) +  isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0))) " & _
                   "                       AS [Total Amt], dbo.tblProductionInventory.Product_Sampling AS Sampling, dbo.tblProductionInventory.Product_scheme AS Scheme, " & _
                   "                       dbo.tblProductionInventory.Product_Sampling + dbo.tblProductionInventory.Product_scheme AS FOC, " & _
                   "                       (isNull(dbo.tblProductionInventory.Product_Sampling, 0) + isNULL(dbo.tblProductionInventory.Product_scheme, 0)) " & _
                   "                       / (isNULL(dbo.tblProductionInventory.Purchase_factor, 1)) + isNULL(dbo.tblProductionInventory.Purchase_qty, dbo.tblProductionInventory.transfer_quantity) AS [Total Qty], " & _
                   "                       tblProductionInventory.Product_Unit_Price  AS [Cost Price], " & _
                   "                       dbo.tblProductionInventory.transfer_quantity AS [Unit Qty], dbo.tblProductionInventory.product_batch_no AS [Product Batch No],  " & _
                   "                       Convert(varchar(10), dbo.tblProductionInventory.expiry_date, 103) AS [Expiry Date],  dbo.tblProductionInventory.comments AS Comments, " & _
                   "                       'Delete' AS [Delete],  " & _
                   "                       dbo.tblProductionInventory.product_ref_no AS [FOC Qty], dbo.tblDefProducts.Cost_Type AS [Product Cost Type], " & _
                   "                       ISNULL(dbo.tblProductionInventory.Tax_At_Retail_Price, 0) AS [Tax At Retail Price], dbo.tblProductionInventory.pro_Weight AS [Count]  " & _
                   "FROM         dbo.tblDefSizes INNER JOIN " & _
                   "                       dbo.tblDefProducts INNER JOIN " & _
                   "                       dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " & _
                   "                       dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id ON  " & _
                   "                       dbo.tblDefSizes.size_id = dbo.tblProductItem.Size_ID INNER JOIN " & _
                   "                       dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID  " & _
                   "WHERE     (dbo.tblDefProducts.status = 1) AND (dbo.tblProductionInventory.shop_id = @ShopID) AND (dbo.tblProductionInventory.Batch_No = @BatchNo) AND " & _
                   "                       tblproductioninventory.Batch_Type = '" & EnumTransactionType.Purchase.ToString & "' ORDER By tblProductionInventory.production_inventory_id "
            ' Fill opens and closes the connection itself, so no explicit connection handling is
            ' needed here.
            DA = New SqlDataAdapter(sSql, SQLHelper.CON_STR)
            DA.SelectCommand.Parameters.AddWithValue("@ShopID", ShopID)
            ' BatchNo is a Double, so AddWithValue infers a floating-point parameter for the
            ' Batch_No comparison.
            DA.SelectCommand.Parameters.AddWithValue("@BatchNo", BatchNo)
            Dim DT As New DataTable
            ' When nothing matches, the table still receives its columns from the query schema but
            ' has zero rows.
            DA.Fill(DT)
            Return DT
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            DA = Nothing
        End Try
    End Function

#End Region

#End Region

End Class
