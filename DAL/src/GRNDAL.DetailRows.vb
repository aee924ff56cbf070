' Builds the rows of the goods-received grid: GetDetail turns purchase-order items, or one product
' item, into rows with a quantity column per size, and GetResultRow supplies each item's priced
' row. When a purchase order is given, GetResultRow takes order, received and rate figures from
' GetPOOrderQty, GetPOReceivedQty and GetPORate. Otherwise it uses the last purchase inventory
' record or the average cost. It then works out tax, net rate, cost price and totals in code and
' puts them as constants into a second query that returns the row. GetDetail asks for rows in
' "Matrix" form, so sizes of one product and color can be merged into one row with a column per
' size. All SQL is built by string concatenation against SQLHelper.CON_STR.
Imports Utility.Utility
Imports SMS.Model
Imports SmsResources
Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class GRNDAL
    ''' <summary>
    ''' Returns one table of grid rows. With PO_ID 0 it handles the single Product_Item_ID passed
    ''' in. Otherwise Product_Item_ID is replaced on each pass by the PO detail row at that index,
    ''' so No_Of_Sku must not exceed the number of detail rows for the PO. LineItemID picks the size
    ''' columns, and strCondition is not read. Qty sets the quantity of a non-PO row, and 1 is used
    ''' when Qty is 0 or less.
    ''' </summary>
    Public Function GetDetail(ByVal LineItemID As Integer, ByVal Product_Item_ID As Integer, ByVal dtDate As Date, ByVal No_Of_Sku As Integer, ByVal shop_id As Integer, Optional ByVal PO_ID As Integer = 0, Optional ByVal strCondition As String = "", Optional ByVal Qty As Double = 0) As DataTable
        Dim dt As New DataTable
        Dim MyTable As New DataTable("mytable")
        Dim dtResultRow As New DataTable
        Dim strSize As String = ""
        Dim row As DataRow
        Dim intCount As Integer
        Dim cmd As SqlDataAdapter
        Dim RowFound As Boolean = False
        Try
            ' The detail rows come back in whatever order the server returns them. With PO_ID 0
            ' this query still runs, but its rows are not used.
            Dim str As String = "SELECT product_item_id FROM tblPurchaseOrderDetail Where po_id = " & PO_ID & ""
            cmd = New SqlClient.SqlDataAdapter(str, SQLHelper.CON_STR)
            cmd.Fill(dt)

            For intCount = 0 To No_Of_Sku - 1
                If Not PO_ID = 0 Then
                    'fill grid if channel is selected
                    Product_Item_ID = dt.Rows(intCount).Item("product_item_id")

                End If
                ' Asking for "Matrix" makes the Product column the bare product number, so
                ' different sizes of one product and color share a Product value and can be merged
                ' below.
                dtResultRow = GetResultRow(Product_Item_ID, dtDate, PO_ID, shop_id, "Matrix")
                If PO_ID <> 0 AndAlso dtResultRow.Rows.Count <> 0 Then
                    ' For a PO item, the first column of the first cached canned-summary row with
                    ' the same product id replaces LineItemID. If nothing matches, the previous
                    ' LineItemID is kept.
                    Dim dtResult As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.CannedSummary.ToString), "[Product ID] = " & dtResultRow.Rows(0).Item("product_id"), "")
                    If dtResult.Count <> 0 Then
                        LineItemID = CInt(dtResult.Item(0).Item(0))
                    End If
                End If

                ' Sizes come back in sort_order then field_code order, and that becomes the
                ' left-to-right order of the size columns added below.
                str = "SELECT size_id, field_Code as size, line_item_id  From tblDefSizes  Where (line_item_id in (" & LineItemID & "))  Order By tblDefSizes.sort_order,  tblDefSizes.field_code asc"

                Dim dtSize As DataTable
                Dim DALObj As New DALReports
                dtSize = DALObj.GetDataTable(str, Nothing, CommandType.Text)
                strSize = ""
                For Each drSize As DataRow In dtSize.Rows

                    If dtResultRow.Rows.Count <> 0 Then
                        ' When no size matches, strSize stays "" and no size cell is filled.
                        If dtResultRow.Rows(0).Item("Size") = drSize.Item("Size") Then
                            strSize = drSize.Item("Size")
                        End If
                    End If

                    ' Each size code becomes a Double column on the result row. A name already
                    ' present is not added again, because adding a duplicate column name throws.
                    Dim dc As DataColumn = New DataColumn(drSize.Item("Size"), GetType(System.Double))

                    If Not dtResultRow.Columns.Contains(dc.ColumnName) Then
                        dtResultRow.Columns.Add(dc)
                    End If

                Next
                ' These two columns are not in the GetResultRow query, so they are added on every
                ' pass and sit to the right of the size columns.
                dtResultRow.Columns.Add("Total Quantity", GetType(System.Double))
                dtResultRow.Columns.Add("Total Amount", GetType(System.Double))

                ' An item with no active price row is skipped; the rows gathered so far stay.
                If dtResultRow.Rows.Count = 0 Then
                    ' Cloning here gives the caller an empty table that still has every column
                    ' when no item produces a row.
                    If MyTable.Columns.Count = 0 Then MyTable = dtResultRow.Clone
                    Continue For
                End If

                If PO_ID = 0 Then
                    ' For a single item, the size cell and Total Quantity get Qty: Qty 3 gives 3,
                    ' and Qty 0 gives 1. Total Amount is the Rate itself, not Rate times quantity.
                    ' Setting RowFound skips the balance-based fill below.
                    If strSize <> "" Then dtResultRow.Rows(0).Item(strSize) = IIf(Qty > 0, Qty, 1)
                    dtResultRow.Rows(0).Item("Total Quantity") = IIf(Qty > 0, Qty, 1)
                    dtResultRow.Rows(0).Item("Total Amount") = dtResultRow.Rows(0).Item("Rate")
                    RowFound = True
                Else
                    ' Merging starts only once MyTable holds a row, so the first PO item always
                    ' takes the new-row path.
                    If MyTable.Rows.Count <> 0 Then
                        Dim drPrimaryKey(0 To 1) As DataColumn
                        drPrimaryKey(0) = MyTable.Columns("Product")
                        drPrimaryKey(1) = MyTable.Columns("Color")
                        ' Product plus Color is set as the key on each pass so that Rows.Find can
                        ' look up an existing row.
                        MyTable.PrimaryKey = drPrimaryKey
                        Dim values(0 To 1) As String
                        values(0) = dtResultRow.Rows(0).Item("Product")
                        values(1) = dtResultRow.Rows(0).Item("Color")
                        RowFound = False
                        row = MyTable.Rows.Find(values)
                        ' Example with Rate 50: size S with balance 3 gives a row with S 3, Total
                        ' Quantity 3 and Total Amount 150. A later size M with balance 2 for the
                        ' same product and color finds that row. It sets M 2, Total Quantity 5 and
                        ' Total Amount 250, and sums Balance, Order and Received Qty. Continue For
                        ' skips adding a new row.
                        If Not row Is Nothing Then
                            If strSize <> "" Then row.Item(strSize) = dtResultRow.Rows(0).Item("Balance Qty")
                            row.Item("Total Quantity") += (dtResultRow.Rows(0).Item("Balance Qty"))
                            row.Item("Total Amount") = row.Item("Rate") * row.Item("Total Quantity")
                            row.Item("Balance Qty") += dtResultRow.Rows(0).Item("Balance Qty")
                            row.Item("Order Qty") += dtResultRow.Rows(0).Item("Order Qty")
                            row.Item("Received Qty") += dtResultRow.Rows(0).Item("Received Qty")

                            RowFound = True
                            Continue For
                        End If
                    End If
                End If

                ' A PO item that was not merged gets Balance Qty in its size cell and in Total
                ' Quantity, and Rate times that quantity as Total Amount.
                If RowFound = False Then
                    If strSize <> "" Then dtResultRow.Rows(0).Item(strSize) = dtResultRow.Rows(0).Item("Balance Qty")
                    dtResultRow.Rows(0).Item("Total Quantity") = (dtResultRow.Rows(0).Item("Balance Qty"))
                    dtResultRow.Rows(0).Item("Total Amount") = dtResultRow.Rows(0).Item("Rate") * dtResultRow.Rows(0).Item("Total Quantity")
                End If

                ' While MyTable is still empty, its schema is re-cloned from the current result
                ' row, so the first row actually added decides MyTable's columns.
                If MyTable.Rows.Count = 0 Then
                    MyTable = dtResultRow.Clone
                End If

                ' Only rows with something left to receive are added, so a PO item with Balance
                ' Qty 0 or below is left out. A non-PO row always has Balance Qty 1 from
                ' GetResultRow, so it is always added. The string is converted back to a number
                ' for the comparison.
                If dtResultRow.Rows(0).Item("Balance Qty").ToString > 0 Then
                    Dim trow As DataRow = MyTable.NewRow
                    trow.ItemArray = dtResultRow.Rows(0).ItemArray
                    MyTable.Rows.Add(trow)
                End If
            Next
            Return MyTable

        Catch myex As SqlClient.SqlException

            Throw myex

        Catch ex As Exception

            Throw ex

        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns the table filled by one query for a product item priced for dtDate, and callers read
    ''' its first row. Rate, tax, net rate, quantities and totals are computed here and written into
    ''' the query text as literal values. CallingForm "Matrix" selects the short Product column.
    ''' </summary>
    Public Function GetResultRow(ByVal Product_Item_ID As Integer, ByVal dtDate As Date, ByVal PO_ID As Integer, ByVal shop_id As Integer, Optional ByVal CallingForm As String = "GRN") As DataTable
        Dim dblPacKQty As Double
        Dim strSQL As String
        Dim dblCostPrice As Double = 0
        Dim dtRecord As DataTable
        Dim cmd As SqlDataAdapter
        Dim dblRate As Double = 0
        Dim dblDiscountPercent, dblDiscounAmount, dblTotalAmount, dblNetRate, dblSTAmount As Double
        Dim dblDiscountAmount As Double
        Dim dblQtyPerUnit As Double
        Dim dblRP As Double
        Dim dblBalanceQty As Double
        ' Defaults of 1 ordered and 0 received make a non-PO item show one pack to receive.
        Dim dblOrderQty As Double = 1
        Dim dblFOC As Double = 0
        Dim dblReceivedQty As Double = 0
        Dim dblUnitQty As Double
        Dim dblTotalQty As Double
        Dim dtTransactionDate As Date
        Dim strProduct As String
        Try

            Dim dblOtherCost As Double = 0
            Dim dblNetCostPerUnit As Double = 0

            ' With a PO, order quantity, received quantity and rate all come from the PO and its
            ' invoices. shop_id limits the received quantity to that shop.
            If Not PO_ID = 0 Then
                dblOrderQty = Me.GetPOOrderQty(Product_Item_ID, PO_ID)
                dblReceivedQty = Me.GetPOReceivedQty(Product_Item_ID, PO_ID, shop_id)
                dblRate = Me.GetPORate(Product_Item_ID, PO_ID, shop_id)
            Else

                ' Without a PO, the rate comes from the newest Purchase batch, the one with the
                ' highest production_inventory_id. The gross price is divided by the purchase
                ' factor, so 120 over a factor of 12 gives 10, and a missing factor counts as 1.
                strSQL = "SELECT    ISNULL(Gross_Unit_Price, 0) / ISNULL(Purchase_factor, 1)  AS Gross_Unit_Price , ISNULL(Total_Expanse_PerUnit,0) as [Other Cost] ,ISNULL( Product_Unit_Price ,0) as [Net Cost PU]   FROM         tblProductionInventory   WHERE     production_inventory_id = (                                         SELECT    MAX(production_inventory_id)  FROM         tblProductionInventory  WHERE     (Product_Item_ID = " & Product_Item_ID & ") AND (batch_type IN ('" & EnumTransactionType.Purchase.ToString & "'))" & _
                "                                      )"

                Using rdr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                    If rdr.HasRows Then
                        rdr.Read()
                        dblRate = (rdr.Item("Gross_Unit_Price"))
                        dblOtherCost = (rdr.Item("Other Cost"))
                        dblNetCostPerUnit = (rdr.Item("Net Cost PU"))
                    Else
                        ' With no purchase history, the rate falls back to the item's average cost
                        ' price, with no other cost and no net cost per unit.
                        strSQL = "SELECT     Isnull(Avg_Cost_Price,0) as Avg_Cost_Price  FROM         tblProductItem WHERE     (Product_Item_ID = " & Product_Item_ID & ")  "
                        dblRate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                        dblOtherCost = 0
                        dblNetCostPerUnit = 0
                    End If
                End Using
            End If

            ' Balance Qty keeps the raw difference, which can be negative, while Pack Qty is
            ' floored at 0. For example, 10 ordered and 12 received gives a balance of -2 and a
            ' pack of 0.
            dblPacKQty = dblOrderQty - dblReceivedQty
            dblBalanceQty = (dblPacKQty)
            If dblPacKQty < 0 Then dblPacKQty = 0

            ' Reads the purchase conversion factor, retail price and tax settings for an active
            ' product. It uses a price row whose date range holds dtDate or whose end date is
            ' open. If no row matches, every figure computed below stays 0.
            strSQL = "SELECT     dbo.tblDefProducts.Pur_Con_factor AS QtyPerUnit, dbo.tblDefProductPrice.product_price AS R_Price, " & _
                      " ISNULL(dbo.tblDefProducts.Sale_Tax, 0) AS STPercent,  " & _
                      " dbo.tblDefProducts.Tax_At_Retail_Price AS Tax_At_Retail_Price, tblDefProducts.Cost_Type, tblDefProducts.Average_Cost " & _
        "   FROM         dbo.tblProductItem INNER JOIN  " & _
                      "    dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id LEFT OUTER JOIN " & _
                      "    dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN " & _
                      "    dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN " & _
                      "    dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id   " & _
                         " WHERE" & _
                      "                dbo.tblProductItem.Product_Item_Id = " & Product_Item_ID & " AND dbo.tblDefProducts.status = 1 AND (('" & dtDate.ToString("yyyy/MM/dd") & "' BETWEEN dbo.tblDefProductPrice.start_date AND dbo.tblDefProductPrice.end_date) OR " & _
                      "                         (dbo.tblDefProductPrice.end_date IS NULL))"

            Dim dt As New DataTable
            cmd = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            cmd.Fill(dt)

            If dt.Rows.Count > 0 Then
                ' A missing or zero conversion factor is treated as 1, which also keeps the
                ' cost-price division below from dividing by zero.
                If Not IsDBNull(dt.Rows(0).Item("QtyPerUnit")) AndAlso dt.Rows(0).Item("QtyPerUnit") <> 0 Then
                    dblQtyPerUnit = dt.Rows(0).Item("QtyPerUnit")
                Else
                    dblQtyPerUnit = 1
                End If

                dblUnitQty = dblPacKQty * dblQtyPerUnit

                ' This is the retail price per purchase unit: R_Price 15 with 12 per unit gives RP
                ' 180.
                dblRP = CDbl(dt.Rows(0).Item("R_Price") * dblQtyPerUnit)
                dblDiscountPercent = 0
                dblDiscounAmount = dblRate * dblDiscountPercent / 100

                ' Only a non-PO rate is scaled up to a purchase unit, so rate 10 with 12 per unit
                ' gives 120. A PO rate is used as stored.
                If PO_ID = 0 Then dblRate = dblRate * dblQtyPerUnit

                dblNetRate = dblRate - dblDiscounAmount

                ' Tax is charged on the retail price when Tax_At_Retail_Price is set, otherwise on
                ' the net rate. With rate 120, RP 180 and 10 percent, retail-based tax is 18 and
                ' the net rate becomes 138. Rate-based tax is 12 and the net rate becomes 132.
                If IIf(IsDBNull(dt.Rows(0).Item("Tax_At_Retail_Price")), 0, dt.Rows(0).Item("Tax_At_Retail_Price")) = True Then
                    dblSTAmount = ((dblRP - dblDiscounAmount) * dt.Rows(0).Item("STPercent")) / 100
                Else
                    dblSTAmount = (dblNetRate * dt.Rows(0).Item("STPercent")) / 100
                End If

                dblNetRate = dblNetRate + dblSTAmount
                dblTotalQty = dblPacKQty + dblFOC
                If dblTotalQty > 0 Then
                    ' Cost price is the taxed net rate per piece, spread over paid plus free
                    ' quantity. With FOC 0 it is the net rate divided by the factor, so 132 over
                    ' 12 gives 11.
                    dblCostPrice = (((dblNetRate) / dblQtyPerUnit) * dblPacKQty) / dblTotalQty
                End If
                ' The total covers only the pack quantity, so an item with nothing left to receive
                ' gets 0.
                dblTotalAmount = (dblPacKQty) * dblNetRate
            End If

            ' The short product number is used for the matrix grid or when the product_code_only
            ' setting is "True". Otherwise Product joins the product number, size code and color
            ' code with hyphens.
            If (CallingForm = "Matrix" Or GetSystemConfigurationValue("product_code_only") = "True") Then
                strProduct = " dbo.tblDefProducts.Product_number "
            Else
                strProduct = " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code "
            End If

            ' Numbers are formatted with the invariant culture so the SQL always sees a dot as the
            ' decimal separator, whatever the machine's culture. Total Amt is rounded to
            ' gintAmountRound places and the other money figures to 2. The WHERE clause repeats
            ' the earlier price filter, so several matching price rows give several result rows.
            strSQL = " SELECT '" & dtTransactionDate & "' AS Transaction_Date, dbo.tblProductItem.Product_Item_ID, dbo.tblDefproducts.product_id, " & _
                        strProduct & " AS [Product],  " & _
                            "  dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_code AS [Size], dbo.tblDefCombinitions.field_name AS [Color], " & _
                    "    ISNULL(dbo.cboDiscountTypes.field_name, 'Pcs') AS Unit, dbo.tblDefProductPrice.product_price AS [R Price], " & dblQtyPerUnit.ToString(CultureInfo.InvariantCulture) & " AS [Qty/Unit], " & dblRP.ToString(CultureInfo.InvariantCulture) & " AS [RP Unit], " & _
                     "   Convert(Numeric(12, 2), " & dblRate.ToString(CultureInfo.InvariantCulture) & ") AS Rate, " & _
                     "  Convert(Numeric(12, 2), " & dblDiscountPercent.ToString(CultureInfo.InvariantCulture) & " ) AS [Disc%], " & _
                      "        Convert(Numeric(12, 2), " & dblDiscountAmount.ToString(CultureInfo.InvariantCulture) & ") AS [Disc Amt], " & _
                       "        Convert(Numeric(12, 2), ISNULL(dbo.tblDefProducts.Sale_Tax, 0)) AS [ST%], " & _
                        "        Convert(Numeric(12, 2), " & dblSTAmount.ToString(CultureInfo.InvariantCulture) & ") AS [ST Amt], " & _
                         "      Convert(Numeric(12, 2), " & dblNetRate.ToString(CultureInfo.InvariantCulture) & ") AS [N Rate], " & _
             "   " & dblOtherCost.ToString(CultureInfo.InvariantCulture) & " as [Other Cost], " & dblNetCostPerUnit.ToString(CultureInfo.InvariantCulture) & " as [Net Cost PU], " & _
                         "    " & dblOrderQty.ToString(CultureInfo.InvariantCulture) & " AS [Order Qty], " & dblReceivedQty.ToString(CultureInfo.InvariantCulture) & " AS [Received Qty], " & dblBalanceQty.ToString(CultureInfo.InvariantCulture) & " AS [Balance Qty], Convert(Numeric(12, 2), " & dblPacKQty.ToString(CultureInfo.InvariantCulture) & ") AS [Pack Qty], " & _
                         "convert(Numeric(20, " & gintAmountRound & ")," & dblTotalAmount.ToString(CultureInfo.InvariantCulture) & ") AS [Total Amt], Convert(Numeric(12, 2), 0) AS Sampling, Convert(Numeric(12, 2), 0) AS Scheme, " & _
                         "    Convert(Numeric(12, 2), " & dblFOC.ToString(CultureInfo.InvariantCulture) & ") AS FOC, Convert(Numeric(12, 2), " & dblTotalQty.ToString(CultureInfo.InvariantCulture) & ") AS [Total Qty], Convert(Numeric(12, 2), " & dblCostPrice.ToString(CultureInfo.InvariantCulture) & ") AS [Cost Price], Convert(Numeric(12, 2), " & dblUnitQty.ToString(CultureInfo.InvariantCulture) & ") AS [Unit Qty], '' AS [Product Batch No], '' AS [Expiry Date], '' AS Comments, 'Delete' AS [Delete],   " & _
                         " 0 AS [FOC Qty],  " & _
                         " tblDefProducts.Cost_Type AS [Product Cost Type], tblDefProducts.Tax_At_Retail_Price AS [Tax At Retail Price], 0 AS [Count]  " & _
        "   FROM dbo.tblProductItem INNER JOIN  " & _
                    "dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id LEFT OUTER JOIN  " & _
                    "dbo.cboDiscountTypes ON dbo.tblDefProducts.Pur_Con_Unit = dbo.cboDiscountTypes.discount_type_id INNER JOIN  " & _
                    "dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN  " & _
                    "dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  " & _
                    "dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id   " & _
                        "    WHERE dbo.tblProductItem.Product_Item_Id = " & Product_Item_ID & " AND dbo.tblDefProducts.status = 1 AND (('" & dtDate.ToString("yyyy/MM/dd") & "' BETWEEN dbo.tblDefProductPrice.start_date AND dbo.tblDefProductPrice.end_date) OR " & _
                    "    (dbo.tblDefProductPrice.end_date IS NULL))"
            cmd = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtRecord = New DataTable
            cmd.Fill(dtRecord)

            GetResultRow = dtRecord
            Return GetResultRow

        Catch myex As SqlClient.SqlException

            Throw myex

        Catch ex As Exception

            Throw ex

        Finally
            cmd = Nothing
        End Try

    End Function


    ''' <summary>
    ''' Returns the stored Product_Unit_Price of the PO detail row for the item, which GetResultRow
    ''' uses without scaling. If several detail rows match, the scalar takes the first one returned.
    ''' shop_id is not used in the query.
    ''' </summary>
    Function GetPORate(ByVal Product_Item_ID As Integer, ByVal PO_ID As Integer, ByVal shop_id As Integer) As Double
        Dim strSQL As String
        Dim dblRate As Double
        Try
            strSQL = "SELECT Product_Unit_Price AS Rate FROM tblPurchaseOrderDetail WHERE po_id = " & PO_ID & " and product_item_id = " & Product_Item_ID & ""

            dblRate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Return dblRate

        Catch ex As Exception

            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Sums po_qty over every detail row of the PO for the item, so repeated lines add up, and
    ''' ISNULL turns no rows into 0. The optional transaction is passed to ReturnDataRow with the
    ''' query.
    ''' </summary>
    Function GetPOOrderQty(ByVal Product_Item_ID As Integer, ByVal PO_ID As Integer, Optional ByVal trans As SqlTransaction = Nothing) As Double
        Dim strSQL As String
        Dim dblOrderQty As Double
        Dim DAL As DALReports
        Try
            strSQL = "SELECT isnull(SUM(po_qty), 0) FROM tblPurchaseOrderDetail WHERE po_id = " & PO_ID & " and product_item_id = " & Product_Item_ID & ""
            DAL = New DALReports
            dblOrderQty = DAL.ReturnDataRow(strSQL, trans)(0)
            Return dblOrderQty

        Catch ex As Exception

            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Sums Purchase_qty for the item at the shop over two kinds of batch: the batch_no of a
    ''' supplier invoice raised against the PO, and the return batch of a purchase return on such an
    ''' invoice. ISNULL gives 0 when nothing has been received.
    ''' </summary>
    Function GetPOReceivedQty(ByVal Product_Item_ID As Integer, ByVal PO_ID As Integer, ByVal shop_id As Integer, Optional ByVal trans As SqlTransaction = Nothing) As Double
        Dim strSQL As String
        Dim dblReceivedQty As Double
        Dim DAL As DALReports
        Try
            strSQL = " SELECT ISNULL(SUM(Purchase_qty), 0) AS ReceivedQty " & _
            " FROM dbo.tblProductionInventory " & _
            " WHERE Batch_No IN ((SELECT     dbo.tblSuppPurchaseReturn.return_batchno AS Batch_No " & _
            " FROM dbo.tblSupplierInvoice INNER JOIN " & _
            " dbo.tblSuppPurchaseReturn ON dbo.tblSupplierInvoice.invoice_id = dbo.tblSuppPurchaseReturn.invoice_id " & _
            " WHERE (dbo.tblSupplierInvoice.po_id = " & PO_ID & ") AND (tblProductionInventory.Shop_id = " & shop_id & "))  " & _
            " UNION " & _
            " (SELECT batch_no " & _
            " FROM dbo.tblSupplierInvoice " & _
            " WHERE (po_id = " & PO_ID & "))) AND (Product_Item_ID IN (" & Product_Item_ID & ")" & _
            " AND (Shop_id=" & shop_id & "))  "
            DAL = New DALReports
            ' The first column of the returned row is turned into text and then converted back to
            ' a Double on assignment.
            dblReceivedQty = DAL.ReturnDataRow(strSQL, trans)(0).ToString

            Return dblReceivedQty

        Catch ex As Exception

            Throw ex

        End Try
    End Function


End Class
