' Loads the purchase order selected in grdAll into grdResults as a size matrix, with one row per
' product code and colour and one quantity column per size. It reads the order's detail lines,
' fetches product, price and colour data for those items, and collapses them into one row per
' product and colour. It then adds a column for each size of the product's line item and fills
' each cell by finding the product item for that product, size and colour among the order lines.
' Finally it copies the order header into the form, rebinds the grid, and sets edit rights by
' department.
Imports Janus.Windows.GridEX
Partial Public Class frmPOMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Show Record"
    ''' <summary>
    ''' Needs a current row in grdAll, since the order id and every header field come from that
    ''' row's cells.
    ''' </summary>
    Private Sub ShowRecord()
        Try
            Dim strSQL As String = "SELECT product_item_id,tblPurchaseOrderDetail.Product_Unit_Price, " & _
                                    "po_qty, tblPurchaseOrders.supplier_id,tblPurchaseOrders.po_inv_level as Level," & _
                                    "tblPurchaseOrderDetail.SaleTax,tblPurchaseOrderDetail.Net_Unit_Rate, " & _
                                    "tblDefSuppliers.field_name as VendorName, tblPurchaseOrderDetail.Shop_ID " & _
                                    "From tblPurchaseOrders, tblPurchaseOrderDetail, tblDefSuppliers WHERE " & _
                                    "(tblPurchaseOrders.po_id = " & grdAll.GetRow.Cells(0).Value & ")" & _
                                    " and tblPurchaseOrders.po_id = tblPurchaseOrderDetail.po_id " & _
                                    " and tblPurchaseOrders.supplier_id = tblDefSuppliers.supplier_id " & _
                                    "order by product_item_id"
            Dim objDT As DataTable = New DALReports().GetDataTable(strSQL)
            ' Makes product_item_id the primary key so Rows.Find can later map a product item to
            ' its ordered quantity and price. A duplicate item id in the order lines makes this
            ' call throw.
            objDT.Constraints.Add("ID", objDT.Columns(0), True)

            ' Builds a comma-separated id list for the IN clause below, so items 12, 15 and 20
            ' give "12,15,20".
            Dim strProductItemIDs As String = String.Empty
            Dim objDR As DataRow
            For Each objDR In objDT.Rows
                If strProductItemIDs.Length = 0 Then
                    strProductItemIDs = objDR(0)
                Else
                    strProductItemIDs &= "," & objDR(0)
                End If
            Next

            ' An order with no detail lines returns here and leaves the grid as it was.
            If strProductItemIDs.Length = 0 Then Exit Sub

            ' The query returns 13 columns in a fixed order. Later code writes to some of them by
            ' index: 1 is Product Code, 7 is ST, 10 is Rate and 11 is CombinationCode. Only prices
            ' whose end_date is null are kept.
            strSQL = "SELECT  tblProductItem.Product_Item_ID,tblDefProducts.Product_number AS [Product Code], " & _
                    "tblDefProducts.item_name AS [Product Name], tblDefSizes.field_Code  AS ProductSize, " & _
                    "tblDefCombinitions.field_Name + '  [ ' +tblDefCombinitions.field_code + ' ]' AS Color," & _
                    "tblDefProducts.Pur_Con_factor as Factor , '' as Unit , 0 as ST , tblDefProducts.Other_Code, " & _
                    "Isnull(tblDefProductPrice.product_price,0) as [Unit Rate] ,  0.00 as [Rate], " & _
                    "tblDefCombinitions.field_code as [CombinationCode],  '" & _
                    Replace(objDT.Rows.Item(0)("VendorName"), "'", "''") & "' as [Vendor Name]   " & _
                    " FROM        tblDefProducts  inner Join  tblProductItem on tblProductItem.Product_ID = tblDefProducts.product_id " & _
                    "INNER JOIN   tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id LEFT OUTER JOIN  tblDefProductPrice " & _
                    "ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id inner join  " & _
                    "tblDefCombinitions on tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID  " & _
                    " WHERE (tblProductItem.Product_Item_ID IN (" & strProductItemIDs & ")) AND (tblDefProductPrice.end_date IS NULL) " & _
                    " Order By  tblDefProducts.Product_number desc," & _
                    "tblDefCombinitions.field_Name + '  [ ' +tblDefCombinitions.field_code + ' ]' desc , " & _
                    " tblDefSizes.field_code desc"

            Dim objDTPopulate As DataTable = New DALReports().GetDataTable(strSQL)
            If objDTPopulate.Rows.Count = 0 Then
                ShowErrorMessage(GetMessageString("gMsgProductSelectionValidation"))
                Exit Sub
            End If

            ' The first product's code identifies the line item, and the line item decides which
            ' size columns the matrix gets.
            strSQL = " SELECT   tblDefProducts.line_item_id  FROM         tblDefProducts INNER JOIN " & _
                     "   tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                     "  WHERE     (tblDefProducts.Product_number = '" & Replace(objDTPopulate.Rows(0)("Product Code").ToString, "'", "''") & "')"

            Dim objDR1 As DataRow = New DALReports().ReturnDataRow(strSQL, Nothing)
            lstLineItems.SelectedValue = objDR1(0)

            strSQL = "SELECT size_id, field_Code as size, line_item_id " & _
                    " From tblDefSizes  Where (line_item_id in (" & lstLineItems.SelectedValue & ")) " & _
                    " Order By tblDefSizes.sort_order,  tblDefSizes.field_code asc"
            Dim objDTGetSizes As DataTable = New DALReports().GetDataTable(strSQL)
            If objDTGetSizes.Rows.Count = 0 Then Exit Sub

            ' Clone copies only the schema. The first row is imported before the key is added, so
            ' it is always present.
            Dim objDTResults As DataTable = objDTPopulate.Clone
            objDTResults.ImportRow(objDTPopulate.Rows(0))
            Dim objCol(1) As DataColumn
            objCol(0) = objDTResults.Columns("Product Code")
            objCol(1) = objDTResults.Columns("CombinationCode")
            ' The composite key on Product Code and CombinationCode collapses rows that differ
            ' only by size. Product "A1" in colour "RD" in sizes S and M gives one matrix row.
            objDTResults.Constraints.Add("PKs", objCol, True)

            Dim objDRPopulate As DataRow
            For Each objDRPopulate In objDTPopulate.Rows
                Dim objKey(1) As String
                objKey(0) = objDRPopulate.Item(2)
                objKey(0) = objDRPopulate.Item(1)
                objKey(1) = objDRPopulate.Item(11)
                ' Rows that are already present are skipped, so each product and colour pair is
                ' imported once.
                If objDTResults.Rows.Find(objKey) Is Nothing Then
                    Dim objDrNew As DataRow = objDTResults.NewRow
                    objDTResults.ImportRow(objDRPopulate)
                End If
            Next

            ' Adds one Double column per size, named by its size code. Codes that repeat are added
            ' only once.
            For Each objDR In objDTGetSizes.Rows
                Dim objcolSize As DataColumn = New DataColumn(objDR("Size"), GetType(Double))
                If Not objDTResults.Columns.Contains(objcolSize.ColumnName) Then
                    objDTResults.Columns.Add(objcolSize)
                End If
            Next
            ' Total and Delete come after every size column, so they are the last two columns.
            objDTResults.Columns.Add("Total", GetType(Double))
            objDTResults.Columns.Add("Delete", GetType(String))

            ' Each matrix row is filled by resolving product, size and colour back to a product
            ' item id.
            For Each objDRResult As DataRow In objDTResults.Rows
                Dim dblTotal As Double = 0
                ' The column walk starts at the index equal to the number of EnumResultsGrid
                ' values and runs to Columns.Count - 2.
                For intindex As Integer = System.Enum.GetValues(GetType(EnumResultsGrid)).Length To objDTResults.Columns.Count - 2
                    ' The size is matched by the column name, which is the size code. The colour
                    ' is matched by the row's CombinationCode, and each text value has its quotes
                    ' doubled.
                    strSQL = " SELECT     dbo.tblProductItem.Product_Item_ID " & _
                             "FROM         dbo.tblDefProducts INNER JOIN dbo.tblProductItem " & _
                             "ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID " & _
                             "INNER JOIN dbo.tblDefSizes " & _
                             "ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id " & _
                             "INNER JOIN  dbo.tblDefCombinitions " & _
                             "ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id " & _
                             " WHERE     (dbo.tblDefProducts.line_item_id = " & lstLineItems.SelectedValue & _
                             ") AND (dbo.tblDefProducts.Product_Code = N'" & Replace(objDRResult(1).ToString, "'", "''") & _
                             "') AND (dbo.tblDefSizes.field_code = N'" & Replace(objDTResults.Columns(intindex).ColumnName, "'", "''") & _
                             "') AND  " &
                             "                   (dbo.tblDefCombinitions.field_code = N'" & Replace(objDRResult(11).ToString, "'", "''") & "')"

                    Dim dr As DataRow = New DALReports().ReturnDataRow(strSQL, Nothing)
                    If Not dr Is Nothing Then
                        Dim productitemid As Integer = dr(0)
                        ' A cell is filled only when the order contains that product item. Other
                        ' cells stay DBNull.
                        Dim drItemquantity As DataRow = objDT.Rows.Find(productitemid)
                        If Not drItemquantity Is Nothing Then
                            objDRResult(intindex) = drItemquantity("po_qty")
                            ' Rate and ST take the unit price and sales tax from the order line.
                            ' When several sizes are filled, the last one written remains.
                            objDRResult(10) = drItemquantity("Product_Unit_Price")
                            objDRResult(7) = drItemquantity("SaleTax")
                            dblTotal += drItemquantity("po_qty")
                        End If
                    End If
                Next
                ' The sum of the row's filled size quantities, so S=5 and M=3 give a Total of 8.
                objDRResult("Total") = dblTotal
            Next

            ' Header fields come from fixed cell positions of the current grdAll row: 3 order
            ' number, 4 reference, 7 delivery date and 2 issue date.
            txtPoNo.Text = grdAll.GetRow.Cells(3).Value.ToString
            txtRefNo.Text = grdAll.GetRow.Cells(4).Value.ToString
            dtpDeliveryDate.Value = grdAll.GetRow.Cells(7).Value
            dtpIssueDate.Value = grdAll.GetRow.Cells(2).Value
            ' Clearing the data source and structure first lets RetrieveStructure rebuild the
            ' columns for the new size set before the saved settings are applied.
            grdResults.DataSource = Nothing
            grdResults.ClearStructure()
            grdResults.DataSource = objDTResults
            grdResults.RetrieveStructure()
            ApplyGridSettings(grdResults.Name)

            ' The caption is "Hide 0" when the click handler runs and is set to "Show 0" after it
            ' returns.
            btnHideShow.Text = "Hide 0"
            btnHideShow_Click(Nothing, Nothing)
            btnHideShow.Text = "Show 0"

            ' The user's group type is reduced to "Shop" or "HO" and compared, ignoring case, with
            ' cell 16 of the order row.
            Dim strDeptType As String = IIf(gObjUserInfo.GroupInfo.GroupType = EnumUserGroupType.Shop, "Shop", "HO")
            ' Editing is allowed when that cell matches the user's department or is empty.
            ' Otherwise the form is set to EnumDataMode.None.
            If strDeptType.ToUpper = grdAll.GetRow.Cells(16).Value.ToString.ToUpper OrElse grdAll.GetRow.Cells(16).Value.ToString = String.Empty Then
                ApplySecurity(EnumDataMode.Edit, "")
            Else
                ApplySecurity(EnumDataMode.None, "")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


End Class
