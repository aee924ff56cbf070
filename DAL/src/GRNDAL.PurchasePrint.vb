Imports Utility
Imports Model
Imports System.Data.SqlClient

Partial Public Class GRNDAL

#Region "Purchase Print"

    ''' <summary>
    ''' Rebuilds the tblTempPurchase print rows for one supplier invoice batch. The intShowPrice
    ''' value is copied into each row, and POS_code keys the rows so that each point of sale has its
    ''' own set. Writes go through a transaction on cn. The SqlDataAdapter reads open their own
    ''' connections from CON_STR, so they run outside that transaction.
    ''' </summary>
    Public Shared Sub proPurchasePrint(ByVal objSI As SupplierInvoice, ByVal intShowPrice As Integer, ByVal POS_code As String)
        Dim cn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Dim sqlDap As SqlClient.SqlDataAdapter
        cn.Open()
        Dim sqltrans As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim sqlquery As String
        Try

            ' Counts the user tables named tblTempPurchase, so the result is 1 when the table
            ' exists and 0 when it does not. The table is then created inside the transaction on
            ' first use.
            sqlquery = "select Count(*) from dbo.sysobjects where id = object_id(N'[dbo].[tblTempPurchase]') and OBJECTPROPERTY(id, N'IsUserTable') = 1"
            Dim isTempPurchase As Integer = SQLHelper.ExecuteScaler(sqltrans, CommandType.Text, sqlquery)
            If isTempPurchase <> 1 Then
                ' The layout has fifteen size name and quantity column pairs, S1 to S15. The
                ' insert statements below fill them by position from allSizes and cntSizes.
                sqlquery = " CREATE TABLE [dbo].[tblTempPurchase] ( [GRN_Number] [nvarchar] (50)   NULL , [GRN_date] [datetime] NULL , [PO_date] [datetime] NULL , [Supplier_Name] [nvarchar] (50)   NULL , [Supplier_Code] [nvarchar] (50)   NULL , [Supplier_NTN] [nvarchar] (50)   NULL , [Supplier_address] [nvarchar] (250)   NULL , [Contact_Person] [nvarchar] (100)   NULL , [Contact_No] [nvarchar] (100)   NULL , [Article_Code] [nvarchar] (250)   NULL , [Article_BP] [numeric](18, 4) NULL , [Color_Name] [nvarchar] (50)   NULL , [s1_Name] [nvarchar] (50)   NULL , [S1] [numeric](18, 4) NULL , [S2_Name] [nvarchar] (50)   NULL , [S2] [numeric](18, 4) NULL , [S3_Name] [nvarchar] (50)   NULL , [S3] [numeric](18, 4) NULL , [S4_Name] [nvarchar] (50)   NULL , [S4] [numeric](18, 4) NULL , [S5_Name] [nvarchar] (50)   NULL , [S5] [numeric](18, 4) NULL , [S6_Name] [nvarchar] (50)   NULL , [S6] [numeric](18, 4) NULL , [S7_Name] [nvarchar] (50)   NULL , [S7] [numeric](18, 4) NULL , [S8_Name] [nvarchar] (50)   NULL , [S8] [numeric](18, 4) NULL , [S9_Name] [nvarchar] (50)   NULL , [S9] [numeric](18, 4) NULL , [S10_Name] [nvarchar] (50)   NULL , [S10] [numeric](18, 4) NULL , [S11_Name] [nvarchar] (50)   NULL , [S11] [numeric](18, 4) NULL , [S12_Name] [nvarchar] (50)   NULL , [S12] [numeric](18, 4) NULL , [S13_Name] [nvarchar] (50)   NULL , [S13] [numeric](18, 4) NULL , [S14_Name] [nvarchar] (50)   NULL , [S14] [numeric](18, 4) NULL , [S15_Name] [nvarchar] (50)   NULL , [S15] [numeric](18, 4) NULL , [QtyTotal] [numeric](18, 4) NULL , [Supplier_Article] [nvarchar] (50)   NULL , [Product_Retail_Price] [numeric](10, 2) NULL , [IsShowPrice] [bit] NULL , [po_ref_no] [nvarchar] (50)   NULL , [Pos_Code] [nvarchar] (50)   NULL , [po_no] [nvarchar] (50)   NULL ,[GRN_Comment] [nvarchar] (250)   NULL , [GRN_Batch] [nvarchar] (50)  NULL, [Product_Discount] [numeric](10, 4) NULL , [Product_Sales_Tax] [numeric](10, 4) NULL  ) ON [PRIMARY]"
                SQLHelper.ExecuteNonQuery(sqltrans, CommandType.Text, sqlquery)
            End If

            Dim intcount As Integer

            ' Only the first returned row is read. If no supplier matches supplier_id, all the
            ' header fields stay as empty strings.
            sqlquery = "SELECT     field_name, field_code, phone1, mobile, address, Contact_Person, Supplier_NTN,Supplier_city " & _
                       " FROM         tblDefSuppliers " & _
                       "WHERE     (supplier_id = " & objSI.supplier_id & "     )"
            Dim dtsupplier As New DataTable
            sqlDap = New SqlClient.SqlDataAdapter(sqlquery, SQLHelper.CON_STR)
            sqlDap.Fill(dtsupplier)
            sqlDap = Nothing
            ' Each header value defaults to an empty string, so later Replace calls and
            ' concatenation never see Nothing.
            Dim posCode, posName, NTN, poNo, Supplier_Contact_No, Contact_Person, Supplier_city As String
            posCode = "" : posName = "" : NTN = "" : Contact_Person = "" : Supplier_city = "" : Supplier_Contact_No = "" : poNo = ""

            If dtsupplier.Rows.Count <> 0 Then
                posCode = dtsupplier.Rows(0).Item("field_code").ToString()
                posName = dtsupplier.Rows(0).Item("field_name").ToString()
                ' Phone and mobile are joined with " - ". If both are empty the stored value is
                ' just " - ".
                Supplier_Contact_No = dtsupplier.Rows(0).Item("phone1").ToString() & " - " & dtsupplier.Rows(0).Item("mobile").ToString()
                ' The address column goes into Supplier_city, and that variable is what gets
                ' written to Supplier_address.
                Supplier_city = dtsupplier.Rows(0).Item("address").ToString()
                NTN = IIf(IsDBNull(dtsupplier.Rows(0).Item("Supplier_NTN")), "", dtsupplier.Rows(0).Item("Supplier_NTN"))
                Contact_Person = IIf(IsDBNull(dtsupplier.Rows(0).Item("Contact_Person")), "", dtsupplier.Rows(0).Item("Contact_Person"))
                poNo = IIf(IsDBNull(dtsupplier.Rows(0).Item("Supplier_city")), "", dtsupplier.Rows(0).Item("Supplier_city"))
            End If

            'save the sizes for all column sequence
            Dim allSizes(15) As String
            ' Both arrays have sixteen elements. Only indexes 0 to 14 are filled and written,
            ' matching the fifteen S column pairs.
            Dim cntSizes(15) As Integer

            For intcount = 0 To 14
                ' "Null" is a plain string here. The insert wraps it in quotes, so an unused size
                ' slot stores the text Null rather than a SQL NULL.
                allSizes(intcount) = "Null"
                cntSizes(intcount) = 0

            Next

            ' Gets the distinct size codes used in this shop and batch, ordered by code. The nth
            ' code becomes size column n for every row printed from this batch.
            sqlquery = " SELECT DISTINCT tblDefSizes.field_Code, tblDefSizes.field_Name " & _
                                " FROM         tblDefSizes INNER JOIN " & _
                                "  tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
                                "    tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID " & _
                                "   WHERE      (tblProductionInventory.shop_id = '" & objSI.shop_id & "') AND (tblProductionInventory.Batch_No = '" & objSI.batch_no & "')" & _
                                " ORDER BY tblDefSizes.field_Code"

            Dim dtSizes As New DataTable
            sqlDap = New SqlClient.SqlDataAdapter(sqlquery, SQLHelper.CON_STR)
            sqlDap.Fill(dtSizes)
            sqlDap = Nothing
            If dtSizes.Rows.Count <> 0 Then

                If dtSizes.Rows.Count > 15 Then

                    ' Leaving here skips the commit. When Finally closes the connection, the open
                    ' transaction is rolled back, including any table creation above.
                    MsgBox("Invalid Sizes Count  ! Sizes count should be less than 15", MsgBoxStyle.Information)
                    Exit Sub
                End If

                For intcount = 0 To dtSizes.Rows.Count - 1
                    ' Item(0) is field_Code, the first selected column. Slots after the last size
                    ' keep "Null".
                    allSizes(intcount) = dtSizes.Rows(intcount).Item(0)
                Next
            End If

            ' Clears only this point of sale's earlier rows. A Nothing POS_code is sent as an
            ' empty string, both here and in the inserts.
            sqlquery = "DELETE FROM tblTempPurchase Where Pos_Code = @PosCode"
            SQLHelper.ExecuteNonQuery(sqltrans, CommandType.Text, sqlquery, New SqlParameter() {New SqlParameter("@PosCode", If(POS_code, ""))})


            ' Returns one row per inventory line. Gross_Unit_Price is the gross price minus the
            ' discount plus the sales tax, with a missing discount or tax counted as 0; for
            ' example 100 - 5 + 2 gives 97. Only active products, current prices (no end_date),
            ' Purchase batches and invoices other than ClosingInv are included. The ORDER BY puts
            ' rows of the same product and combination next to each other, which the grouping loop
            ' below depends on.
            sqlquery = " SELECT     tblSupplierInvoice.invoice_no, tblProductionInventory.transaction_date, tblDefProducts.Product_number AS Product, " & _
                       "                  '[ ' + tblDefProducts.Product_number + ' ] ' + tblDefProducts.item_name AS product_name, tblDefSizes.field_Code AS size_code, tblDefCombinitions.field_name AS comb_name, " & _
                       "                  tblProductionInventory.transfer_quantity, ( tblProductionInventory.Gross_Unit_Price -  IsNULL(tblProductionInventory.Product_Discount_amount, 0)    + IsNULL(tblProductionInventory.Sale_Tax_Amount, 0) ) AS Gross_Unit_Price, " & _
                       "                  IsNULL(tblDefProductPrice.product_price,0) AS ProductPrice, IsNULL(tblPurchaseOrders.po_ref_no,0) As po_ref_no, IsNULL(tblPurchaseOrders.po_no,0) As po_no, tblPurchaseOrders.po_date, " & _
                       "                  IsNULL(tblDefProducts.Other_Code,0) as Other_Code,IsNULL(tblProductionInventory.Product_Discount_amount, 0) as Discount, IsNULL(tblProductionInventory.Sale_Tax_Amount, 0) as SalesTax  " & _
                       "  FROM           tblDefSizes INNER JOIN " & _
                       "                 tblDefProducts INNER JOIN " & _
                       "                 tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                       "                 tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
                       "                 tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
                       "                 tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID LEFT OUTER JOIN " & _
                       "                 tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id LEFT OUTER JOIN  " & _
                       "                 tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id  LEFT OUTER JOIN" & _
                       "                 tblSupplierInvoice ON tblProductionInventory.shop_id = tblSupplierInvoice.shop_id AND tblProductionInventory.Batch_No = tblSupplierInvoice.batch_no FULL OUTER JOIN " & _
                       "                   tblPurchaseOrders ON tblSupplierInvoice.po_id = tblPurchaseOrders.po_id " & _
                       "  WHERE     (tblDefProducts.status = 1) AND (tblProductionInventory.shop_id = '" & objSI.shop_id & "') AND (tblProductionInventory.Batch_No = '" & objSI.batch_no & "') AND " & _
                       "                 (tblDefProductPrice.end_date IS NULL)and tblProductionInventory.batch_Type = 'Purchase' and invoice_no <> 'ClosingInv' " & _
                       "  ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_name, tblDefSizes.field_name"


            sqlDap = New SqlClient.SqlDataAdapter(sqlquery, SQLHelper.CON_STR)
            Dim dt As New DataTable
            sqlDap.Fill(dt)
            sqlDap = Nothing
            ' With no lines the method returns before the commit, so the delete above is rolled
            ' back when the connection closes.
            If dt.Rows.Count = 0 Then Exit Sub
            ' Products are grouped by the first CODE_LENGTH characters of their number. If the
            ' configured value reads as 0, Left returns an empty string, and rows are then grouped
            ' by combination name alone.
            Dim CODE_LENGTH As Integer = Val(Utility.Utility.GetSystemConfigurationValue("product_code_length"))
            ' The group key is seeded from the first row, so row 0 always takes the matching
            ' branch.
            Dim prdno As String = Left(dt.Rows(0).Item("Product"), CODE_LENGTH)
            Dim combname As String = dt.Rows(0).Item("comb_name")
            Dim totalBarcodeQty As Integer = 0
            Dim isFound As Boolean = False
            Dim cellvalue As Double
            Dim size_code As String = ""
            Dim i As Long
            ' Works as a control break. Rows are added into the open group until the product
            ' prefix or the combination changes. The finished group is then inserted and a new one
            ' starts. For example, A-Red-S 2, A-Red-M 3, A-Blue-S 1 inserts A-Red with QtyTotal 5
            ' when the Blue row is reached, and Blue is written after the loop.
            For i = 0 To dt.Rows.Count - 1
                isFound = False
                If Left(dt.Rows(i).Item("Product"), CODE_LENGTH) = prdno And (dt.Rows(i).Item("comb_name") = combname) Then

                    prdno = Left(dt.Rows(i).Item("Product"), CODE_LENGTH)
                    combname = dt.Rows(i).Item("comb_name")
                    ' The price is overwritten on every row of the group. The inserted Article_BP
                    ' is therefore the price of the group's last row.
                    cellvalue = IIf(IsDBNull(dt.Rows(i).Item("Gross_Unit_Price")), 0, dt.Rows(i).Item("Gross_Unit_Price"))

                    For intcount = 0 To 14
                        ' size_code is only replaced when the row's code is at least three
                        ' characters long. Otherwise the code from an earlier row is kept for the
                        ' match.
                        If Len(dt.Rows(i).Item("size_code")) >= 3 Then
                            size_code = dt.Rows(i).Item("size_code")
                        End If
                        ' The slot is found by the code's position in allSizes, so the quantity
                        ' lands in the S column whose name holds that code.
                        If Trim(allSizes(intcount)) = size_code Then
                            cntSizes(intcount) = dt.Rows(i).Item("transfer_quantity")
                            Exit For
                        End If
                    Next
                    ' Val turns the quantity into a number for the running total written as
                    ' QtyTotal.
                    totalBarcodeQty = totalBarcodeQty + Val(dt.Rows(i).Item("transfer_quantity"))
                Else
                    ' Row i has already broken the group, so row i - 1 is the last row of the
                    ' finished group. That row supplies the invoice, dates, product and PO values
                    ' for the insert.
                    prdno = Left(dt.Rows(i - 1).Item("Product"), CODE_LENGTH)
                    combname = dt.Rows(i - 1).Item("comb_name")

                    ' Supplier and comment text has its single quotes doubled before being placed
                    ' inside quoted literals. Article_Code uses an N prefix for Unicode. GRN_Batch
                    ' gets objSI.batch_no without quotes. IsShowPrice receives intShowPrice into a
                    ' bit column, where SQL Server turns any nonzero value into 1.
                    sqlquery = "INSERT INTO tblTempPurchase              (grn_Number, PO_date, grn_date,Supplier_Code, Supplier_Name, Supplier_NTN, Contact_Person, Supplier_address,Contact_No, Article_Code, " & _
                               "             Color_Name,  Article_BP, s1_Name, S1, S2_Name, S2, S3_Name, S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name, " & _
                               "            S8, S9_Name, S9, S10_Name, S10, S11_Name, S11, S12_Name, S12, S13_Name, S13, S14_Name, S14, S15_Name ,S15 , QtyTotal,Supplier_Article,Product_Retail_Price,IsShowPrice,po_ref_no,Pos_code,Po_No,GRN_Comment,GRN_Batch, Product_Discount, Product_Sales_Tax) " & _
                               "VALUES     ('" & dt.Rows(i - 1).Item("invoice_no") & "','" & dt.Rows(i - 1).Item("po_date") & "','" & dt.Rows(i - 1).Item("transaction_date") & "' " & _
                               " ,'" & posCode.Replace("'", "''") & "' , '" & posName.Replace("'", "''") & "', '" & NTN.Replace("'", "''") & "', '" & Contact_Person.Replace("'", "''") & "', '" & Supplier_city.Replace("'", "''") & "','" & Supplier_Contact_No.Replace("'", "''") & "'" & _
                               " ,N'" & IIf(IsDBNull(dt.Rows(i - 1).Item("product_name")), "", dt.Rows(i - 1).Item("product_name").Replace("'", "''")) & "','" & combname & "'," & cellvalue & ",'" & allSizes(0) & "'," & cntSizes(0) & ",'" & allSizes(1) & "'," & cntSizes(1) & ",'" & allSizes(2) & "'" & _
                               " ," & cntSizes(2) & ",'" & allSizes(3) & "'," & cntSizes(3) & "," & " '" & allSizes(4) & "'," & cntSizes(4) & ",'" & allSizes(5) & "'," & cntSizes(5) & ",'" & allSizes(6) & "'," & cntSizes(6) & ",'" & allSizes(7) & "'," & cntSizes(7) & ",'" & allSizes(8) & "'," & cntSizes(8) & "," & " '" & allSizes(9) & "'," & cntSizes(9) & ",'" & allSizes(10) & "'," & cntSizes(10) & ",'" & allSizes(11) & "'," & cntSizes(11) & ",'" & allSizes(12) & "'," & cntSizes(12) & ",'" & allSizes(13) & "'," & cntSizes(13) & "," & " '" & allSizes(14) & "'," & cntSizes(14) & "," & totalBarcodeQty & " , '" & dt.Rows(i - 1).Item("other_code") & "'," & dt.Rows(i - 1).Item("ProductPrice") & "," & intShowPrice & ", '" & IIf(IsDBNull(dt.Rows(i - 1).Item("po_ref_no")), "", dt.Rows(i - 1).Item("po_ref_no")) & "',@PosCode,'" & IIf(IsDBNull(dt.Rows(i - 1).Item("po_no")), "", dt.Rows(i - 1).Item("po_no")) & "','" & objSI.GRN_Comment.Trim.Replace("'", "''") & "'," & objSI.batch_no & "," & dt.Rows(i - 1)("Discount") & ", " & dt.Rows(i - 1)("SalesTax") & " )"

                    ' Runs on the same transaction, so the inserts only take effect together with
                    ' the earlier delete at the commit.
                    SQLHelper.ExecuteNonQuery(sqltrans, CommandType.Text, sqlquery, New SqlParameter() {New SqlParameter("@PosCode", If(POS_code, ""))})

                    ' Row i starts the new group, using the same steps as the matching branch.
                    prdno = Left(dt.Rows(i).Item("Product"), CODE_LENGTH)
                    combname = dt.Rows(i).Item("comb_name")
                    cellvalue = IIf(IsDBNull(dt.Rows(i).Item("Gross_Unit_Price")), 0, dt.Rows(i).Item("Gross_Unit_Price"))

                    ' The totals are reset before row i is counted, so nothing carries over from
                    ' the group just written.
                    totalBarcodeQty = 0
                    For intcount = 0 To 14
                        cntSizes(intcount) = 0
                    Next
                    For intcount = 0 To 14
                        If Len(dt.Rows(i).Item("size_code")) >= 3 Then
                            size_code = dt.Rows(i).Item("size_code")
                        End If
                        If Trim(allSizes(intcount)) = size_code Then
                            cntSizes(intcount) = dt.Rows(i).Item("transfer_quantity")
                            Exit For
                        End If
                    Next
                    totalBarcodeQty = totalBarcodeQty + Val(dt.Rows(i).Item("transfer_quantity"))


                End If
            Next

            ' isFound stays False through the loop, so this block always runs and writes the last
            ' open group. After the For loop, i equals dt.Rows.Count, so i - 1 is the final row;
            ' with 3 rows, i is 3 and row 2 is used.
            If Not isFound Then
                sqlquery = "INSERT INTO tblTempPurchase              (grn_Number, PO_date, grn_date,Supplier_Code, Supplier_Name, Supplier_NTN, Contact_Person, Supplier_address,Contact_No, Article_Code, " & _
                               "             Color_Name,  Article_BP, s1_Name, S1, S2_Name, S2, S3_Name, S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name, " & _
                               "            S8, S9_Name, S9, S10_Name, S10, S11_Name, S11, S12_Name, S12, S13_Name, S13, S14_Name, S14, S15_Name ,S15 , QtyTotal,Supplier_Article,Product_Retail_Price,IsShowPrice,po_ref_no,Pos_code,Po_No,GRN_Comment,GRN_Batch, Product_Discount, Product_Sales_Tax) " & _
                               "VALUES     ('" & dt.Rows(i - 1).Item("invoice_no") & "','" & dt.Rows(i - 1).Item("po_date") & "','" & dt.Rows(i - 1).Item("transaction_date") & "' " & _
                               " ,'" & posCode.Replace("'", "''") & "' , '" & posName.Replace("'", "''") & "', '" & NTN.Replace("'", "''") & "', '" & Contact_Person.Replace("'", "''") & "', '" & Supplier_city.Replace("'", "''") & "','" & Supplier_Contact_No.Replace("'", "''") & "'" & _
                               " ,N'" & IIf(IsDBNull(dt.Rows(i - 1).Item("product_name")), "", dt.Rows(i - 1).Item("product_name").Replace("'", "''")) & "','" & combname & "'," & cellvalue & ",'" & allSizes(0) & "'," & cntSizes(0) & ",'" & allSizes(1) & "'," & cntSizes(1) & ",'" & allSizes(2) & "'" & _
                               " ," & cntSizes(2) & ",'" & allSizes(3) & "'," & cntSizes(3) & "," & " '" & allSizes(4) & "'," & cntSizes(4) & ",'" & allSizes(5) & "'," & cntSizes(5) & ",'" & allSizes(6) & "'," & cntSizes(6) & ",'" & allSizes(7) & "'," & cntSizes(7) & ",'" & allSizes(8) & "'," & cntSizes(8) & "," & " '" & allSizes(9) & "'," & cntSizes(9) & ",'" & allSizes(10) & "'," & cntSizes(10) & ",'" & allSizes(11) & "'," & cntSizes(11) & ",'" & allSizes(12) & "'," & cntSizes(12) & ",'" & allSizes(13) & "'," & cntSizes(13) & "," & " '" & allSizes(14) & "'," & cntSizes(14) & "," & totalBarcodeQty & " , '" & dt.Rows(i - 1).Item("other_code") & "'," & dt.Rows(i - 1).Item("ProductPrice") & "," & intShowPrice & ", '" & IIf(IsDBNull(dt.Rows(i - 1).Item("po_ref_no")), "", dt.Rows(i - 1).Item("po_ref_no")) & "',@PosCode,'" & IIf(IsDBNull(dt.Rows(i - 1).Item("po_no")), "", dt.Rows(i - 1).Item("po_no")) & "','" & objSI.GRN_Comment.Trim.Replace("'", "''") & "'," & objSI.batch_no & "," & dt.Rows(i - 1)("Discount") & ", " & dt.Rows(i - 1)("SalesTax") & " )"
                SQLHelper.ExecuteNonQuery(sqltrans, CommandType.Text, sqlquery, New SqlParameter() {New SqlParameter("@PosCode", If(POS_code, ""))})
            End If

            ' Commits the table creation, the delete and all inserts as one unit.
            sqltrans.Commit()

        Catch ex As Exception
            ' Any failure in a read or a write undoes the whole rebuild before the exception is
            ' passed to the caller.
            sqltrans.Rollback()
            Throw ex
        Finally
            ' Runs on every exit path, including the early Exit Sub returns, which never reach the
            ' commit.
            cn.Close()
        End Try

    End Sub
#End Region

End Class
