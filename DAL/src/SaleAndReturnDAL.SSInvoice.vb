' Turns one sale of one shop into rows of tblTempInvoice, one row per article code and color, with
' the sale's sizes spread over the nine S columns, and then stores the invoice report settings in
' the application hash table. GenerateSSInvoice first reads the sale's distinct sizes to fix the
' slot order. It then makes sure tblTempInvoice exists and empties it. Next it reads every line
' item sorted by article code and color, and folds runs of matching rows into one insert each. The
' delete and every insert share one transaction on conPubs, so any failure before the commit
' restores the table's previous rows, and the report settings are stored only after the commit
' succeeds.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Data.DataSet

Imports utility.Utility
Imports Model

Partial Public Class SaleAndReturnDAL

    ''' <summary>
    ''' intShopId and intSaleIdForInvoiceNo select the sale. blnCanPrint and blnCanExport are only
    ''' passed on into the report settings. Each call replaces the whole content of tblTempInvoice,
    ''' so the table holds one invoice at a time.
    ''' </summary>
    Public Sub GenerateSSInvoice(ByVal intShopId As Integer, ByVal intSaleIdForInvoiceNo As Integer, _
                               ByVal blnCanPrint As Boolean, ByVal blnCanExport As Boolean)
        Dim objAdp As SqlDataAdapter
        ' conPubs carries only the transaction. The SELECTs and the CREATE TABLE are given the
        ' connection string, so they run on their own connections outside dbTran.
        Dim conPubs As New SqlConnection(SqlHelper.CON_STR)

        ' Open and BeginTransaction run before the Try, so a failure here leaves the method
        ' without the rollback or the Close in Finally.
        conPubs.Open()
        Dim dbTran As SqlTransaction
        dbTran = conPubs.BeginTransaction
        ' These Doubles start at 0. The first group relies on that, because nothing resets them
        ' before the loop.
        Dim m_DiscountAmount, m_MemDiscountAmount, m_MrkDiscountAmount As Double
        Dim m_AdjDiscount, m_Discount, m_Price, m_Rate, m_VAT As Double
        Dim m_SaleDate As String
        Try
            If True Then
                ' An upper bound of 9 gives ten elements. Only indexes 0 to 8 are used, one for
                ' each of the columns S1 to S9.
                Dim m_AvaSizeCodeArr(9) As String
                Dim m_SizeQtyArr(9) As Double
                Dim dtSalesLineItem As New DataTable
                Dim count, m_counter As Integer
                Dim m_Sku As Long
                Dim m_strSql, m_SizeCode As String
                Dim m_Line_Disount As Boolean
                Dim m_Customer As String
                Dim m_CustAddress As String
                Dim m_CustomerNo As String
                Dim m_Item_name As String
                Dim m_Item_Code As String
                Dim m_SaleId As String
                Dim m_Color As String
                Dim m_QtyTotal As Double
                Dim m_Other_Code As String

                'delete from arrays
                For count = 0 To 8

                    ' Slots that stay "" after filling are written as empty size names with
                    ' quantity 0 in every insert.
                    m_AvaSizeCodeArr(count) = ""
                    m_SizeQtyArr(count) = 0
                Next


                'sizes for selected shop and sale
                m_strSql = "SELECT DISTINCT tblDefSizes.field_code " _
                                & " FROM         tblSalesLineItems INNER JOIN " _
                                & "                       tblProductItem ON tblSalesLineItems.Product_Item_Id = " _
                                & "tblProductItem.Product_Item_ID INNER JOIN" _
                                & "    tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id" _
                                & "  WHERE     (tblSalesLineItems.sale_id = " & Val(intSaleIdForInvoiceNo) & " ) " _
                                & "and (tblSalesLineItems.shop_id = " & intShopId & " )  " _
                                & "ORDER BY tblDefSizes.field_code"

                ' The sizes are sorted by field_code, so slot order, and with it the order of
                ' columns S1 to S9, follows the size codes and is the same for every row of this
                ' invoice.
                objAdp = New SqlDataAdapter(m_strSql, SqlHelper.CON_STR)
                objAdp.Fill(dtSalesLineItem)

                'check for maximum availabe sizes
                If dtSalesLineItem.Rows.Count > 0 Then
                    ' More than nine sizes cannot fit the nine S columns. The method then
                    ' raises an error with nothing written and no report settings stored, and
                    ' Finally still closes the connection.
                    If dtSalesLineItem.Rows.Count > 9 Then
                        Throw New Exception("The sale has more than nine distinct sizes, which the invoice cannot show.")
                    Else
                        For count = 0 To dtSalesLineItem.Rows.Count - 1

                            ' For example, a sale with sizes 38, 40 and 42 fills slots 0 to 2 in
                            ' that order and leaves slots 3 to 8 as "". With no line items, no
                            ' slot is filled.
                            m_AvaSizeCodeArr(count) = dtSalesLineItem.Rows(count).Item(0)
                        Next

                    End If
                End If

                'check for pre existance of temp invoice table
                Dim dtTemp As New DataTable
                ' Looks in sysobjects for a user table with this name. An empty result means the
                ' table has to be created.
                m_strSql = "select * from dbo.sysobjects where id = object_id(N'[dbo].[tblTempInvoice]') and OBJECTPROPERTY(id, N'IsUserTable') = 1 "

                objAdp = New SqlDataAdapter(m_strSql, SqlHelper.CON_STR)
                objAdp.Fill(dtTemp)

                If dtTemp.Rows.Count = 0 Then
                    'create table if does not exists in database
                    m_strSql = "    CREATE TABLE [dbo].[tblTempInvoice] ("
                    m_strSql = m_strSql & "    [Invoice_Number] [decimal](18, 0) NULL ,"
                    m_strSql = m_strSql & "    [Invoice_date] [datetime] NULL ,"
                    m_strSql = m_strSql & "     [Party_Code] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "    [Party_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [Party_address] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "    [Other_Code] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [Article] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [Color_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [s1_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [S1] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "     [S2_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [S2] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "     [S3_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [S3] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "     [S4_Name] [nvarchar] (50) ,"
                    m_strSql = m_strSql & "     [S4] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "     [S5_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [S5] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "     [S6_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [S6] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "      [S7_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [S7] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "     [S8_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "      [S8] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "      [S9_Name] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [S9] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "     [QtyTotal] [numeric](12, 4) NULL ,"
                    m_strSql = m_strSql & "    [Rate] [numeric](18, 2) NULL ,"
                    m_strSql = m_strSql & "    [Price] [numeric](18, 2) NULL ,"
                    m_strSql = m_strSql & "    [Discount_Amount] [numeric](18, 3) NULL ,"
                    m_strSql = m_strSql & "    [Discount] [numeric](18, 3) NULL ,"
                    m_strSql = m_strSql & "     [Prod_Discount_Amount] [numeric](18, 3) NULL ,"
                    m_strSql = m_strSql & "    [Mrk_Discount_Amount] [numeric](18, 3) NULL ,"
                    m_strSql = m_strSql & "     [Adj_Discount_Amount] [numeric](18, 3) NULL ,"
                    m_strSql = m_strSql & "    [SaleTax] [numeric](18, 3) NULL ,"
                    m_strSql = m_strSql & "    [Company] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "    [Company_address] [nvarchar] (250) NULL ,"
                    m_strSql = m_strSql & "     [Invoice_caption] [nvarchar] (50) NULL ,"
                    m_strSql = m_strSql & "     [Commnet] [nvarchar] (250) NULL ,"
                    m_strSql = m_strSql & "    [VAT] [numeric](18, 2) NULL ,"
                    m_strSql = m_strSql & "    ) ON [PRIMARY]"

                    Dim m_Flag As Int16

                    ' This runs on its own connection, not through dbTran, so the new table stays
                    ' even if the transaction later rolls back.
                    m_Flag = Convert.ToInt16(SqlHelper.ExecuteScaler(SqlHelper.CON_STR, CommandType.Text, m_strSql, Nothing))
                Else
                    'delete from temp table before storing data
                    Dim m_Flag As Int16
                    m_strSql = "DELETE FROM tblTempInvoice"
                    ' The delete runs inside dbTran, so a rollback brings back the rows of the
                    ' previous invoice.
                    m_Flag = Convert.ToInt16(SqlHelper.ExecuteNonQuery(dbTran, CommandType.Text, m_strSql, Nothing, 0))
                End If

                'Fill in the dataset
                m_strSql = " SELECT     CONVERT(varchar, tblSales.sale_id) AS ID, tblSales.sale_date AS SalesDate, tblDefProducts.Other_Code, "
                ' Product is built as "[  number  ] name" for display. Code holds only the number,
                ' and it is one half of the grouping key.
                m_strSql = m_strSql & "                       '[  ' + tblDefProducts.Product_number + '  ] ' + tblDefProducts.item_name AS Product,tblDefProducts.Product_number as Code , tblDefSizes.field_code AS Sizes,"
                m_strSql = m_strSql & "                       tblDefCombinitions.field_name AS Color,tblSalesLineItems.Unit_price AS Price, tblSalesLineItems.avg_Cost AS Rate,"
                ' Product and member discounts come back multiplied by quantity, giving a line
                ' total. The adjustment and market discounts are taken as stored, without
                ' multiplying.
                m_strSql = m_strSql & "                        tblSalesLineItems.qty AS Qty, tblSalesLineItems.product_discount_amount * tblSalesLineItems.qty AS product_discount_amount,"
                m_strSql = m_strSql & "                        tblSalesLineItems.mem_discount_amount * tblSalesLineItems.qty AS MemberDist,"
                m_strSql = m_strSql & "                        tblSalesLineItems.product_adj_Discount  AS Adjdst,"
                ' CustomerNo example: member_no 42, percentage_code 10 and card_duplicate_no 3
                ' give "000042-10-03". The member number is zero-padded to six digits and the
                ' duplicate number to two.
                m_strSql = m_strSql & "                        tblSalesLineItems.product_mkt_Discount  AS mrkDist, RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6)"
                m_strSql = m_strSql & "                        + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2)"
                m_strSql = m_strSql & "                        AS CustomerNo, tblMemberInfo.member_name AS Customer, tblMemberInfo.Cust_Address AS CustAddress, "
                ' With no card id and no credit sale flag, MOP is Cash Sales. A card id without
                ' the credit sale flag gives Credit Cards. Any credit sale gives Credit Sales,
                ' card or not. MOP is selected but never written to tblTempInvoice.
                m_strSql = m_strSql & "                        tblDefShopEmployees.field_name AS SalePerson, (CASE WHEN (isnull(tblSales.credit_card_id, 0)  = 0 and  isnull(tblSales.isCreditSale, 0)   = 0) THEN 'Cash Sales' ELSE (CASE WHEN isnull(tblSales.isCreditSale, 0)   = 0  THEN 'Credit Cards' ELSE 'Credit Sales' END) END)"
                m_strSql = m_strSql & "                        AS MOP, tblDefShops.STN_no AS STN, tblDefShops.NTN_no AS NTN, tblSales.adjustment_comments AS Comments,tblSales.vat as VAT,"
                m_strSql = m_strSql & "                        tblDefProducts.Technical_details AS Technicaldetails,"
                ' Each configuration value is a scalar subquery repeated on every row. If a
                ' config_name occurs more than once, SQL Server fails the query because the
                ' subquery returns several values. Only the caption, company name and company
                ' address are copied into the inserts.
                m_strSql = m_strSql & "                            (SELECT     tblRCMSConfiguration.config_value"
                m_strSql = m_strSql & "                              From tblRCMSConfiguration"
                m_strSql = m_strSql & "                              WHERE      tblRCMSConfiguration.config_name = 'Invoice_Caption') AS Invoice_Caption,"
                m_strSql = m_strSql & "                            (SELECT     tblRCMSConfiguration.config_value"
                m_strSql = m_strSql & "                              From tblRCMSConfiguration"
                m_strSql = m_strSql & "                              WHERE      tblRCMSConfiguration.config_name = 'Invoice_Company_Name') AS Invoice_Company_Name,"
                m_strSql = m_strSql & "                            (SELECT     tblRCMSConfiguration.config_value"
                m_strSql = m_strSql & "                              From tblRCMSConfiguration"
                m_strSql = m_strSql & "                              WHERE      tblRCMSConfiguration.config_name = 'Company_Address') AS Invoice_Company_Address,"
                m_strSql = m_strSql & "                            (SELECT     tblRCMSConfiguration.config_value"
                m_strSql = m_strSql & "                              From tblRCMSConfiguration"
                m_strSql = m_strSql & "                              WHERE      tblRCMSConfiguration.config_name = 'Invoice_Footer_1') AS Footer_1,"
                m_strSql = m_strSql & "                            (SELECT     tblRCMSConfiguration.config_value"
                m_strSql = m_strSql & "                              From tblRCMSConfiguration"
                m_strSql = m_strSql & "                              WHERE      tblRCMSConfiguration.config_name = 'Invoice_Footer_2') AS Footer_2, tblSales.cust_cash AS Cash, tblSales.cust_bal AS Bal,tblDefMemberTypes.discount_percentage as  Discount"
                m_strSql = m_strSql & "      FROM         tblMemberInfo INNER JOIN"
                ' The member tables join through a right outer join, so a sale without a member
                ' still returns its line items, with Customer, CustAddress and CustomerNo as NULL.
                ' The employee table is joined left outer, so a missing employee keeps the line
                ' items as well.
                m_strSql = m_strSql & "                        tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id RIGHT OUTER JOIN"
                m_strSql = m_strSql & "                        tblSales INNER JOIN"
                m_strSql = m_strSql & "                        tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN"
                m_strSql = m_strSql & "                        tblDefCombinitions INNER JOIN"
                m_strSql = m_strSql & "                        tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID INNER JOIN"
                m_strSql = m_strSql & "                        tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id ON"
                m_strSql = m_strSql & "                        tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID "
                m_strSql = m_strSql & "                         INNER JOIN"
                m_strSql = m_strSql & "                        tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN"
                m_strSql = m_strSql & "                        tblDefShops ON tblSales.shop_id = tblDefShops.shop_id ON tblMemberInfo.member_id = tblSales.member_id LEFT OUTER JOIN"
                m_strSql = m_strSql & "                         tblDefShopEmployees ON tblSales.employee_id = tblDefShopEmployees.shop_employee_id"
                ' sale_id is compared as text, so the integer is converted to varchar on the
                ' database side and placed in quotes here.
                m_strSql = m_strSql & "    WHERE     (tblDefShops.shop_id = " & intShopId & ") AND (CONVERT(varchar, tblSales.sale_id) = '" _
                                    & intSaleIdForInvoiceNo & "')"
                ' The loop below compares each row only with the previous one, so this ordering by
                ' Product_number and color name is what keeps each pair's rows next to each other.
                m_strSql = m_strSql & "    ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_name"

                'Checking for line discount
                dtSalesLineItem = New DataTable
                objAdp = New SqlDataAdapter(m_strSql, SqlHelper.CON_STR)
                objAdp.Fill(dtSalesLineItem)
                ' Seeding the key from the first row makes that row take the accumulate branch
                ' instead of inserting an empty group. With no line items, Rows(0) raises an
                ' error, and the Catch rolls back, leaving tblTempInvoice as it was.
                m_Item_Code = dtSalesLineItem.Rows(0).Item("Code")
                m_Color = dtSalesLineItem.Rows(0).Item("Color")
                'filling sizes ,,make sure count must never exceed then 9
                m_counter = 0
                ' The group is written when the next row's key differs. The last group is written
                ' either inside the Else branch or after the loop.
                m_QtyTotal = 0
                m_Line_Disount = False
                For m_Sku = 0 To dtSalesLineItem.Rows.Count - 1

                    ' This flag is reset at each row and set True only when a row starts a new
                    ' group. After the loop it is therefore True exactly when the last row opened
                    ' a group that was already written inside the loop.
                    m_Line_Disount = False

                    ' Rows merge only while Code and Color match the previous row. The query
                    ' orders by Code and Color, so each pair forms a single invoice row.
                    If (dtSalesLineItem.Rows(m_Sku).Item("Code") = m_Item_Code) And (dtSalesLineItem.Rows(m_Sku).Item("Color") = m_Color) Then


                        'check for duplicate qty multiplay with each dozon's qty.item_no*,,5*2.. here 2 is qty
                        'running same loop twice not possible
                        m_Item_Code = dtSalesLineItem.Rows(m_Sku).Item("Code")
                        m_Color = dtSalesLineItem.Rows(m_Sku).Item("Color")
                        ' These header values are the same on every row of the sale, so
                        ' overwriting them on each row changes nothing. ToString turns a NULL
                        ' customer into "".
                        m_SaleId = dtSalesLineItem.Rows(m_Sku).Item("ID")
                        m_SaleDate = dtSalesLineItem.Rows(m_Sku).Item("SalesDate")
                        m_Customer = dtSalesLineItem.Rows(m_Sku).Item("Customer").ToString
                        m_CustAddress = dtSalesLineItem.Rows(m_Sku).Item("CustAddress").ToString
                        m_CustomerNo = dtSalesLineItem.Rows(m_Sku).Item("CustomerNo").ToString


                        'check for matching size code
                        For m_counter = 0 To 8
                            ' The code is compared as stored, like the slot codes, which come
                            ' from the same column.
                            m_SizeCode = dtSalesLineItem.Rows(m_Sku).Item("Sizes")

                            ' A match adds this row's Qty to that slot, so two lines of the same
                            ' article, color and size with Qty 2 and 3 leave 5 in the slot. Exit
                            ' For stops at the first matching slot.
                            If Trim(m_AvaSizeCodeArr(m_counter)) = m_SizeCode Then

                                'adding qty
                                m_SizeQtyArr(m_counter) += (dtSalesLineItem.Rows(m_Sku).Item("Qty"))

                                Exit For
                            End If


                        Next
                        ' QtyTotal is the sum over all sizes of the group, so it equals the sum of
                        ' the nine slot quantities.
                        m_QtyTotal = m_QtyTotal + Val(dtSalesLineItem.Rows(m_Sku).Item("Qty"))

                        ' The discount amounts are summed over the group's rows. Other_Code, name,
                        ' price, rate, member discount percentage and VAT are overwritten on each
                        ' row, so the group keeps the values of its last row.
                        m_DiscountAmount += Val(dtSalesLineItem.Rows(m_Sku).Item("product_discount_amount"))
                        m_MemDiscountAmount += Val(dtSalesLineItem.Rows(m_Sku).Item("MemberDist"))
                        ' DataRow lookup by column name falls back to case-insensitive matching,
                        ' so "MrkDist" and "AdjDst" find the columns aliased mrkDist and Adjdst.
                        m_MrkDiscountAmount += Val(dtSalesLineItem.Rows(m_Sku).Item("MrkDist"))
                        m_AdjDiscount += Val(dtSalesLineItem.Rows(m_Sku).Item("AdjDst"))
                        m_Other_Code = dtSalesLineItem.Rows(m_Sku).Item("Other_Code").ToString
                        m_Item_name = dtSalesLineItem.Rows(m_Sku).Item("Product").ToString
                        m_Price = dtSalesLineItem.Rows(m_Sku).Item("Price")
                        m_Rate = Val(dtSalesLineItem.Rows(m_Sku).Item("Rate"))
                        m_Discount = Val(dtSalesLineItem.Rows(m_Sku).Item("Discount").ToString)
                        m_VAT = Val(dtSalesLineItem.Rows(m_Sku).Item("VAT").ToString)

                    Else

                        ' This row differs in code or color, so the group accumulated so far is
                        ' written first. The totals are then reset, and this row starts the next
                        ' group.
                        m_strSql = " INSERT INTO tblTempInvoice    (Invoice_Number, Invoice_date, Party_Code, Party_Name, Party_address, Other_Code, Article, Color_Name, s1_Name, S1, S2_Name, S2, S3_Name,"
                        m_strSql = m_strSql & "   S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name, S8, S9_Name, S9, QtyTotal, Rate, Price, Discount_Amount, Discount,"
                        m_strSql = m_strSql & "   Prod_Discount_Amount, Mrk_Discount_Amount, Adj_Discount_Amount, Company, Company_address, Invoice_caption, Commnet,VAT)"

                        ' Text values have single quotes doubled so they stay inside the SQL
                        ' literals. The N prefix marks the customer, address and article literals
                        ' as Unicode.
                        m_strSql = m_strSql & "          VALUES     ('" & m_SaleId & "','" & m_SaleDate & "'  ,'" & m_CustomerNo & "' ,N'" _
                            & m_Customer.Replace("'", "''") & "',N'" & m_CustAddress.Replace("'", "''") & "','" & m_Other_Code.Replace("'", "''") & "' , "


                        m_strSql = m_strSql & "   N'" & m_Item_name.Replace("'", "''") & "','" _
                                    & m_Color.Replace("'", "''") & "',"

                        ' Every row repeats all nine size names of the sale, with 0 where this
                        ' article and color had no quantity, so the report columns line up across
                        ' rows.
                        m_strSql = m_strSql & "  '" & m_AvaSizeCodeArr(0) & "'," & m_SizeQtyArr(0) & ",'" & m_AvaSizeCodeArr(1) & "'," & m_SizeQtyArr(1) & ",'" & _
                                               m_AvaSizeCodeArr(2) & "'," & m_SizeQtyArr(2) & ",'" & m_AvaSizeCodeArr(3) & "'," & m_SizeQtyArr(3) & ","

                        m_strSql = m_strSql & " '" & m_AvaSizeCodeArr(4) & "'," & m_SizeQtyArr(4) & ",'" & _
                                               m_AvaSizeCodeArr(5) & "'," & m_SizeQtyArr(5) & ",'" & m_AvaSizeCodeArr(6) & "'," & m_SizeQtyArr(6) & ",'" & _
                                               m_AvaSizeCodeArr(7) & "'," & m_SizeQtyArr(7) & ",'" & m_AvaSizeCodeArr(8) & "'," & m_SizeQtyArr(8) & ","

                        ' Values are matched by position. Discount_Amount receives the member
                        ' discount total, Discount receives the member type percentage, and
                        ' Prod_Discount_Amount receives the product discount total. SaleTax is not
                        ' listed and stays NULL. The company fields come from the current row,
                        ' which carries the same configuration values as the group's rows.
                        m_strSql = m_strSql & " " & m_QtyTotal & " ," & m_Rate & "," & m_Price & "," & m_MemDiscountAmount & "," & _
                            m_Discount & "," & m_DiscountAmount & "," & m_MrkDiscountAmount & "," & m_AdjDiscount & ",'" & dtSalesLineItem.Rows(m_Sku).Item("Invoice_Company_Name").ToString.Replace("'", "''") & _
                                    "' ,'" & dtSalesLineItem.Rows(m_Sku).Item("Invoice_Company_Address").ToString.Replace("'", "''") & "','" & dtSalesLineItem.Rows(m_Sku).Item("Invoice_Caption").ToString.Replace("'", "''") & "','" & dtSalesLineItem.Rows(m_Sku).Item("Comments").ToString.Replace("'", "''") & "'," & m_VAT & " )"

                        'inserting data

                        m_Line_Disount = True
                        Dim m_Flag As Int16
                        ' Debug.Print writes the statement to the debug output only in builds that
                        ' define DEBUG.
                        Debug.Print(m_strSql)
                        ' The insert runs through dbTran, so a later error in this method undoes
                        ' it together with the delete.
                        m_Flag = Convert.ToInt16(SqlHelper.ExecuteNonQuery(dbTran, CommandType.Text, m_strSql, Nothing, 0))

                        ' The running totals and slot quantities are cleared so that the new group
                        ' starts from this row alone.
                        m_QtyTotal = 0
                        m_DiscountAmount = 0
                        m_MemDiscountAmount = 0
                        m_MrkDiscountAmount = 0
                        m_AdjDiscount = 0

                        For m_counter = 0 To 8
                            m_SizeQtyArr(m_counter) = 0
                        Next

                        ' The current row becomes the key and header of the new group.
                        m_Item_Code = dtSalesLineItem.Rows(m_Sku).Item("Code")
                        m_Color = dtSalesLineItem.Rows(m_Sku).Item("Color")
                        m_SaleId = dtSalesLineItem.Rows(m_Sku).Item("ID")
                        m_SaleDate = CDate(dtSalesLineItem.Rows(m_Sku).Item("SalesDate"))
                        ' IIf evaluates both arms and then picks "" when the column is NULL, which
                        ' is the case for a sale without a member.
                        m_Customer = IIf(IsDBNull(dtSalesLineItem.Rows(m_Sku).Item("Customer")) = True, "", dtSalesLineItem.Rows(m_Sku).Item("Customer"))
                        m_CustAddress = IIf(IsDBNull(dtSalesLineItem.Rows(m_Sku).Item("CustAddress")) = True, "", dtSalesLineItem.Rows(m_Sku).Item("CustAddress"))
                        m_CustomerNo = IIf(IsDBNull(dtSalesLineItem.Rows(m_Sku).Item("CustomerNo")) = True, "", dtSalesLineItem.Rows(m_Sku).Item("CustomerNo"))

                        For m_counter = 0 To 8

                            m_SizeCode = dtSalesLineItem.Rows(m_Sku).Item("Sizes")

                            If Trim(m_AvaSizeCodeArr(m_counter)) = m_SizeCode Then

                                ' Assignment is used here because the slots were just cleared, so
                                ' the result equals adding.
                                m_SizeQtyArr(m_counter) = dtSalesLineItem.Rows(m_Sku).Item("Qty")
                                Exit For
                            End If


                        Next

                        ' From here on, the new group is seeded exactly as the accumulate branch
                        ' would seed it from this row.
                        m_QtyTotal = m_QtyTotal + Val(dtSalesLineItem.Rows(m_Sku).Item("Qty"))

                        m_DiscountAmount += Val(dtSalesLineItem.Rows(m_Sku).Item("product_discount_amount"))
                        m_MemDiscountAmount += Val(dtSalesLineItem.Rows(m_Sku).Item("MemberDist"))
                        m_MrkDiscountAmount += Val(dtSalesLineItem.Rows(m_Sku).Item("MrkDist"))
                        m_AdjDiscount += Val(dtSalesLineItem.Rows(m_Sku).Item("AdjDst"))
                        m_Other_Code = IIf(IsDBNull(dtSalesLineItem.Rows(m_Sku).Item("Other_Code")) = True, "", dtSalesLineItem.Rows(m_Sku).Item("Other_Code"))

                        m_Item_name = IIf(IsDBNull(dtSalesLineItem.Rows(m_Sku).Item("Product")) = True, "", dtSalesLineItem.Rows(m_Sku).Item("Product"))
                        m_Price = dtSalesLineItem.Rows(m_Sku).Item("Price")
                        m_Rate = dtSalesLineItem.Rows(m_Sku).Item("Rate")
                        m_Discount = Val(dtSalesLineItem.Rows(m_Sku).Item("Discount").ToString)
                        m_VAT = Val(dtSalesLineItem.Rows(m_Sku).Item("VAT").ToString)
                        m_counter = m_counter + 1

                        ' When a new group starts at the last row, no later row would trigger its
                        ' insert, so it is written here. Example: for rows A, A, B, reaching B
                        ' writes A in the Else branch and then writes B here, and the flag stays
                        ' True so nothing more is added after the loop.
                        If m_Sku = dtSalesLineItem.Rows.Count - 1 Then


                            m_strSql = " INSERT INTO tblTempInvoice    (Invoice_Number, Invoice_date, Party_Code, Party_Name, Party_address, Other_Code, Article, Color_Name, s1_Name, S1, S2_Name, S2, S3_Name,"
                            m_strSql = m_strSql & "   S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name, S8, S9_Name, S9, QtyTotal, Rate, Price, Discount_Amount, Discount,"
                            m_strSql = m_strSql & "   Prod_Discount_Amount, Mrk_Discount_Amount, Adj_Discount_Amount, Company, Company_address, Invoice_caption, Commnet,VAT)"

                            m_strSql = m_strSql & "          VALUES     ('" & m_SaleId & "','" & m_SaleDate & "'  ,'" & m_CustomerNo & "' ,N'" _
                                & m_Customer.Replace("'", "''") & "',N'" & m_CustAddress.Replace("'", "''") & "','" & m_Other_Code.Replace("'", "''") & "' , "


                            m_strSql = m_strSql & "   N'" & m_Item_name.Replace("'", "''") & "','" _
                                        & m_Color.Replace("'", "''") & "',"

                            m_strSql = m_strSql & "  '" & m_AvaSizeCodeArr(0) & "'," & m_SizeQtyArr(0) & ",'" & m_AvaSizeCodeArr(1) & "'," & m_SizeQtyArr(1) & ",'" & _
                                                   m_AvaSizeCodeArr(2) & "'," & m_SizeQtyArr(2) & ",'" & m_AvaSizeCodeArr(3) & "'," & m_SizeQtyArr(3) & ","

                            m_strSql = m_strSql & " '" & m_AvaSizeCodeArr(4) & "'," & m_SizeQtyArr(4) & ",'" & _
                                                   m_AvaSizeCodeArr(5) & "'," & m_SizeQtyArr(5) & ",'" & m_AvaSizeCodeArr(6) & "'," & m_SizeQtyArr(6) & ",'" & _
                                                   m_AvaSizeCodeArr(7) & "'," & m_SizeQtyArr(7) & ",'" & m_AvaSizeCodeArr(8) & "'," & m_SizeQtyArr(8) & ","

                            m_strSql = m_strSql & " " & m_QtyTotal & " ," & m_Rate & "," & m_Price & "," & m_MemDiscountAmount & "," & _
                            m_Discount & "," & m_DiscountAmount & "," & m_MrkDiscountAmount & "," & m_AdjDiscount & ",'" & dtSalesLineItem.Rows(m_Sku).Item("Invoice_Company_Name").ToString.Replace("'", "''") & _
                                        "' ,'" & dtSalesLineItem.Rows(m_Sku).Item("Invoice_Company_Address").ToString.Replace("'", "''") & "','" & dtSalesLineItem.Rows(m_Sku).Item("Invoice_Caption").ToString.Replace("'", "''") & "','" & dtSalesLineItem.Rows(m_Sku).Item("Comments").ToString.Replace("'", "''") & "'," & m_VAT & " )"
                            m_Flag = Convert.ToInt16(SqlHelper.ExecuteNonQuery(dbTran, CommandType.Text, m_strSql, Nothing, 0))

                        End If


                    End If
                Next

                ' This covers a last row that continued its group. Example: for rows A, B, B, the
                ' second B accumulates, the flag ends False, and B is written here. A sale with a
                ' single row also ends here, with exactly one insert.
                If Not m_Line_Disount Then

                    m_strSql = " INSERT INTO tblTempInvoice    (Invoice_Number, Invoice_date, Party_Code, Party_Name, Party_address, Other_Code, Article, Color_Name, s1_Name, S1, S2_Name, S2, S3_Name,"
                    m_strSql = m_strSql & "   S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name, S8, S9_Name, S9, QtyTotal, Rate, Price, Discount_Amount, Discount,"
                    m_strSql = m_strSql & "   Prod_Discount_Amount, Mrk_Discount_Amount, Adj_Discount_Amount, Company, Company_address, Invoice_caption, Commnet,VAT)"

                    m_strSql = m_strSql & "          VALUES     ('" & m_SaleId & "','" & m_SaleDate & "'  ,'" & m_CustomerNo & "' ,N'" _
                             & m_Customer.Replace("'", "''") & "',N'" & m_CustAddress.Replace("'", "''") & "','" & m_Other_Code.Replace("'", "''") & "' , "

                    m_strSql = m_strSql & "   N'" & m_Item_name.Replace("'", "''") & "','" _
                                & m_Color.Replace("'", "''") & "',"

                    m_strSql = m_strSql & "  '" & m_AvaSizeCodeArr(0) & "'," & m_SizeQtyArr(0) & ",'" & m_AvaSizeCodeArr(1) & "'," & m_SizeQtyArr(1) & ",'" & _
                                           m_AvaSizeCodeArr(2) & "'," & m_SizeQtyArr(2) & ",'" & m_AvaSizeCodeArr(3) & "'," & m_SizeQtyArr(3) & ","

                    m_strSql = m_strSql & " '" & m_AvaSizeCodeArr(4) & "'," & m_SizeQtyArr(4) & ",'" & _
                                           m_AvaSizeCodeArr(5) & "'," & m_SizeQtyArr(5) & ",'" & m_AvaSizeCodeArr(6) & "'," & m_SizeQtyArr(6) & ",'" & _
                                           m_AvaSizeCodeArr(7) & "'," & m_SizeQtyArr(7) & ",'" & m_AvaSizeCodeArr(8) & "'," & m_SizeQtyArr(8) & ","

                    ' After the For ends, m_Sku equals Rows.Count, so m_Sku - 1 is the last row,
                    ' used only for the company and comment fields.
                    m_strSql = m_strSql & " " & m_QtyTotal & " ," & m_Rate & "," & m_Price & "," & m_MemDiscountAmount & "," & _
                    m_Discount & "," & m_DiscountAmount & "," & m_MrkDiscountAmount & "," & m_AdjDiscount & ",'" & dtSalesLineItem.Rows(m_Sku - 1).Item("Invoice_Company_Name").ToString.Replace("'", "''") & _
                                "' ,'" & dtSalesLineItem.Rows(m_Sku - 1).Item("Invoice_Company_Address").ToString.Replace("'", "''") & "','" & dtSalesLineItem.Rows(m_Sku - 1).Item("Invoice_Caption").ToString.Replace("'", "''") & "','" & dtSalesLineItem.Rows(m_Sku - 1).Item("Comments").ToString.Replace("'", "''") & _
                                "' ," & m_VAT & "  )"
                    Dim m_Flag As Int16
                    m_Flag = Convert.ToInt16(SqlHelper.ExecuteNonQuery(dbTran, CommandType.Text, m_strSql, Nothing, 0))
                End If

                ' Commit makes the delete and all the inserts visible together. Only after this
                ' are the report settings stored.
                dbTran.Commit()

                ' The report settings travel as a Hashtable under fixed keys, and the print and
                ' export rights come straight from the parameters.
                Dim SlsArr As New Collections.Hashtable()
                SlsArr.Add("ReportPath", "\Sales Reports\rptInvoice.rpt")
                SlsArr.Add("blnEnablePointInQty", gintQtyRound)
                SlsArr.Add("PrintRights", blnCanPrint)
                SlsArr.Add("ExportRights", blnCanExport)
                Try


                    ' Hashtable.Remove does nothing for a missing key, so Remove followed by Add
                    ' replaces any earlier entry without a duplicate-key error. The empty Catch
                    ' keeps errors here from reaching the outer Catch, which would call Rollback
                    ' on a transaction that is already committed.
                    gObjMyAppHashTable.Remove(EnumHashTableKeyConstants.SALES_INVOICE)
                    gObjMyAppHashTable.Add(EnumHashTableKeyConstants.SALES_INVOICE, SlsArr)

                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            ' Any error before the commit undoes the delete and the inserts, then goes back to the
            ' caller.
            dbTran.Rollback()
            Throw ex
        Finally
            ' Each adapter was built from the connection string, so Fill opened and closed its own
            ' connection. Only conPubs is left to close.
            objAdp = Nothing
            ' This runs on every exit, including the error for more than nine sizes.
            conPubs.Close()
        End Try

    End Sub
End Class
