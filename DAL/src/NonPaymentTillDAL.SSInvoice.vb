' Builds the rows of one sale's invoice in tblTempInvoice and then stores the invoice report's
' parameters in the application-wide hashtable. GenerateSSInvoice first reads the sale's distinct
' size codes into up to nine named size slots, makes sure tblTempInvoice exists and clears it,
' then reads every line item of the sale ordered by article and colour. Adjacent rows with the
' same article code and colour are folded into one invoice row, with quantities spread over the
' size slots and discounts summed, and each finished group is inserted. The delete and the inserts
' are handed the transaction opened at the start and are committed together; a failure inside the
' inner block rolls them back and is rethrown, and the connection is closed on every exit.
Imports Utility
Imports Model
Imports System.Data.SqlClient

Partial Public Class NonPaymentTillDAL
    ''' <summary>
    ''' Takes the shop and sale that identify the invoice, plus print and export rights that are
    ''' passed on to the report unchanged. It returns nothing: its results are the rows left in
    ''' tblTempInvoice and the parameters stored in Utility.Utility.gObjMyAppHashTable.
    ''' </summary>
    Public Sub GenerateSSInvoice(ByVal intShopId As Int32, ByVal intSaleIdForInvoiceNo As Integer, ByVal blnCanPrint As Boolean, ByVal blnCanExport As Boolean)
        Dim objSelect As SqlDataAdapter
        ' This connection only carries the transaction; every SELECT below is given the connection
        ' string, so each SqlDataAdapter opens its own connection and reads outside myTrans.
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim myTrans As SqlTransaction
        myTrans = con.BeginTransaction
        Try
            Dim strQ As String
            Dim intRtnValue As Int16 = 0
            Dim j As Int32
            Dim strPreviouscode As String
            Dim strPreviousColor As String
            ' TotalInvoices is the row index of the main loop; being a Long it is cast to Integer
            ' to index dt.Rows, and once the loop completes it equals the row count.
            Dim TotalInvoices As Long
            Dim ht As Hashtable
            Dim dtSize As DataTable
            Dim intCounter As Integer
            Dim arrSizes() As String
            Dim arrSizesQty() As Double
            Dim dt As DataTable
            Dim strSaleId As String
            Dim curPrice As Double
            Dim dblRate As Double
            Dim dblDisc As Double
            ' intSize receives the query's Discount column (tblDefMemberTypes.discount_percentage)
            ' from the group's latest row and is written to the invoice's Discount column.
            Dim intSize As Double
            ' These running totals start at zero as Double locals, are reset after each insert,
            ' and so hold the sums of the current article and colour group only.
            Dim dblMemberDist As Double, dblMarkdonwn As Double, AdjDiscount As Double
            Dim dtSaleDate As String
            Dim intItmQty As Double
            Dim strProductDesc As String, strCustomerName As String, strCustomerAddress As String, strCustomerNo As String
            Dim strArticleCode As String
            Dim blnIsInserted As Boolean = False

            Try
                ' Slots 0 to 8 correspond to the S1 to S9 columns of tblTempInvoice; arrSizes
                ' holds each slot's size code and arrSizesQty the quantity summed into it for the
                ' current group.
                ReDim arrSizes(9)
                ReDim arrSizesQty(9)
                dtSize = New DataTable

                ' Blank names and zero quantities are what unused slots write, since a sale with
                ' fewer than nine sizes fills only the first slots.
                For intCounter = 0 To 8
                    arrSizes(intCounter) = ""
                    arrSizesQty(intCounter) = 0
                Next

                ' Collects the distinct size codes of the sale's line items in ascending
                ' field_code order, so slot names follow that order; if three codes come back they
                ' fill slots 0, 1 and 2, and S4 to S9 stay blank on every invoice row of the sale.
                strQ = "SELECT DISTINCT tblDefSizes.field_code " & _
                         " FROM         tblSalesLineItemsNPTill INNER JOIN " & _
                          "                      tblProductItem ON tblSalesLineItemsNPTill.Product_Item_Id = tblProductItem.Product_Item_ID INNER JOIN" & _
                          "    tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
                         " WHERE     (tblSalesLineItemsNPTill.sale_id = " & Val(intSaleIdForInvoiceNo) & " ) and (tblSalesLineItemsNPTill.shop_id = " & intShopId & " )" & _
                         " ORDER BY tblDefSizes.field_code"
                objSelect = New SqlDataAdapter(strQ, SQLHelper.CON_STR)
                objSelect.Fill(dtSize)

                If dtSize.Rows.Count > 0 Then
                    ' There are only nine size columns. With more than nine distinct sizes the
                    ' method raises an error before writing anything, myTrans is rolled back and
                    ' the Finally block still closes the connection.
                    If dtSize.Rows.Count > 9 Then
                        Throw New Exception("The sale has more than nine distinct sizes, which the invoice cannot show.")
                    Else
                        For intCounter = 0 To dtSize.Rows.Count - 1
                            ' Slot i takes the i-th code of the ordered list; all invoice rows of
                            ' the sale share these slot names, whatever sizes their own group
                            ' contains.
                            arrSizes(intCounter) = CType(dtSize.Rows(intCounter).Item(0), String)
                        Next
                    End If
                End If

                'Create temp table to save sale record for invoice
                'check if available otherwise create table
                Dim dtCheckTable As New DataTable
                ' Looks up tblTempInvoice as a user table in dbo.sysobjects; an empty result means
                ' the table must be created before it can be filled.
                strQ = "select * from dbo.sysobjects where id = object_id(N'[dbo].[tblTempInvoice]') and OBJECTPROPERTY(id, N'IsUserTable') = 1 "
                objSelect = New SqlDataAdapter(strQ, SQLHelper.CON_STR)
                objSelect.Fill(dtCheckTable)

                If dtCheckTable.Rows.Count = 0 Then
                    ' The column list matches the INSERT statements below except SaleTax, which
                    ' none of them sets, so it stays NULL on every row.
                    strQ = "    CREATE TABLE [dbo].[tblTempInvoice] ("
                    strQ += "    [Invoice_Number] [decimal](18, 0) NULL ,"
                    strQ += "    [Invoice_date] [datetime] NULL ,"
                    strQ += "     [Party_Code] [nvarchar] (50) NULL ,"
                    strQ += "    [Party_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [Party_address] [nvarchar] (50) NULL ,"
                    strQ += "    [Other_Code] [nvarchar] (50) NULL ,"
                    strQ += "     [Article] [nvarchar] (50) NULL ,"
                    strQ += "     [Color_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [s1_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [S1] [numeric](12, 4) NULL ,"
                    strQ += "     [S2_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [S2] [numeric](12, 4) NULL ,"
                    strQ += "     [S3_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [S3] [numeric](12, 4) NULL ,"
                    strQ += "     [S4_Name] [nvarchar] (50) ,"
                    strQ += "     [S4] [numeric](12, 4) NULL ,"
                    strQ += "     [S5_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [S5] [numeric](12, 4) NULL ,"
                    strQ += "     [S6_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [S6] [numeric](12, 4) NULL ,"
                    strQ += "      [S7_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [S7] [numeric](12, 4) NULL ,"
                    strQ += "     [S8_Name] [nvarchar] (50) NULL ,"
                    strQ += "      [S8] [numeric](12, 4) NULL ,"
                    strQ += "      [S9_Name] [nvarchar] (50) NULL ,"
                    strQ += "     [S9] [numeric](12, 4) NULL ,"
                    strQ += "     [QtyTotal] [numeric](12, 4) NULL ,"
                    strQ += "    [Rate] [numeric](18, 2) NULL ,"
                    strQ += "    [Price] [numeric](18, 2) NULL ,"
                    strQ += "    [Discount_Amount] [numeric](18, 3) NULL ,"
                    strQ += "    [Discount] [numeric](18, 3) NULL ,"
                    strQ += "     [Prod_Discount_Amount] [numeric](18, 3) NULL ,"
                    strQ += "    [Mrk_Discount_Amount] [numeric](18, 3) NULL ,"
                    strQ += "     [Adj_Discount_Amount] [numeric](18, 3) NULL ,"
                    strQ += "    [SaleTax] [numeric](18, 3) NULL ,"
                    strQ += "    [Company] [nvarchar] (50) NULL ,"
                    strQ += "    [Company_address] [nvarchar] (250) NULL ,"
                    strQ += "     [Invoice_caption] [nvarchar] (50) NULL ,"
                    strQ += "     [Commnet] [nvarchar] (250) NULL ,"
                    strQ += "    ) ON [PRIMARY]"

                    ' CREATE TABLE is given the connection string rather than myTrans, so a table
                    ' created here stays in place even if the rest of the method is rolled back.
                    intRtnValue = Convert.ToInt16(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strQ, Nothing))
                Else
                    'clear table for sale record
                    strQ = "DELETE FROM tblTempInvoice"
                    ' Because the delete is handed myTrans like the inserts, the committed table
                    ' holds only this sale's rows, and a rollback leaves the previous invoice's
                    ' rows in place.
                    intRtnValue = Convert.ToInt16(SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strQ, Nothing, 0))
                End If

                ' Returns one row per line item of the sale. Product and member discount amounts
                ' are per-unit values multiplied by qty here, while the adjustment and markdown
                ' discounts are taken as stored on the line, so the loop simply adds all four
                ' across a group.
                strQ = " SELECT     CONVERT(varchar, tblSalesNPTill.sale_id) AS ID, tblSalesNPTill.sale_date AS SalesDate, tblDefProducts.Other_Code, "
                strQ += "                       '[  ' + tblDefProducts.Product_number + '  ] ' + tblDefProducts.item_name AS Product,tblDefProducts.Product_number as Code , tblDefSizes.field_code AS Sizes,"
                strQ += "                       tblDefCombinitions.field_name AS Color, tblSalesLineItemsNPTill.Unit_price AS Price, tblSalesLineItemsNPTill.avg_Cost AS Rate,"
                strQ += "                        tblSalesLineItemsNPTill.qty AS Qty, tblSalesLineItemsNPTill.product_discount_amount * tblSalesLineItemsNPTill.qty AS product_discount_amount,"
                strQ += "                        tblSalesLineItemsNPTill.mem_discount_amount * tblSalesLineItemsNPTill.qty AS MemberDist,"
                strQ += "                        tblSalesLineItemsNPTill.product_adj_Discount  AS Adjdst,"
                ' CustomerNo joins the member number padded to six digits, the member type's
                ' percentage code and the card duplicate number padded to two digits; member 42,
                ' code 5 and duplicate 1 give 000042-5-01.
                strQ += "                        tblSalesLineItemsNPTill.product_mkt_Discount  AS mrkDist, RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6)"
                strQ += "                        + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2)"
                strQ += "                        AS CustomerNo, tblMemberInfo.member_name AS Customer, tblMemberInfo.Cust_Address AS CustAddress, "
                ' MOP is Cash Sales when the sale has neither a credit card id nor the credit-sale
                ' flag, Credit Cards when it has a card but no flag, and Credit Sales whenever the
                ' flag is non-zero, with NULLs read as 0.
                strQ += "                        tblDefShopEmployees.field_name AS SalePerson, (CASE WHEN (isnull(tblSalesNPTill.credit_card_id, 0)  = 0 and  isnull(tblSalesNPTill.isCreditSale, 0)   = 0) THEN 'Cash Sales' ELSE (CASE WHEN isnull(tblSalesNPTill.isCreditSale, 0)   = 0  THEN 'Credit Cards' ELSE 'Credit Sales' END) END)"
                strQ += "                        AS MOP, tblDefShops.STN_no AS STN, tblDefShops.NTN_no AS NTN, tblSalesNPTill.adjustment_comments AS Comments,"
                strQ += "                        tblDefProducts.Technical_details AS Technicaldetails,"
                ' Caption, company name, company address and footers come from
                ' tblRCMSConfiguration by name and are the same on every row, which is why the
                ' inserts may read them from whichever row is at hand.
                strQ += "                            (SELECT     tblRCMSConfiguration.config_value"
                strQ += "                              From tblRCMSConfiguration"
                strQ += "                              WHERE      tblRCMSConfiguration.config_name = 'Invoice_Caption') AS Invoice_Caption,"
                strQ += "                            (SELECT     tblRCMSConfiguration.config_value"
                strQ += "                              From tblRCMSConfiguration"
                strQ += "                              WHERE      tblRCMSConfiguration.config_name = 'Invoice_Company_Name') AS Invoice_Company_Name,"
                strQ += "                            (SELECT     tblRCMSConfiguration.config_value"
                strQ += "                              From tblRCMSConfiguration"
                strQ += "                              WHERE      tblRCMSConfiguration.config_name = 'Company_Address') AS Invoice_Company_Address,"
                strQ += "                            (SELECT     tblRCMSConfiguration.config_value"
                strQ += "                              From tblRCMSConfiguration"
                strQ += "                              WHERE      tblRCMSConfiguration.config_name = 'Invoice_Footer_1') AS Footer_1,"
                strQ += "                            (SELECT     tblRCMSConfiguration.config_value"
                strQ += "                              From tblRCMSConfiguration"
                strQ += "                              WHERE      tblRCMSConfiguration.config_name = 'Invoice_Footer_2') AS Footer_2, tblSalesNPTill.cust_cash AS Cash, tblSalesNPTill.cust_bal AS Bal,tblDefMemberTypes.discount_percentage as  Discount"
                strQ += "      FROM         tblMemberInfo INNER JOIN"
                ' The member tables are joined by RIGHT OUTER JOIN and the employee by LEFT OUTER
                ' JOIN, so a sale with no member or no employee still returns its line items, with
                ' NULL in the customer or salesperson columns.
                strQ += "                        tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id RIGHT OUTER JOIN"
                strQ += "                        tblSalesNPTill INNER JOIN"
                strQ += "                        tblSalesLineItemsNPTill ON tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id INNER JOIN"
                strQ += "                        tblDefCombinitions INNER JOIN"
                strQ += "                        tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID INNER JOIN"
                strQ += "                        tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id ON"
                strQ += "                        tblSalesLineItemsNPTill.Product_Item_ID = tblProductItem.Product_Item_ID "
                strQ += "                         INNER JOIN"
                strQ += "                        tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN"
                strQ += "                        tblDefShops ON tblSalesNPTill.shop_id = tblDefShops.shop_id ON tblMemberInfo.member_id = tblSalesNPTill.member_id LEFT OUTER JOIN"
                strQ += "                         tblDefShopEmployees ON tblSalesNPTill.employee_id = tblDefShopEmployees.shop_employee_id"
                ' The sale is matched as text: sale_id converted to varchar must equal the decimal
                ' string of intSaleIdForInvoiceNo.
                strQ &= "    WHERE     (tblDefShops.shop_id = " & intShopId & ") AND (CONVERT(varchar, tblSalesNPTill.sale_id) = '" & intSaleIdForInvoiceNo & "')"
                ' This order is also the order in which the invoice rows get inserted.
                strQ &= "    ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_name"


                dt = New DataTable
                objSelect = New SqlDataAdapter(strQ, SQLHelper.CON_STR)
                objSelect.Fill(dt)

                ' Seeding the previous code and colour from the first row makes that row join the
                ' first group instead of triggering an insert; a sale with no line items makes
                ' this indexing throw, and the handler below rolls the transaction back.
                strPreviouscode = CStr(dt.Rows(0)("Code"))
                strPreviousColor = CStr(dt.Rows(0)("Color"))

                j = 0
                intItmQty = 0
                ' Each pass either adds the row to the open group or, on a change of code or
                ' colour, writes the open group and starts a new one from this row.
                For TotalInvoices = 0 To dt.Rows.Count - 1
                    ' Reset on every row, so after the loop the flag tells only whether the final
                    ' row started a group that was written at once.
                    blnIsInserted = False

                    ' Rows are merged only while Code and Color equal those of the row before, so
                    ' a group is a run of adjacent rows. The query orders by Code and Color, so
                    ' each article and colour forms a single run.
                    If dt.Rows(CType(TotalInvoices, Integer))("Code") = strPreviouscode And _
                       dt.Rows(CType(TotalInvoices, Integer))("Color") = strPreviousColor Then

                        strPreviouscode = dt.Rows(CType(TotalInvoices, Integer))("Code")
                        strPreviousColor = dt.Rows(CType(TotalInvoices, Integer))("Color")
                        ' Sale id, date and customer fields come from the sale, not the line, so
                        ' rewriting them from every row of the group leaves the same values.
                        strSaleId = CStr(dt.Rows(CType(TotalInvoices, Integer))("ID"))
                        dtSaleDate = CStr(dt.Rows(CType(TotalInvoices, Integer))("SalesDate"))
                        ' ToString turns a NULL customer field into an empty string, the same
                        ' result the IIf checks give in the other branch.
                        strCustomerName = dt.Rows(CType(TotalInvoices, Integer))("Customer").ToString
                        strCustomerAddress = dt.Rows(CType(TotalInvoices, Integer))("CustAddress").ToString
                        strCustomerNo = dt.Rows(CType(TotalInvoices, Integer))("CustomerNo").ToString
                        For intCounter = 0 To 8
                            Dim strTemp As String
                            ' The size code is matched as stored, like the slot names, which
                            ' come from the same column. A code that matches no slot still
                            ' counts in QtyTotal but in no S column.
                            strTemp = dt.Rows(CType(TotalInvoices, Integer))("Sizes")
                            If Trim(arrSizes(intCounter)) = strTemp Then
                                ' Adds the row's quantity to the matching slot, so two line items
                                ' of the same size in one group, say 2 and 1, show as 3 in that S
                                ' column.
                                arrSizesQty(intCounter) = arrSizesQty(intCounter) + dt.Rows(CType(TotalInvoices, Integer))("Qty")
                                Exit For
                            End If
                        Next
                        ' QtyTotal counts every row's quantity, whether or not its size matched a
                        ' slot.
                        intItmQty = intItmQty + Val(dt.Rows(CType(TotalInvoices, Integer))("Qty"))
                        dblDisc = dblDisc + Val(dt.Rows(CType(TotalInvoices, Integer))("product_discount_amount"))
                        dblMemberDist = dblMemberDist + Val(dt.Rows(CType(TotalInvoices, Integer))("MemberDist"))
                        dblMarkdonwn = dblMarkdonwn + Val(dt.Rows(CType(TotalInvoices, Integer))("MrkDist"))
                        AdjDiscount = AdjDiscount + Val(dt.Rows(CType(TotalInvoices, Integer))("AdjDst"))

                        strArticleCode = dt.Rows(CType(TotalInvoices, Integer))("Other_Code").ToString
                        strProductDesc = dt.Rows(CType(TotalInvoices, Integer))("Product").ToString
                        ' Price, Rate, article code, description and discount percentage are
                        ' overwritten by each row, so the inserted row carries the values of the
                        ' group's last line item.
                        curPrice = dt.Rows(CType(TotalInvoices, Integer))("Price")
                        dblRate = Val(dt.Rows(CType(TotalInvoices, Integer))("Rate"))
                        intSize = Val(dt.Rows(CType(TotalInvoices, Integer))("Discount").ToString)
                    Else

                        ' Reaching here means this row's code or colour differs from the open
                        ' group's, so the group built from earlier rows is written first; all
                        ' values except the company, address, caption and comment fields still
                        ' belong to that group.
                        strQ = " INSERT INTO tblTempInvoice  " & _
                               "  (Invoice_Number, Invoice_date, Party_Code, Party_Name, Party_address, Other_Code, Article, Color_Name, s1_Name, S1, S2_Name, S2, S3_Name," & _
                               "   S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name, S8, S9_Name, S9, QtyTotal, Rate, Price, Discount_Amount, Discount," & _
                               "   Prod_Discount_Amount, Mrk_Discount_Amount, Adj_Discount_Amount, Company, Company_address, Invoice_caption, Commnet)"

                        ' Values line up with the column list: Discount_Amount gets the member
                        ' discount total, Discount the percentage in intSize, Prod_Discount_Amount
                        ' the product discount total, and Mrk_ and Adj_Discount_Amount the other
                        ' two sums. Text fields double their single quotes to fit in the literals;
                        ' the sale date goes in as text, so its format has to be one SQL Server
                        ' can parse.
                        strQ += "          VALUES     ('" & strSaleId & "','" & dtSaleDate & "'  ,'" & strCustomerNo & "' ,N'" & strCustomerName.Replace("'", "''") & "',N'" & strCustomerAddress.Replace("'", "''") & "','" & strArticleCode.Replace("'", "''") & "' , " & _
                                "   N'" & strProductDesc.Replace("'", "''") & "','" & strPreviousColor.Replace("'", "''") & "'," & _
                                "  '" & arrSizes(0) & "'," & arrSizesQty(0) & ",'" & arrSizes(1) & "'," & arrSizesQty(1) & ",'" & arrSizes(2) & "'," & arrSizesQty(2) & ",'" & arrSizes(3) & "'," & arrSizesQty(3) & "," & _
                                " '" & arrSizes(4) & "'," & arrSizesQty(4) & ",'" & arrSizes(5) & "'," & arrSizesQty(5) & ",'" & arrSizes(6) & "'," & arrSizesQty(6) & ",'" & arrSizes(7) & "'," & arrSizesQty(7) & ",'" & arrSizes(8) & "'," & arrSizesQty(8) & "," & _
                                " " & intItmQty & " ," & dblRate & "," & curPrice & "," & dblMemberDist & "," & intSize & "," & dblDisc & "," & dblMarkdonwn & "," & AdjDiscount & ",'" & dt.Rows(CType(TotalInvoices, Integer))("Invoice_Company_Name").ToString.Replace("'", "''") & "' ,'" & dt.Rows(CType(TotalInvoices, Integer))("Invoice_Company_Address").ToString.Replace("'", "''") & "','" & dt.Rows(CType(TotalInvoices, Integer))("Invoice_Caption").ToString.Replace("'", "''") & "','" & dt.Rows(CType(TotalInvoices, Integer))("Comments").ToString.Replace("'", "''") & "' )"
                        ' Set just before the insert; with the reset at the top of the loop it
                        ' marks that this row triggered a write.
                        blnIsInserted = True
                        intRtnValue = Convert.ToInt16(SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strQ, Nothing, 0))

                        ' Quantities and discounts restart at zero for the new group.
                        intItmQty = 0
                        dblDisc = 0
                        dblMemberDist = 0
                        dblMarkdonwn = 0
                        AdjDiscount = 0
                        For intCounter = 0 To 8
                            arrSizesQty(intCounter) = 0
                        Next

                        ' The current row now opens the new group, loaded field by field as the
                        ' merging branch loads a row.
                        strPreviouscode = dt.Rows(CType(TotalInvoices, Integer))("Code")
                        strPreviousColor = dt.Rows(CType(TotalInvoices, Integer))("Color")
                        strSaleId = dt.Rows(CType(TotalInvoices, Integer))("ID")
                        dtSaleDate = CDate(dt.Rows(CType(TotalInvoices, Integer))("SalesDate"))
                        ' A sale without a member yields NULL here; it becomes an empty string so
                        ' the Replace calls in the INSERT have a string to work on.
                        strCustomerName = IIf(IsDBNull(dt.Rows(TotalInvoices).Item("Customer")) = True, "", dt.Rows(TotalInvoices).Item("Customer"))
                        strCustomerAddress = IIf(IsDBNull(dt.Rows(TotalInvoices).Item("CustAddress")) = True, "", dt.Rows(TotalInvoices).Item("CustAddress"))
                        strCustomerNo = IIf(IsDBNull(dt.Rows(TotalInvoices).Item("CustomerNo")) = True, "", dt.Rows(TotalInvoices).Item("CustomerNo"))
                        For intCounter = 0 To 8
                            Dim strTemp As String
                            strTemp = dt.Rows(CType(TotalInvoices, Integer))("Sizes")

                            If Trim(arrSizes(intCounter)) = strTemp Then
                                ' Assignment instead of addition is enough because all slots were
                                ' zeroed just above and this is the group's first row.
                                arrSizesQty(intCounter) = dt.Rows(CType(TotalInvoices, Integer))("Qty")
                                Exit For
                            End If
                        Next

                        intItmQty = intItmQty + Val(dt.Rows(CType(TotalInvoices, Integer))("Qty"))
                        dblDisc = dblDisc + Val(dt.Rows(CType(TotalInvoices, Integer))("product_discount_amount"))
                        dblMemberDist = dblMemberDist + Val(dt.Rows(CType(TotalInvoices, Integer))("MemberDist"))
                        dblMarkdonwn = dblMarkdonwn + Val(dt.Rows(CType(TotalInvoices, Integer))("MrkDist"))
                        AdjDiscount = AdjDiscount + Val(dt.Rows(CType(TotalInvoices, Integer))("AdjDst"))

                        strArticleCode = IIf(IsDBNull(dt.Rows(TotalInvoices).Item("Other_Code")) = True, "", dt.Rows(TotalInvoices).Item("Other_Code"))
                        strProductDesc = IIf(IsDBNull(dt.Rows(TotalInvoices).Item("Product")) = True, "", dt.Rows(TotalInvoices).Item("Product"))
                        curPrice = dt.Rows(CType(TotalInvoices, Integer))("Price")
                        dblRate = CDbl(dt.Rows(CType(TotalInvoices, Integer))("Rate"))
                        intSize = Val(dt.Rows(CType(TotalInvoices, Integer))("Discount").ToString)
                        j = j + 1

                        ' When the row that opened a group is also the last row, no later row will
                        ' trigger its write, so that one-row group is inserted here; this is the
                        ' case that leaves blnIsInserted True after the loop.
                        If TotalInvoices = dt.Rows.Count - 1 Then
                            strQ = " INSERT INTO tblTempInvoice  " & _
                                   "  (Invoice_Number, Invoice_date, Party_Code, Party_Name, Party_address, Other_Code, Article, Color_Name, s1_Name, S1, S2_Name, S2, S3_Name," & _
                                   "   S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name, S8, S9_Name, S9, QtyTotal, Rate, Price, Discount_Amount, Discount," & _
                                   "   Prod_Discount_Amount, Mrk_Discount_Amount, Adj_Discount_Amount, Company, Company_address, Invoice_caption, Commnet)"

                            strQ += "          VALUES     ('" & strSaleId & "','" & dtSaleDate & "'  ,'" & strCustomerNo & "' ,N'" & strCustomerName.Replace("'", "''") & "',N'" & strCustomerAddress.Replace("'", "''") & "','" & strArticleCode.Replace("'", "''") & "' , " & _
                                    "   N'" & strProductDesc.Replace("'", "''") & "','" & strPreviousColor.Replace("'", "''") & "'," & _
                                    "  '" & arrSizes(0) & "'," & arrSizesQty(0) & ",'" & arrSizes(1) & "'," & arrSizesQty(1) & ",'" & arrSizes(2) & "'," & arrSizesQty(2) & ",'" & arrSizes(3) & "'," & arrSizesQty(3) & "," & _
                                    " '" & arrSizes(4) & "'," & arrSizesQty(4) & ",'" & arrSizes(5) & "'," & arrSizesQty(5) & ",'" & arrSizes(6) & "'," & arrSizesQty(6) & ",'" & arrSizes(7) & "'," & arrSizesQty(7) & ",'" & arrSizes(8) & "'," & arrSizesQty(8) & "," & _
                                    " " & intItmQty & " ," & dblRate & "," & curPrice & "," & dblMemberDist & "," & intSize & "," & dblDisc & "," & dblMarkdonwn & "," & AdjDiscount & ",'" & dt.Rows(CType(TotalInvoices, Integer))("Invoice_Company_Name").ToString.Replace("'", "''") & "' ,'" & dt.Rows(CType(TotalInvoices, Integer))("Invoice_Company_Address").ToString.Replace("'", "''") & "','" & dt.Rows(CType(TotalInvoices, Integer))("Invoice_Caption").ToString.Replace("'", "''") & "','" & dt.Rows(CType(TotalInvoices, Integer))("Comments").ToString.Replace("'", "''") & "' )"
                            intRtnValue = Convert.ToInt16(SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strQ, Nothing, 0))
                        End If
                    End If
                Next TotalInvoices
                ' False here means the last row was merged into an open group that no change of
                ' code or colour flushed. Rows A/Red, A/Red, B/Blue insert A/Red at the third row
                ' and B/Blue at once, leaving the flag True; rows A/Red, B/Blue, B/Blue leave the
                ' B/Blue group for this insert.
                If Not blnIsInserted Then
                    strQ = " INSERT INTO tblTempInvoice  " & _
                           "  (Invoice_Number, Invoice_date, Party_Code, Party_Name, Party_address, Other_Code, Article, Color_Name, s1_Name, S1, S2_Name, S2, S3_Name," & _
                           "   S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name, S8, S9_Name, S9, QtyTotal, Rate, Price, Discount_Amount, Discount," & _
                           "   Prod_Discount_Amount, Mrk_Discount_Amount, Adj_Discount_Amount, Company, Company_address, Invoice_caption, Commnet)"

                    ' After a completed For loop the counter is one past the last index, so
                    ' TotalInvoices - 1 addresses the final row; with three rows it ends at 3 and
                    ' row 2 supplies the sale-level fields.
                    strQ += "          VALUES     ('" & strSaleId & "','" & dtSaleDate & "'  ,'" & strCustomerNo & "' ,N'" & strCustomerName.Replace("'", "''") & "',N'" & strCustomerAddress.Replace("'", "''") & "','" & strArticleCode.Replace("'", "''") & "' , " & _
                            "   N'" & strProductDesc.Replace("'", "''") & "','" & strPreviousColor.Replace("'", "''") & "'," & _
                            "  '" & arrSizes(0) & "'," & arrSizesQty(0) & ",'" & arrSizes(1) & "'," & arrSizesQty(1) & ",'" & arrSizes(2) & "'," & arrSizesQty(2) & ",'" & arrSizes(3) & "'," & arrSizesQty(3) & "," & _
                            " '" & arrSizes(4) & "'," & arrSizesQty(4) & ",'" & arrSizes(5) & "'," & arrSizesQty(5) & ",'" & arrSizes(6) & "'," & arrSizesQty(6) & ",'" & arrSizes(7) & "'," & arrSizesQty(7) & ",'" & arrSizes(8) & "'," & arrSizesQty(8) & "," & _
                            " " & intItmQty & " ," & dblRate & "," & curPrice & "," & dblMemberDist & "," & intSize & "," & dblDisc & "," & dblMarkdonwn & "," & AdjDiscount & ",'" & dt.Rows(CType(TotalInvoices - 1, Integer))("Invoice_Company_Name").ToString.Replace("'", "''") & "' ,'" & dt.Rows(CType(TotalInvoices - 1, Integer))("Invoice_Company_Address").ToString.Replace("'", "''") & "','" & dt.Rows(CType(TotalInvoices - 1, Integer))("Invoice_Caption").ToString.Replace("'", "''") & "','" & dt.Rows(CType(TotalInvoices - 1, Integer))("Comments").ToString.Replace("'", "''") & "'   )"
                    intRtnValue = Convert.ToInt16(SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strQ, Nothing, 0))
                End If
                ' Committing only after every group is written means a failure in any insert also
                ' discards the delete and the rows written before it.
                myTrans.Commit()

                ' Holds the parameters the invoice report is opened with: the report path, the
                ' quantity rounding setting under the key blnEnablePointInQty, and the print and
                ' export rights passed in.
                ht = New Hashtable
                ht.Add("ReportPath", "\Sales Reports\rptInvoice.rpt")
                ht.Add("blnEnablePointInQty", Utility.Utility.gintQtyRound)
                ht.Add("PrintRights", blnCanPrint)
                ht.Add("ExportRights", blnCanExport)
                Try
                    ' Remove does nothing when the key is absent, and removing first keeps Add
                    ' from throwing when an earlier invoice left its parameters under the same
                    ' key.
                    Utility.Utility.gObjMyAppHashTable.Remove(Utility.Utility.EnumHashTableKeyConstants.HT_ReportParameters)
                    Utility.Utility.gObjMyAppHashTable.Add(Utility.Utility.EnumHashTableKeyConstants.HT_ReportParameters, ht)
                Catch ex As Exception
                End Try

            Catch ex As Exception
                ' Undoes the delete and any inserts made so far, then passes the exception on to
                ' the caller.
                myTrans.Rollback()
                Throw ex
            End Try
        Finally
            ' Only drops the reference to the last adapter; Fill opened and closed each adapter's
            ' own connection.
            objSelect = Nothing
            ' This runs on every exit, including the error for too many sizes.
            con.Close()
        End Try
    End Sub
End Class
