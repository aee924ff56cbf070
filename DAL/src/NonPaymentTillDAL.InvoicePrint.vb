' Prepares and looks up data for sale invoices from the non-payment till tables, and deletes such
' sales. proPrintInvoiceNew creates the invoice stored procedure on first use. It then reads print
' settings and places the report path, procedure parameters and print options in the
' application-wide hashtable under fixed keys for the printing side to read. GetSaleItems returns
' a sale's line items as a grid-ready DataTable, funGetPicPath and GetSaleInvoiceDateTime each
' read a single value, and DeleteSearched removes whole sales inside one transaction.
Imports System
Imports System.String
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections
Imports Utility.Utility

Imports Model
Partial Public Class NonPaymentTillDAL


#Region "Non-Inventory"
    Public Shared Sub proPrintInvoiceNew(ByVal objSaleAndReturn As SaleAndReturn, ByVal blnCanPrint As Boolean, ByVal blnCanExport As Boolean, Optional ByVal PrintPreview As Boolean = False)
        Dim SaleConnection As New SqlConnection(SQLHelper.CON_STR)
        SaleConnection.Open()
        Dim strSQL As String
        Dim SaleTransaction As SqlTransaction
        ' The transaction is only used to create the procedure. When the procedure already exists
        ' nothing runs on it, and closing the connection in Finally ends it.
        SaleTransaction = SaleConnection.BeginTransaction
        Try
            ' Checks sysobjects for a procedure named spSalesInvoiceNew, so the CREATE below runs
            ' only when no such procedure is there yet.
            strSQL = "select * from dbo.sysobjects where id = object_id(N'[dbo].[spSalesInvoiceNew]') and OBJECTPROPERTY(id, N'IsProcedure') = 1"
            ' The reader runs on its own connection from CON_STR, not on SaleConnection, so it
            ' does not share the transaction used for the CREATE.
            Dim dtr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            If dtr.HasRows = False Then
                ' The procedure text is built line by line. Some pieces end without vbLf but begin
                ' with spaces, so tokens still stay apart when concatenated.
                strSQL = " CREATE PROCEDURE spSalesInvoiceNew" & vbLf
                strSQL &= "(    " & vbLf
                strSQL &= "    @Flag       INT," & vbLf
                strSQL &= "    @SalesIds   Varchar(1000)," & vbLf
                strSQL &= "    @ShopIds    Varchar(1000)" & vbLf
                strSQL &= " )   " & vbLf
                strSQL &= " AS" & vbLf
                ' Flag 0 shows only the product number as Product_code. Flag 1, further down,
                ' shows the product number, size code and combination code joined by dashes. Both
                ' branches filter on the same sale and shop.
                strSQL &= "    IF @Flag = 0" & vbLf
                strSQL &= "    SELECT     CONVERT(varchar, tblSalesNPTill.sale_id) AS sale_id, tblSalesNPTill.GT_amount, tblSalesNPTill.Mark_Discount, tblSalesNPTill.NT_amount, tblSalesNPTill.adjustment_amount," & vbLf
                strSQL &= "                      tblSalesNPTill.sale_date, tblDefProducts.item_name, tblDefProducts.Product_number AS Product_code, tblSalesLineItemsNPTill.Unit_price, tblSalesLineItemsNPTill.qty," & vbLf
                strSQL &= "                      tblSalesLineItemsNPTill.product_discount_amount * tblSalesLineItemsNPTill.qty AS product_discount_amount," & vbLf
                ' Correlated subquery that totals member discount times quantity over all lines of
                ' the sale. Each line row of the result therefore carries the same sale-level
                ' member discount.
                strSQL &= "                          (SELECT     SUM(tblSalesLineItemsNPTill.mem_discount_amount * tblSalesLineItemsNPTill.qty)" & vbLf
                strSQL &= "                            From tblSalesLineItemsNPTill" & vbLf
                strSQL &= "                            WHERE      tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id AND (tblSalesNPTill.sale_id = @SalesIds) AND" & vbLf
                strSQL &= "                                                   (tblSalesNPTill.shop_id = @ShopIds)) AS mem_discount_amount, tblSalesNPTill.pos_code," & vbLf
                ' Formats the member card number by zero-padding. For example, member_no 42,
                ' percentage_code 10 and card_duplicate_no 3 give '000042-10-03'. With no member
                ' joined the whole expression is NULL.
                strSQL &= "                           tblDefShops.address AS Address, tblDefShops.phone1, RIGHT('000000' + CONVERT(varchar(6)," & vbLf
                strSQL &= "                      tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2)," & vbLf
                strSQL &= "                      tblMemberInfo.card_duplicate_no), 2) AS member_no, tblMemberInfo.member_name, tblMemberInfo.phone_Res , " & vbLf
                ' Each of these scalar subqueries pulls one named invoice setting from
                ' tblRCMSConfiguration into every row, so the report can print captions and
                ' footers without its own lookup.
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Caption') AS Invoice_Caption," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Company_Name') AS Invoice_Company_Name," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Product_Name') AS Invoice_Product_Name," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Assign Invoice No To All') AS Print_Inv_No," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Footer_1') AS Footer_1," & vbLf
                strSQL &= "                         (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Footer_2') AS Footer_2," & vbLf
                ' Mode of payment: if both credit_card_id and isCreditSale are NULL or 0 it is
                ' 'Cash Sales'. If credit_card_id is set but isCreditSale is 0 it is 'Credit
                ' Cards'. Any nonzero isCreditSale gives 'Credit Sales'.
                strSQL &= "               (CASE WHEN (isnull(tblSalesNPTill.credit_card_id, 0)  = 0 and  isnull(tblSalesNPTill.isCreditSale, 0)   = 0) THEN 'Cash Sales' ELSE (CASE WHEN isnull(tblSalesNPTill.isCreditSale, 0)   = 0  THEN 'Credit Cards' ELSE 'Credit Sales' END) END) AS MOP, tblDefShops.STN_no, tblDefShops.NTN_no, tblDefShops.Print_STN, tblDefShops.print_NTN," & vbLf
                strSQL &= "                      tblDefShopEmployees.field_name AS SalePerson,  tblSalesNPTill.cust_cash, tblSalesNPTill.cust_bal, tblSalesNPTill.adjustment_comments As Comments, tblSalesNPTill.Cust_name, tblDefProducts.Technical_details as Technicaldetails ,tblSalesNPTill.vat ,tblDefCategory.field_name as Designer " & vbLf
                ' The outer joins let a sale without a salesperson, member or product category
                ' still return rows. The inner joins require every line to have a product item,
                ' product, size and combination.
                strSQL &= "       FROM         tblDefShopEmployees RIGHT OUTER JOIN" & vbLf
                strSQL &= "                      tblDefCombinitions INNER JOIN tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN" & vbLf
                strSQL &= "                      tblSalesNPTill INNER JOIN" & vbLf
                strSQL &= "                      tblSalesLineItemsNPTill AS tblSalesLineItemsNPTill ON tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND" & vbLf
                strSQL &= "                      tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id ON tblProductItem.Product_Item_ID = tblSalesLineItemsNPTill.Product_Item_ID ON " & vbLf
                strSQL &= "                      tblDefCombinitions.combinition_id = tblProductItem.Combinition_id INNER JOIN" & vbLf
                strSQL &= "                      tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN" & vbLf
                strSQL &= "                      tblDefShops ON tblSalesNPTill.shop_id = tblDefShops.shop_id LEFT OUTER JOIN" & vbLf
                strSQL &= "                      tblMemberInfo INNER JOIN tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id ON " & vbLf
                strSQL &= "                      tblSalesNPTill.memberShopID = tblMemberInfo.shop_id AND tblSalesNPTill.member_id = tblMemberInfo.member_id ON tblDefShopEmployees.shop_employee_id = tblSalesNPTill.employee_id LEFT OUTER JOIN tblDefCategory ON tblDefCategory.category_id = tblDefProducts.category_id" & vbLf
                strSQL &= "                   WHERE     (tblSalesNPTill.sale_id =@SalesIds) AND (tblDefShops.shop_id = @ShopIds)" & vbLf
                strSQL &= "    "
                ' The Flag 1 branch repeats the Flag 0 column list with the composite product
                ' code. Its joins are written in a different order but link the same tables on the
                ' same keys.
                strSQL &= "    ELSE IF @Flag = 1" & vbLf
                strSQL &= "        SELECT     CONVERT(varchar, tblSalesNPTill.sale_id) AS sale_id, tblSalesNPTill.GT_amount, tblSalesNPTill.Mark_Discount, tblSalesNPTill.NT_amount, tblSalesNPTill.adjustment_amount," & vbLf
                strSQL &= "                      tblSalesNPTill.sale_date, tblDefProducts.item_name,"
                strSQL &= "                      tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product_code, tblSalesLineItemsNPTill.Unit_price,"
                strSQL &= "                      tblSalesLineItemsNPTill.qty, tblSalesLineItemsNPTill.product_discount_amount * tblSalesLineItemsNPTill.qty AS product_discount_amount,"
                strSQL &= "                          (SELECT     SUM(tblSalesLineItemsNPTill.mem_discount_amount * tblSalesLineItemsNPTill.qty)" & vbLf
                strSQL &= "                            From tblSalesLineItemsNPTill" & vbLf
                strSQL &= "                            WHERE      tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id AND (tblSalesNPTill.sale_id = @SalesIds) AND"
                strSQL &= "                                                   (tblSalesNPTill.shop_id = @ShopIds)) AS mem_discount_amount, tblSalesNPTill.pos_code," & vbLf
                strSQL &= "                           tblDefShops.address AS Address, tblDefShops.phone1, RIGHT('000000' + CONVERT(varchar(6)," & vbLf
                strSQL &= "                      tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2)," & vbLf
                strSQL &= "                      tblMemberInfo.card_duplicate_no), 2) AS member_no, tblMemberInfo.member_name, tblMemberInfo.phone_Res ," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Caption') AS Invoice_Caption," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Company_Name') AS Invoice_Company_Name," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Product_Name') AS Invoice_Product_Name," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Assign Invoice No To All') AS Print_Inv_No," & vbLf
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value" & vbLf
                strSQL &= "                            From tblRCMSConfiguration"
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Footer_1') AS Footer_1,"
                strSQL &= "                          (SELECT     tblRCMSConfiguration.config_value"
                strSQL &= "                            From tblRCMSConfiguration" & vbLf
                strSQL &= "                            WHERE      tblRCMSConfiguration.config_name = 'Invoice_Footer_2') AS Footer_2," & vbLf
                strSQL &= "        (CASE WHEN (isnull(tblSalesNPTill.credit_card_id, 0)  = 0 and  isnull(tblSalesNPTill.isCreditSale, 0)   = 0) THEN 'Cash Sales' ELSE (CASE WHEN isnull(tblSalesNPTill.isCreditSale, 0)   = 0  THEN 'Credit Cards' ELSE 'Credit Sales' END) END) AS MOP, tblDefShops.STN_no, tblDefShops.NTN_no, tblDefShops.Print_STN, tblDefShops.print_NTN,"
                strSQL &= "                      tblDefShopEmployees.field_name AS SalePerson,  tblSalesNPTill.cust_cash, tblSalesNPTill.cust_bal, tblSalesNPTill.adjustment_comments As Comments, tblSalesNPTill.Cust_name , tblDefProducts.Technical_details as Technicaldetails ,tblSalesNPTill.vat  ,tblDefCategory.field_name as Designer"
                strSQL &= "            FROM         tblMemberInfo INNER JOIN" & vbLf
                strSQL &= "                      tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id RIGHT OUTER JOIN"
                strSQL &= "                      tblSalesNPTill INNER JOIN"
                strSQL &= "                      tblSalesLineItemsNPTill AS tblSalesLineItemsNPTill ON tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id AND "
                strSQL &= "                      tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id INNER JOIN" & vbLf
                strSQL &= "                      tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id ON "
                strSQL &= "                      tblSalesLineItemsNPTill.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN" & vbLf
                strSQL &= "                      tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN" & vbLf
                strSQL &= "                      tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN"
                strSQL &= "                      tblDefShops ON tblSalesNPTill.shop_id = tblDefShops.shop_id ON tblMemberInfo.shop_id = tblSalesNPTill.memberShopID AND " & vbLf
                strSQL &= "                      tblMemberInfo.member_id = tblSalesNPTill.member_id LEFT OUTER JOIN"
                strSQL &= "                      tblDefShopEmployees ON tblSalesNPTill.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN  tblDefCategory ON tblDefCategory.category_id = tblDefProducts.category_id  " & vbLf
                strSQL &= "                    WHERE     (tblSalesNPTill.sale_id = @SalesIds) AND (tblDefShops.shop_id = @ShopIds)"
                ' Runs the CREATE on SaleTransaction and commits at once, so the procedure exists
                ' before the report is asked to call it.
                SQLHelper.ExecuteNonQuery(SaleTransaction, CommandType.Text, strSQL, Nothing)
                SaleTransaction.Commit()
            End If
            dtr.Close()

            ' IIf evaluates all three arguments. A DBNull or empty setting yields 0, so preview is
            ' off. Any other value is converted by VB to Boolean to choose preview.
            If IIf(IsDBNull(GetSystemConfigurationValue("EnablePrintPreviewInvoice")) Or GetSystemConfigurationValue("EnablePrintPreviewInvoice") = "", 0, GetSystemConfigurationValue("EnablePrintPreviewInvoice")) Then
                PrintPreview = True
            Else
                PrintPreview = False
            End If

            Dim intFlag As Integer
            ' The comparison is case-insensitive on the text TRUE. Any other value, including an
            ' empty one, selects Flag 1 and the longer product code.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                intFlag = 0
            Else
                intFlag = 1
            End If

            ' Keys beginning with @ match the parameter names of spSalesInvoiceNew. ReportPath
            ' names the report file relative to a base folder.
            Dim myHashTable As New Hashtable
            myHashTable.Add("ReportPath", "\Sales Reports\CrptPOSInvoice.rpt")
            myHashTable.Add("@Flag", intFlag)
            myHashTable.Add("@SalesIds", objSaleAndReturn.SaleID)
            myHashTable.Add("@ShopIds", objSaleAndReturn.Shop.ShopID)
            Dim htblSPIPVariables As New Hashtable
            ' For preview the print option is Nothing. Otherwise it carries the sale's NoOfCopies
            ' as the number of copies.
            If PrintPreview Then
                htblSPIPVariables.Add("Print Option", Nothing)
            Else
                htblSPIPVariables.Add("Print Option", objSaleAndReturn.NoOfCopies)
            End If
            myHashTable.Add("PrintRights", blnCanPrint)
            myHashTable.Add("ExportRights", blnCanExport)
            ' Hashtable.Add throws on an existing key, so any earlier invoice entries are removed
            ' before the new ones are added.
            If gObjMyAppHashTable.Contains(EnumHashTableKeyConstants.PrintInvoice) Then
                gObjMyAppHashTable.Remove(EnumHashTableKeyConstants.PrintInvoice)
            End If
            If gObjMyAppHashTable.Contains(EnumHashTableKeyConstants.PrintVariables) Then
                gObjMyAppHashTable.Remove(EnumHashTableKeyConstants.PrintVariables)
            End If
            ' Publishes both tables in the shared application hashtable. Whoever reads these keys
            ' afterwards sees only the latest invoice request.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.PrintInvoice, myHashTable)
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.PrintVariables, htblSPIPVariables)
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on success and on error. Closing a connection whose transaction was never
            ' committed rolls that transaction back.
            SaleConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per line item of the given sale and shop, in a DataTable named SaleItems,
    ''' with columns shaped for an editable grid. Sr# is always 0 and Delete is the constant text
    ''' 'Delete', so the caller can fill or use them.
    ''' </summary>
    Public Shared Function GetSaleItems(ByVal intShopID As Integer, ByVal intSaleID As Integer) As DataTable
        Dim dadptr As SqlDataAdapter
        Try
            Dim strSQL As String
            Dim dTable As DataTable
            Dim strVatKey As String = String.Empty
            ' When prices include VAT the stored unit price is used as the rate. Otherwise pro_vat
            ' is taken off first. The chosen expression is pasted into the Rate and Total columns
            ' below. The setting must hold a value CBool can convert.
            If CBool(GetSystemConfigurationValue("isEnablePriceIncludesVAT")) Then
                strVatKey = " tblSalesLineItemsNPTill.Unit_price "
            Else
                strVatKey = " (tblSalesLineItemsNPTill.Unit_price - tblSalesLineItemsNPTill.pro_vat) "
            End If
            ' Here product_code_only is read with CBool, unlike proPrintInvoiceNew's text
            ' comparison. True gives the bare product number; false gives number-size-combination.
            strSQL = "SELECT   0 as [Sr#], tblSalesLineItemsNPTill.sale_line_item_id AS [Sale Line Item ID], tblSalesLineItemsNPTill.discount_ID AS [Discount ID], tblSalesLineItemsNPTill.Product_Item_ID AS [Product Item ID], " _
                    & IIf(CBool(GetSystemConfigurationValue("product_code_only")), "  tblDefProducts.Product_number ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ") _
                    & " AS [Product Code], tblDefProducts.item_name AS [Product Name],tblSalesLineItemsNPTill.product_batch_no As [Batch No], " _
                    & "(CASE WHEN isnull(tblSalesLineItemsNPTill.pro_weight, 0)   = 0  THEN 'Single' ELSE 'Pack' END) as Unit, isnull(tblSalesLineItemsNPTill.pro_weight, 0) as Con_Factor, " _
            & " Convert(numeric(18," & gintAmountRound & "),round((CASE WHEN isnull(tblSalesLineItemsNPTill.pro_weight, 0)   = 0  THEN  " & strVatKey & " ELSE  " & strVatKey & "* tblSalesLineItemsNPTill.pro_weight END)," & gintAmountRound & ")) AS Rate, " _
            & " Convert(numeric(18," & gintAmountRound & "),round(tblSalesLineItemsNPTill.pro_vat," & gintAmountRound & "))  AS VAT, " _
            & " Convert(numeric(18," & gintQtyRound & "),round((CASE WHEN isnull(tblSalesLineItemsNPTill.pro_weight, 0)   = 0  THEN tblSalesLineItemsNPTill.Qty ELSE tblSalesLineItemsNPTill.Qty / tblSalesLineItemsNPTill.pro_weight END)," & gintQtyRound & ")) AS Qty, " _
           & " Convert(numeric(18," & gintAmountRound & "),round((CASE WHEN isnull(tblSalesLineItemsNPTill.pro_weight, 0)   = 0  THEN tblSalesLineItemsNPTill.product_discount_amount ELSE tblSalesLineItemsNPTill.product_discount_amount * tblSalesLineItemsNPTill.pro_weight END)," & gintAmountRound & ")) AS [Unit Discount], " _
            & " Convert(numeric(18," & gintAmountRound & "),round(( tblSalesLineItemsNPTill.qty * tblSalesLineItemsNPTill.product_discount_amount )," & gintAmountRound & ")) AS Discount, " _
           & " Convert(numeric(18," & gintAmountRound & "),round((tblSalesLineItemsNPTill.qty *  " & strVatKey & ") - (tblSalesLineItemsNPTill.qty * tblSalesLineItemsNPTill.product_discount_amount)," & gintAmountRound & ")) AS Total, " _
           & " 'Delete' as [Delete], " _
           & " CONVERT(numeric(12," & gintQtyRound & "),round(tblSalesLineItemsNPTill.avg_cost," & gintQtyRound & ")) AS AvgCost, tblDefProducts.line_item_id as [Line Item], isnull(tblSalesLineItemsNPTill.mem_discount_amount, 0) as [Customer Disc]  " _
           & " FROM         tblSalesLineItemsNPTill INNER JOIN tblProductItem ON tblSalesLineItemsNPTill.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
           & " WHERE (tblSalesLineItemsNPTill.Sale_ID = '" & intSaleID & "') AND (tblSalesLineItemsNPTill.shop_ID = " & intShopID & ") "
            ' Fill opens and closes the adapter's own connection, so no connection is held after
            ' the call. The adapter is disposed straight after filling.
            dadptr = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dTable = New DataTable("SaleItems")
            dadptr.Fill(dTable)
            dadptr.Dispose()

            Return dTable
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dadptr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the relative path of the product thumbnail for a product item id whose product has
    ''' status 1. A stored value of "0" means no picture and returns an empty string.
    ''' </summary>
    Public Shared Function funGetPicPath(Optional ByVal strProductId As Integer = 0) As String
        Try
            Dim strPicName As String
            ' For an id of zero or below no query runs and the function ends without a Return, so
            ' the caller gets Nothing rather than an empty string.
            If Not strProductId <= 0 Then
                Dim strSQL As String = "SELECT     tblDefProducts.Product_Thumbnail " _
                                        & " FROM         tblProductItem INNER JOIN  tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id"
                strSQL = strSQL & " WHERE  (tblDefProducts.status = 1)  AND (tblProductItem.Product_Item_ID ='" & strProductId & "'   ) "
                strPicName = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If strPicName = "0" Then
                    Return ""
                Else
                    ' The thumbnail name is appended to a fixed \images\products\ folder. The
                    ' caller has to resolve it against a base directory.
                    Return "\images\products\" & strPicName
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the stored sale date and time for the sale and shop in objSR. This is an instance
    ''' method, unlike the other members of this part of the class.
    ''' </summary>
    Private Function GetSaleInvoiceDateTime(ByVal objSR As SaleAndReturn) As DateTime
        Try
            Dim strSQL As String = "Select tblSalesNPTill.Sale_date AS [Sale Date] " _
                                & " FROM tblSalesNPTill " _
                                & " WHERE tblSalesNPTill.Sale_id = " & objSR.SaleID _
                                & " AND tblSalesNPTill.shop_id = " & objSR.Shop.ShopID
            ' The scalar result is converted implicitly to DateTime, so a sale that is not found
            ' or has a NULL date makes this conversion throw.
            Dim datSaleDT As DateTime = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Return datSaleDT
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes every sale in the list inside one transaction and returns True after commit. An
    ''' error in any statement rolls back all deletes and logs, then rethrows.
    ''' </summary>
    Public Shared Function DeleteSearched(ByVal objCollectionSaleAndReturn As List(Of SaleAndReturn), ByVal MyAction As EnumActions) As Boolean
        Dim oConDAL As New SqlConnection(SQLHelper.CON_STR)
        oConDAL.Open()
        Dim objTrans As SqlTransaction
        objTrans = oConDAL.BeginTransaction
        Try
            Dim strSQL As String = ""
            ' An empty list, or an action other than Delete, runs no statements but still commits
            ' and returns True.
            For Each objSaleAndReturn As SaleAndReturn In objCollectionSaleAndReturn
                If MyAction = EnumActions.Delete Then
                    ' Line items are removed before their header row so that no line item is left
                    ' pointing at a deleted sale.
                    strSQL = "delete from tblSalesLineItemsNPTill " _
                        & " where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.SaleID & "'"
                    Dim intEffectedRow As Integer = SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, Nothing)
                    ' The line-item delete is logged through BuildSQLLog on the same transaction,
                    ' so the log entry is kept or rolled back together with the delete. The header
                    ' delete below is not logged.
                    objSaleAndReturn.ActivityLog.SQLType = "DELETE"
                    objSaleAndReturn.ActivityLog.TableName = "tblSalesLineItem"
                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, objTrans)

                End If
                If MyAction = EnumActions.Delete Then
                    strSQL = "delete from tblSalesNPTill " _
                                        & " where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.SaleID & "'"
                    Dim intEffectedRow As Integer = SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, Nothing)
                End If

            Next

            objTrans.Commit()
            Return True

        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            oConDAL.Close()
        End Try
    End Function

#End Region


End Class
