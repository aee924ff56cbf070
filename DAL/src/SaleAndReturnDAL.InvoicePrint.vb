' Prepares the invoice print for one sale: it makes sure the stored procedure spSalesInvoiceNew
' exists in the database and then stores the report parameters where a report viewer can read
' them. The existence check reads sysobjects, and the CREATE PROCEDURE is sent only when no match
' comes back, on a transaction over its own open connection. Two system configuration values
' decide the rest: one chooses print preview and the other chooses the product code format passed
' as @Flag. Nothing is printed here; the result is two hashtables placed in gObjMyAppHashTable,
' replacing any left from an earlier call.
Imports System.Data
Imports System.Data.SqlClient
Imports Utility.Utility
Imports System.IO
Imports System.Configuration

Partial Public Class SaleAndReturnDAL

#Region "Print New Invoice"

    ''' <summary>
    ''' Builds the invoice print settings for the given sale. blnCanPrint and blnCanExport pass
    ''' through unchanged as PrintRights and ExportRights. The PrintPreview argument never affects
    ''' the result, because configuration reassigns it before it is read. Exceptions propagate to
    ''' the caller after the connection, transaction and reader are closed.
    ''' </summary>
    Public Shared Sub proPrintInvoiceNew(ByVal objSaleAndReturn As Model.SaleAndReturn, ByVal blnCanPrint As Boolean, ByVal blnCanExport As Boolean, Optional ByVal PrintPreview As Boolean = False)

        Dim objDALCon As New SqlConnection(SQLHelper.CON_STR)
        ' The connection must be open before BeginTransaction can be called on it.
        objDALCon.Open()

        'Define The Class Level Variables
        Dim strSQL As String

        ' The transaction carries only the CREATE PROCEDURE batch. When the procedure already
        ' exists, nothing runs on it, and Dispose in Finally ends it without a commit.
        Dim objDALTrans As SqlTransaction = objDALCon.BeginTransaction()

        Dim intFlag As Integer
        Dim dtmReader As SqlDataReader = Nothing

        Try
            '##################################################################################
            'Create a proc for select
            '##################################################################################
            strSQL = "select * from dbo.sysobjects where id = object_id(N'[dbo].[spSalesInvoiceNew]') and OBJECTPROPERTY(id, N'IsProcedure') = 1"
            ' The check gets the connection string rather than objDALCon, so it does not run on
            ' the open transaction. The reader stays open until Finally closes it.
            dtmReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

            ' No rows means no procedure object with that name exists yet, so its full text is
            ' built and created. An existing procedure is never altered, so edits to the text
            ' below reach only databases that lack it.
            If Not dtmReader.HasRows Then
                strSQL = " CREATE PROCEDURE spSalesInvoiceNew" & vbLf
                strSQL &= "(    " & vbLf
                strSQL &= "    @Flag       INT," & vbLf
                strSQL &= "    @SalesIds   Varchar(1000)," & vbLf
                strSQL &= "    @ShopIds    Varchar(1000)" & vbLf
                strSQL &= " )   " & vbLf
                strSQL &= " AS" & vbLf

                ' With @Flag 0, the row's Product_code is the bare Product_number. Otherwise the
                ' columns match the @Flag 1 branch, and each sale line yields one row.
                strSQL &= "    IF @Flag = 0" & vbLf
                strSQL &= "    SELECT     CONVERT(varchar, tblSales.sale_id) AS sale_id, tblSales.GT_amount, tblSales.Mark_Discount, tblSales.NT_amount, tblSales.adjustment_amount," & vbLf
                strSQL &= "                      tblSales.sale_date, tblDefProducts.item_name, tblDefProducts.Product_number AS Product_code, tblSalesLineItems.Unit_price, tblSalesLineItems.qty," & vbLf
                ' The per-unit discount is scaled to a line total; for example, 2.5 off with qty 4
                ' gives 10.
                strSQL &= "                      tblSalesLineItems.product_discount_amount * tblSalesLineItems.qty AS product_discount_amount," & vbLf

                ' The member discount is summed over the whole sale, not the current line, so
                ' every row repeats the same total. Lines with 5 × 2 and 3 × 1 give 13 on each
                ' row.
                strSQL &= "                          (SELECT     SUM(tblSalesLineItems.mem_discount_amount * tblSalesLineItems.qty)" & vbLf
                strSQL &= "                            From tblSales, tblSalesLineItems" & vbLf
                strSQL &= "                            WHERE      tblsales.sale_id = tblsaleslineitems.sale_id AND tblsales.shop_id = tblsaleslineitems.shop_id AND (tblSales.sale_id = @SalesIds) AND" & vbLf
                strSQL &= "                                                   (tblsales.shop_id = @ShopIds)) AS mem_discount_amount, tblSales.pos_code," & vbLf
                ' Builds the member number from three padded parts. member_no 42, percentage_code
                ' 10 and card_duplicate_no 3 give '000042-10-03'. The middle part gets no padding.
                strSQL &= "                           tblDefShops.address AS Address, tblDefShops.phone1, RIGHT('000000' + CONVERT(varchar(6)," & vbLf
                strSQL &= "                      tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2)," & vbLf
                strSQL &= "                      tblMemberInfo.card_duplicate_no), 2) AS member_no, tblMemberInfo.member_name, tblMemberInfo.phone_Res , " & vbLf
                ' Each caption, company, product, invoice-number and footer setting is a scalar
                ' subquery on tblRCMSConfiguration by name. Its value is repeated on every row,
                ' and it comes back NULL when the name is missing.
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
                ' Mode of payment: with no card id and no credit flag (NULL counts as 0), the sale
                ' is 'Cash Sales'. With a card id but no credit flag it is 'Credit Cards'. Any
                ' nonzero isCreditSale gives 'Credit Sales', whether or not a card is set.
                strSQL &= "               (CASE WHEN (isnull(tblSales.credit_card_id, 0)  = 0 and  isnull(tblSales.isCreditSale, 0)   = 0) THEN 'Cash Sales' ELSE (CASE WHEN isnull(tblSales.isCreditSale, 0)   = 0  THEN 'Credit Cards' ELSE 'Credit Sales' END) END) AS MOP, tblDefShops.STN_no, tblDefShops.NTN_no, tblDefShops.Print_STN, tblDefShops.print_NTN," & vbLf
                strSQL &= "                      tblDefShopEmployees.field_name AS SalePerson,  tblSales.cust_cash, tblSales.cust_bal, tblSales.adjustment_comments As Comments, tblSales.Cust_name, tblDefProducts.Technical_details as Technicaldetails ,tblSales.vat ,tblDefCategory.field_name as Designer " & vbLf
                ' The employee, member and category joins are outer, so a sale with no
                ' salesperson, member or category keeps its rows with NULLs in those columns. The
                ' size and combination joins are inner, so a line whose item lacks either is
                ' dropped.
                strSQL &= "       FROM         tblDefShopEmployees RIGHT OUTER JOIN" & vbLf
                strSQL &= "                      tblDefCombinitions INNER JOIN tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN" & vbLf
                strSQL &= "                      tblSales INNER JOIN" & vbLf
                strSQL &= "                      tblSalesLineItems AS tblSalesLineItems ON TblSales.sale_id = tblSalesLineItems.sale_id AND" & vbLf
                strSQL &= "                      TblSales.shop_id = tblSalesLineItems.shop_id ON tblProductItem.Product_Item_ID = tblSalesLineItems.Product_Item_ID ON " & vbLf
                strSQL &= "                      tblDefCombinitions.combinition_id = tblProductItem.Combinition_id INNER JOIN" & vbLf
                strSQL &= "                      tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN" & vbLf
                strSQL &= "                      tblDefShops ON TblSales.shop_id = tblDefShops.shop_id LEFT OUTER JOIN" & vbLf
                strSQL &= "                      tblMemberInfo INNER JOIN tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id ON " & vbLf
                strSQL &= "                      TblSales.memberShopID = tblMemberInfo.shop_id AND TblSales.member_id = tblMemberInfo.member_id ON tblDefShopEmployees.shop_employee_id = TblSales.employee_id LEFT OUTER JOIN tblDefCategory ON tblDefCategory.category_id = tblDefProducts.category_id" & vbLf
                ' Both parameters are compared with '=', so each call matches one sale in one
                ' shop.
                strSQL &= "                   WHERE     (tblSales.sale_id =@SalesIds) AND (tblDefShops.shop_id = @ShopIds)" & vbLf
                ' The ELSE continues on the same line as the first SELECT; T-SQL accepts this
                ' because the pieces are separated by spaces.
                strSQL &= "    "
                ' With @Flag 1, the columns are the same as in branch 0, except for the composite
                ' product code and a reordered join tree.
                strSQL &= "    ELSE IF @Flag = 1" & vbLf
                strSQL &= "        SELECT     CONVERT(varchar, tblSales.sale_id) AS sale_id, tblSales.GT_amount, tblSales.Mark_Discount, tblSales.NT_amount, tblSales.adjustment_amount," & vbLf
                ' Several pieces here end without vbLf. They rely on the next piece starting with
                ' spaces to keep tokens apart, so keep that leading whitespace when editing.
                strSQL &= "                      tblSales.sale_date, tblDefProducts.item_name,"
                ' The composite code joins the product number, size code and combination code.
                ' 'P100', 'M' and 'RED' give 'P100-M-RED'; a NULL in any part makes the whole code
                ' NULL.
                strSQL &= "                      tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product_code, tblSalesLineItems.Unit_price,"
                strSQL &= "                      tblSalesLineItems.qty, tblSalesLineItems.product_discount_amount * tblSalesLineItems.qty AS product_discount_amount,"
                strSQL &= "                          (SELECT     SUM(tblSalesLineItems.mem_discount_amount * tblSalesLineItems.qty)" & vbLf
                strSQL &= "                            From tblSales, tblSalesLineItems" & vbLf
                strSQL &= "                            WHERE      tblsales.sale_id = tblsaleslineitems.sale_id AND tblsales.shop_id = tblsaleslineitems.shop_id AND (tblSales.sale_id = @SalesIds) AND"
                strSQL &= "                                                   (tblsales.shop_id = @ShopIds)) AS mem_discount_amount, tblSales.pos_code," & vbLf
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

                strSQL &= "        (CASE WHEN (isnull(tblSales.credit_card_id, 0)  = 0 and  isnull(tblSales.isCreditSale, 0)   = 0) THEN 'Cash Sales' ELSE (CASE WHEN isnull(tblSales.isCreditSale, 0)   = 0  THEN 'Credit Cards' ELSE 'Credit Sales' END) END) AS MOP, tblDefShops.STN_no, tblDefShops.NTN_no, tblDefShops.Print_STN, tblDefShops.print_NTN,"
                strSQL &= "                      tblDefShopEmployees.field_name AS SalePerson,  tblSales.cust_cash, tblSales.cust_bal, tblSales.adjustment_comments As Comments, tblSales.Cust_name , tblDefProducts.Technical_details as Technicaldetails ,tblSales.vat  ,tblDefCategory.field_name as Designer"
                ' Member info is right-joined to the sale lines here, and the employee and
                ' category joins are left outer. Sales without a member or salesperson therefore
                ' keep their rows, as in branch 0.
                strSQL &= "            FROM         tblMemberInfo INNER JOIN" & vbLf
                strSQL &= "                      tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id RIGHT OUTER JOIN"
                strSQL &= "                      tblSales INNER JOIN"
                strSQL &= "                      tblSalesLineItems AS tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND "
                strSQL &= "                      tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN" & vbLf
                strSQL &= "                      tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id ON "
                strSQL &= "                      tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN" & vbLf
                strSQL &= "                      tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN" & vbLf
                strSQL &= "                      tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN"
                strSQL &= "                      tblDefShops ON tblSales.shop_id = tblDefShops.shop_id ON tblMemberInfo.shop_id = tblSales.memberShopID AND " & vbLf
                strSQL &= "                      tblMemberInfo.member_id = tblSales.member_id LEFT OUTER JOIN"
                strSQL &= "                      tblDefShopEmployees ON tblSales.employee_id = tblDefShopEmployees.shop_employee_id LEFT OUTER JOIN  tblDefCategory ON tblDefCategory.category_id = tblDefProducts.category_id  " & vbLf
                strSQL &= "                    WHERE     (tblSales.sale_id = @SalesIds) AND (tblDefShops.shop_id = @ShopIds)"

                Dim lngRowsAffected As Long = 0
                ' SQL Server requires CREATE PROCEDURE to be alone in its batch, which is why the
                ' text is sent as a single command with no other statements.
                SQLHelper.ExecuteNonQuery(objDALTrans, CommandType.Text, strSQL, Nothing, lngRowsAffected)
                ' The only commit in the method. It makes the new procedure permanent before the
                ' report settings are built.
                objDALTrans.Commit()
            End If

            ' A DBNull or empty setting counts as 0, which means no preview. Any other value is
            ' converted to Boolean by the If, so 'True' or '1' turns preview on. The setting is
            ' fetched up to three times.
            If IIf(IsDBNull(GetSystemConfigurationValue("EnablePrintPreviewInvoice")) Or GetSystemConfigurationValue("EnablePrintPreviewInvoice") = "", 0, GetSystemConfigurationValue("EnablePrintPreviewInvoice")) Then
                PrintPreview = True
            Else
                PrintPreview = False
            End If

            ' Only a value equal to 'TRUE' in any letter case selects the bare product code (flag
            ' 0). Anything else, including empty, selects the composite code (flag 1).
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                intFlag = 0
            Else
                intFlag = 1
            End If

            'Setting up the Report Related params here
            Dim objReportParamHashTable As New Hashtable
            ' The report path is relative and starts with a backslash.
            objReportParamHashTable.Add("ReportPath", "\Sales Reports\CrptPOSInvoice.rpt") 'To Set Corresponding Report Path

            ' Keys starting with '@' are named exactly like the procedure's parameters; renaming
            ' either side breaks the match.
            objReportParamHashTable.Add("@Flag", intFlag)
            ' SaleID and ShopID fill @SalesIds and @ShopIds. Together they pick the single sale in
            ' one shop that both the outer WHERE and the discount subquery filter on.
            objReportParamHashTable.Add("@SalesIds", objSaleAndReturn.SaleID)
            objReportParamHashTable.Add("@ShopIds", objSaleAndReturn.Shop.ShopID)

            Dim oRadioHashTable As New Hashtable
            ' In preview, 'Print Option' holds Nothing. Otherwise it holds the sale's copy count,
            ' so the copy count is only used when the invoice prints directly.
            If PrintPreview Then

                oRadioHashTable.Add("Print Option", Nothing)

            Else

                'No. Of Copies To Print 
                oRadioHashTable.Add("Print Option", objSaleAndReturn.NoOfCopies)

            End If

            ' These rights are stored alongside the query parameters, so one entry carries
            ' everything the report needs.
            objReportParamHashTable.Add("PrintRights", blnCanPrint)
            objReportParamHashTable.Add("ExportRights", blnCanExport)

            'Remove the setting from hashtable if exist existing value
            If gObjMyAppHashTable.Contains(EnumHashTableKeyConstants.ReportParamHashTable) Then
                ' Hashtable.Add throws an ArgumentException on a duplicate key, so the entry from
                ' an earlier print is removed before the new one is added.
                gObjMyAppHashTable.Remove(EnumHashTableKeyConstants.ReportParamHashTable)
            End If

            'Add the settings in hashtable
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportParamHashTable, objReportParamHashTable)

            'Add Report Option Hash table
            If gObjMyAppHashTable.Contains(EnumHashTableKeyConstants.ReportOptionHashTable) Then
                ' The option table is replaced the same way, keeping the two entries from one call
                ' in step.
                gObjMyAppHashTable.Remove(EnumHashTableKeyConstants.ReportOptionHashTable)
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportOptionHashTable, oRadioHashTable)

        Catch ex As Exception
            ' Rethrows with the original stack trace; Finally still closes the resources first.
            Throw
        Finally
            ' The reader is Nothing only when the existence check itself failed.
            If dtmReader IsNot Nothing Then dtmReader.Close()
            ' Disposing an uncommitted SqlTransaction rolls it back, so a failed CREATE leaves no
            ' partial procedure.
            objDALTrans.Dispose()
            ' Closing the connection releases it back to the pool; the reader's connection is
            ' handled by the reader close above.
            objDALCon.Close()

        End Try

    End Sub

#End Region

End Class
