' Builds one SQL query for the product help list, runs it and returns the rows as a DataTable.
' GetProductHelpList first reads system configuration values: an attribute sequence that adds
' descriptive columns and joins to the stock lists, a sort option, a VAT-inclusion flag and a
' retail price methodology. It then works out a comma-separated list of line item IDs that limits
' the rows. Next it picks a query shape from the requested criteria and the methodology, and fills
' the table through a SqlDataAdapter. Shop ID, date and line item IDs are all written into the SQL
' text as literals.
Imports Utility.Utility
Imports Model.Model
Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class ProductDAL

#Region "Functions"

    ''' <summary>
    ''' This function will return the product help list for the selected criteria (products only, items with retail price, or items with retail price and shop stock).
    ''' </summary>
    ''' <param name="Criteria">Type of product help list which needs to be loaded.</param>
    ''' <returns>DataTable containing the products of the product help list.</returns>
    Public Function GetProductHelpList(ByVal Criteria As EnumProductHelpFor, ByVal dtDateForRetailPrice As Date?, Optional ByVal intShopID As Integer = 0, Optional ByVal LoggedInUserType As String = "") As DataTable
        ' Declared outside the Try so the Finally block can reach it.
        Dim con As SqlDataAdapter
        Try
            ' Val yields 0 for text that does not start with a number. Only the value 1 orders the
            ' lists by product code or product number; any other value, including a missing
            ' setting, orders them by item name.
            Dim intProductHelpOption As Integer = Val(GetSystemConfigurationValue("Product_Help_Option"))

            ' Holds the text of the shop configuration lookup. It is only assigned when the
            ' version check below passes.
            Dim sqlGetPosLineItemPurchaseConvertionFactor As String

            ' Extra columns appended to the inner SKUHelp select. They are used only by the two
            ' retail-price-and-stock queries.
            Dim prodselect1 As String = String.Empty
            ' Extra LEFT OUTER JOIN clauses appended to the inner SKUHelp FROM list, so the
            ' columns in prodselect1 can be read. They are used only by the stock queries.
            Dim proddeatils As String = String.Empty
            ' Extra columns for the outer select, taken from the SKUHelp derived table. Each name
            ' added here must also be produced by prodselect1 inside SKUHelp, so the three strings
            ' have to be changed together.
            Dim strPackPrice As String = String.Empty
            ' Raw attribute sequence setting, a comma-separated list of attribute numbers.
            Dim att As String = String.Empty

            Try
                ' An empty setting leaves all three strings empty, so the stock lists then carry
                ' no attribute columns and no pack columns.
                att = GetSystemConfigurationValue("ProductAttributeSequence")
                If att.Length > 0 Then
                    ' The columns are appended in the order the numbers appear in the setting. For
                    ' example, "2,1" gives the Category column first and the pack columns after
                    ' it. Numbers outside 1 to 11 match no Case and are ignored. Items are
                    ' compared exactly, so " 2" with a space would not match.
                    Dim str As String() = att.Split(",")
                    ' Each Contains check keeps a repeated number from adding the same column or
                    ' join twice. For example, "2,1,2" still yields one Category column and one
                    ' tblDefCategory join.
                    For Each s As String In str
                        Select Case s
                            Case "1"
                                ' A null or zero purchase conversion factor becomes 1. This keeps
                                ' the pack quantity at least 1 for the division and multiplication
                                ' in the outer select.
                                If Not prodselect1.Contains(", CASE WHEN (tblDefProducts.Pur_Con_factor IS NULL OR tblDefProducts.Pur_Con_factor = 0) THEN 1 ELSE tblDefProducts.Pur_Con_factor END AS [Pack Qty] ") Then prodselect1 += ", CASE WHEN (tblDefProducts.Pur_Con_factor IS NULL OR tblDefProducts.Pur_Con_factor = 0) THEN 1 ELSE tblDefProducts.Pur_Con_factor END AS [Pack Qty] "
                                ' The outer select turns the SKU's pack size into Pack Units. It
                                ' divides the shop quantity by it to get Pack Qty, to four
                                ' decimals, and multiplies the unit price by it for Pack Price.
                                ' For example, a quantity of 30 with a factor of 12 gives Pack Qty
                                ' 2.5000, and a price of 50 gives Pack Price 600.
                                If Not strPackPrice.Contains(",SKUHelp.[Pack Qty] as [Pack Units], convert(numeric(18,4),quantity /isnull(SKUHelp.[Pack Qty],1)) as [Pack Qty], SKUHelp.Price * SKUHelp.[Pack Qty] AS [Pack Price]") Then strPackPrice += ",SKUHelp.[Pack Qty] as [Pack Units], convert(numeric(18,4),quantity /isnull(SKUHelp.[Pack Qty],1)) as [Pack Qty], SKUHelp.Price * SKUHelp.[Pack Qty] AS [Pack Price]"
                            Case "2"
                                ' Category needs only the join on category and line item, so
                                ' nothing is added for it beyond the column and its outer
                                ' reference.
                                If Not prodselect1.Contains(",  tblDefCategory.field_name AS Category") Then prodselect1 += ",  tblDefCategory.field_name AS Category"
                                If Not strPackPrice.Contains(" , Category ") Then strPackPrice += " , Category "
                                If Not proddeatils.Contains(" left outer JOIN tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id AND tblDefProducts.line_item_id = tblDefCategory.line_item_id") Then proddeatils += " left outer JOIN tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id AND tblDefProducts.line_item_id = tblDefCategory.line_item_id"
                            Case "3"
                                If Not prodselect1.Contains(",  tbldefdefects.field_name as [Sub Category]") Then prodselect1 += ",  tbldefdefects.field_name as [Sub Category]"
                                If Not strPackPrice.Contains(" , [Sub Category] ") Then strPackPrice += " , [Sub Category] "
                                If Not proddeatils.Contains(" LEFT OUTER JOIN tblDefDefects ON tblDefProducts.line_item_id = tblDefDefects.line_item_id AND tblDefProducts.subcategory_id = tblDefDefects.defect_id") Then proddeatils += " LEFT OUTER JOIN tblDefDefects ON tblDefProducts.line_item_id = tblDefDefects.line_item_id AND tblDefProducts.subcategory_id = tblDefDefects.defect_id"
                            Case "4"
                                If Not prodselect1.Contains(",  tblDefProductGroups.field_name AS [Product Group]") Then prodselect1 += ",  tblDefProductGroups.field_name AS [Product Group]"
                                If Not strPackPrice.Contains(" , [Product Group] ") Then strPackPrice += " , [Product Group] "
                                If Not proddeatils.Contains(" LEFT OUTER JOIN tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id AND tblDefProducts.line_item_id = tblDefProductGroups.line_item_id") Then proddeatils += " LEFT OUTER JOIN tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id AND tblDefProducts.line_item_id = tblDefProductGroups.line_item_id"
                            Case "5"
                                ' The column alias comes from a configuration value, so the
                                ' heading shown for this attribute is configurable. The same value
                                ' is read again for the outer select, and both must produce the
                                ' same bracketed name for the outer reference to resolve.
                                If Not prodselect1.Contains(",  tblDefAgeGroups.field_name AS [" + GetSystemConfigurationValue("Age Group") + "]") Then prodselect1 += ",  tblDefAgeGroups.field_name AS [" + GetSystemConfigurationValue("Age Group") + "]"
                                If Not strPackPrice.Contains(" , [" + GetSystemConfigurationValue("Age Group") + "] ") Then strPackPrice += " , [" + GetSystemConfigurationValue("Age Group") + "] "
                                If Not proddeatils.Contains(" LEFT OUTER JOIN tblDefAgeGroups ON tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id AND tblDefProducts.line_item_id = tblDefAgeGroups.line_item_id ") Then proddeatils += " LEFT OUTER JOIN tblDefAgeGroups ON tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id AND tblDefProducts.line_item_id = tblDefAgeGroups.line_item_id "
                            Case "6"
                                ' The packaging type heading is configured the same way as the age
                                ' group heading above; the inner alias and outer reference must
                                ' match.
                                If Not prodselect1.Contains(",  tblDefPackagingCodes.field_name AS [" + GetSystemConfigurationValue("Packaging Type") + "]") Then prodselect1 += ",  tblDefPackagingCodes.field_name AS [" + GetSystemConfigurationValue("Packaging Type") + "]"
                                If Not strPackPrice.Contains(" , [" + GetSystemConfigurationValue("Packaging Type") + "] ") Then strPackPrice += " , [" + GetSystemConfigurationValue("Packaging Type") + "] "
                                If Not proddeatils.Contains(" LEFT OUTER JOIN tblDefPackagingCodes ON tblDefProducts.Packaging_code_id = tblDefPackagingCodes.packaging_code_id AND tblDefProducts.line_item_id = tblDefPackagingCodes.line_item_id ") Then proddeatils += " LEFT OUTER JOIN tblDefPackagingCodes ON tblDefProducts.Packaging_code_id = tblDefPackagingCodes.packaging_code_id AND tblDefProducts.line_item_id = tblDefPackagingCodes.line_item_id "
                            Case "7"
                                ' The calendar season join uses only the season ID, not the line
                                ' item.
                                If Not prodselect1.Contains(",  tblDefCalendarSeasons.field_name AS [Cal Season]") Then prodselect1 += ",  tblDefCalendarSeasons.field_name AS [Cal Season]"
                                If Not strPackPrice.Contains(" , [Cal Season]") Then strPackPrice += " , [Cal Season]"
                                If Not proddeatils.Contains(" LEFT OUTER JOIN tblDefCalendarSeasons ON tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id ") Then proddeatils += " LEFT OUTER JOIN tblDefCalendarSeasons ON tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id "
                            Case "8"
                                ' The gender heading is taken from configuration, and the join
                                ' goes to cboProductGender through the product's Gender value.
                                If Not prodselect1.Contains(",  cboProductGender.field_name AS [" + GetSystemConfigurationValue("Product Gender") + "]") Then prodselect1 += ",  cboProductGender.field_name AS [" + GetSystemConfigurationValue("Product Gender") + "]"
                                If Not strPackPrice.Contains(" , [" + GetSystemConfigurationValue("Product Gender") + "] ") Then strPackPrice += " , [" + GetSystemConfigurationValue("Product Gender") + "] "
                                If Not proddeatils.Contains(" LEFT OUTER JOIN cboProductGender ON tblDefProducts.Gender = cboProductGender.Product_Gender_ID ") Then proddeatils += " LEFT OUTER JOIN cboProductGender ON tblDefProducts.Gender = cboProductGender.Product_Gender_ID "
                            Case "9"
                                ' The value addition heading is configurable. The join is on the
                                ' value addition ID alone.
                                If Not prodselect1.Contains(",  tblDefProductValueAdditionBy.field_name AS [" + GetSystemConfigurationValue("Value Addition") + "]") Then prodselect1 += ",  tblDefProductValueAdditionBy.field_name AS [" + GetSystemConfigurationValue("Value Addition") + "]"
                                If Not strPackPrice.Contains(" , [" + GetSystemConfigurationValue("Value Addition") + "] ") Then strPackPrice += " , [" + GetSystemConfigurationValue("Value Addition") + "] "
                                If Not proddeatils.Contains(" LEFT OUTER JOIN tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID ") Then proddeatils += " LEFT OUTER JOIN tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID "
                            Case "10"
                                ' The life type heading is configurable. It joins
                                ' cboProductLifeType on the product's life type ID.
                                If Not prodselect1.Contains(",  cboProductLifeType.field_name AS [" + GetSystemConfigurationValue("Life Type") + "]") Then prodselect1 += ",  cboProductLifeType.field_name AS [" + GetSystemConfigurationValue("Life Type") + "]"
                                If Not strPackPrice.Contains(" , [" + GetSystemConfigurationValue("Life Type") + "] ") Then strPackPrice += " , [" + GetSystemConfigurationValue("Life Type") + "] "
                                If Not proddeatils.Contains(" LEFT OUTER JOIN cboProductLifeType ON tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID ") Then proddeatils += " LEFT OUTER JOIN cboProductLifeType ON tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID "
                            Case "11"
                                ' Supplier uses a fixed heading and joins on supplier ID only.
                                If Not prodselect1.Contains(",  tblDefSuppliers.field_name AS [Supplier]") Then prodselect1 += ",  tblDefSuppliers.field_name AS [Supplier]"
                                If Not strPackPrice.Contains(" , [Supplier]") Then strPackPrice += " , [Supplier]"
                                If Not proddeatils.Contains(" LEFT OUTER JOIN tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id ") Then proddeatils += " LEFT OUTER JOIN tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id "
                        End Select
                    Next
                End If
            Catch ex As Exception
                ' If reading or parsing the sequence fails, only the pack columns and gender are
                ' used. This fallback selects SKUHelp.[Pack Qty] directly, with no Pack Units
                ' column, and proddeatils is reset to the gender join only.
                prodselect1 = ", CASE WHEN (tblDefProducts.Pur_Con_factor IS NULL OR tblDefProducts.Pur_Con_factor = 0) THEN 1 ELSE tblDefProducts.Pur_Con_factor END AS [Pack Qty] "
                ' This fallback adds no Pack Units or converted quantity column. Code reading the
                ' returned table should not expect the same pack columns in both cases.
                strPackPrice = ",SKUHelp.[Pack Qty], SKUHelp.Price * SKUHelp.[Pack Qty] AS [Pack Price]"
                prodselect1 += ",  cboProductGender.field_name AS [" + GetSystemConfigurationValue("Product Gender") + "]"
                strPackPrice += " , [" + GetSystemConfigurationValue("Product Gender") + "] "
                proddeatils = " LEFT OUTER JOIN cboProductGender ON tblDefProducts.Gender = cboProductGender.Product_Gender_ID "

            End Try

            ' TryParse leaves the flag False when the setting is missing or is not "True" or
            ' "False". VAT is then treated as added on top of the price.
            Dim vatIncludedFlag As Boolean
            Boolean.TryParse(GetSystemConfigurationValue("isEnablePriceIncludesVAT"), vatIncludedFlag)
            ' "0" means no line item restriction unless one of the sources below supplies IDs.
            Dim strPOSLineItemIDs As String = "0"

            ' Only a user type other than "1" can trigger the shop lookup, and only when the
            ' decrypted Version setting equals "3". The lookup reads the shop's Shop_Line_Items
            ' configuration for intShopID.
            If LoggedInUserType <> "1" AndAlso SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "3" Then
                sqlGetPosLineItemPurchaseConvertionFactor = "select config_value from tblShopConfiguration where config_name = 'Shop_Line_Items' and shop_id = " & intShopID
                ' The scalar result replaces the "0" default with the shop's configured line item
                ' list.
                strPOSLineItemIDs = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlGetPosLineItemPurchaseConvertionFactor, Nothing)
            End If

            ' Appends the line item IDs held in Utility.Utility.strPOSLineItemIDs to the local
            ' list. A comma is added only when both parts are non-empty and the local part is not
            ' "0". For example, a shop list of "3,4" and a shared list of "7" gives "3,4,7", while
            ' a shared list that is empty leaves "3,4" unchanged.
            strPOSLineItemIDs = strPOSLineItemIDs & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs) Or IsNothing(Utility.Utility.strPOSLineItemIDs) Or strPOSLineItemIDs = "" Or strPOSLineItemIDs = "0" Or IsDBNull(Utility.Utility.strPOSLineItemIDs) Or Utility.Utility.strPOSLineItemIDs = "", "", ",") & Utility.Utility.strPOSLineItemIDs

            ' Stays empty when Criteria matches none of the three branches below.
            Dim StrSQL As String = ""
            ' The plain product list returns one row per product and fills the SKU-level columns
            ' with NULL. It keeps the same column names as the other lists, so callers can read
            ' any of them alike. The line item filter is added only when the ID list is neither
            ' empty nor "0".
            If Criteria = EnumProductHelpFor.ProductsDropDown Then
                ' VAT here is the literal '0', and [Vat Type] is 'Percentage' when vat_type is '0'
                ' or 'Percentage', otherwise 'Value'. The sort option orders by Product_code when
                ' it is 1 and by item_name otherwise.
                StrSQL = " SELECT line_item_id as [Line Item ID],NULL as [Product Item ID],product_id as [Product ID], Null as [Size ID], Null As [Combinition ID], Null as [Product Combinition ID], Product_code as [Product Code], item_name as [Product Name], Null AS [Line Item Name] , Null as [Size] , NULL as [Size Name], Null as [Combinition], Null as [Combinition Name], NULL as [Price], Null as [Cost Price], NULL as[Stock], '0' As VAT, isnUll(tblDefProducts.Other_Code,0) as [Other Code],  tblDefProducts.IsUserDefine as [Is User Define] ,'' as [Customer SKU Code] , Cost_Type as [Cost Type], Vat as [Vat Value] , case when(vat_type = '0' or vat_type = 'Percentage') then  'Percentage' else 'Value' end as [Vat Type], null as [ProductSorting] FROM tblDefProducts WHERE 1=1 " & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs) Or strPOSLineItemIDs = "0" Or strPOSLineItemIDs = "", "", " and line_item_id in (" & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs), 0, strPOSLineItemIDs) & ")") & IIf(intProductHelpOption = 1, " ORDER BY  Product_code ", " ORDER BY  item_name")

            ElseIf Criteria = EnumProductHelpFor.ProductsDropDownWithRetailPrice Then
                ' Methodology "2" adds shop-specific prices: a LEFT OUTER JOIN to
                ' tblDefProductPriceShopBased for intShopID. ISNULL takes the shop price when
                ' present and the general price otherwise. Any other value uses the general price
                ' only.
                If GetSystemConfigurationValue("RetailPriceMethodology") = "2" Then
                    ' With no date given, today's prices are listed.
                    If IsNothing(dtDateForRetailPrice) Then dtDateForRetailPrice = Today
                    ' The outer select reads from the SKUHelp derived table built in strSqlPart2
                    ' and renames its columns to the display headings. Stock is NULL because this
                    ' list does not read inventory.
                    Dim strSqlPart1 As String = " SELECT     line_item_id AS [Line Item ID], Product_Item_ID AS [Product Item ID], Product_ID AS [Product ID], size_id AS [Size ID],  combinition_id AS [Combinition ID], product_combinition_id AS [Product Combinition ID], Product_code AS [Product Code],  item_name AS [Product Name], NULL AS [Line Item Name], SizeCode AS [Size], SizeName AS [Size Name], CombinitionCode AS Combinition, CombinitionName   AS [Combinition Name], ISNULL(ShopBasedSKUPrices.Price, SKUHelp.Price) as Price, [Cost Price] AS [Cost Price], NULL AS Stock, VAT , isnUll(Other_Code,0) as [Other Code] ,  [Is User Define], [Customer SKU Code], [Cost Type], [Vat Value], [Vat Type],[ProductSorting]   FROM ( "
                    ' SKUHelp has one row per product item with a price row valid on the given
                    ' date and an active product (status 1). When assortment is enabled,
                    ' Product_code becomes number-size code-combination code, for example
                    ' "P100-M-RED"; otherwise it is the bare product number.
                    Dim strSqlPart2 As String = " SELECT tblProductItem.Avg_Cost_Price as [Cost Price], tblDefProducts.line_item_id, tblProductItem.Product_Item_ID, tblDefProducts.Product_ID,tblDefSizes.size_id, tblDefCombinitions.combinition_id , '' as product_combinition_id ,   CASE WHEN IsNull(IsAssortmentEnabled, 0) = 0 THEN  tblDefProducts.Product_number  ELSE  tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code END AS Product_code , tblDefProducts.item_name as item_name, tblDefSizes.field_code as SizeCode ,  tblDefSizes.field_name AS SizeName, tblDefCombinitions.field_code as CombinitionCode, tblDefCombinitions.field_name AS CombinitionName, tblDefProductPrice.product_price as Price, VAT ,    ISNULL(dbo.tblDefProducts.Other_Code, 0) AS [Other_Code],  tblDefProducts.IsUserDefine as [Is User Define], tblProductItem.CustomerSKUCode as [Customer SKU Code] , tblDefProducts.Cost_Type as [Cost Type] , CONVERT(Decimal(9,2), ROUND(ISNULL( Case When VAT_type ='0' or VAT_type ='Percentage' Then ( " & IIf(vatIncludedFlag, " tblDefProductPrice.product_price - tblDefProductPrice.product_price / (1 + (VAT /100))", "tblDefProductPrice.product_price * VAT /100 ") & " ) Else VAT END,0),2),2) as [Vat Value] , case when(vat_type = '0' or vat_type = 'Percentage') then  'Percentage' else 'Value' end as [Vat Type],tblDefProducts.Product_number as [ProductSorting] " & _
                     "     FROM tblDefLineItems  INNER JOIN  tblDefProducts ON tblDefLineItems.Line_Item_ID = tblDefProducts.Line_Item_ID INNER JOIN tblProductItem  ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                         "		INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id  " & _
                     "	    WHERE  ((convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) >= Start_Date " & _
                     "     and convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) <= End_date and end_date is not null) " & _
                     "     OR (convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) >= Start_Date and End_Date is null)) AND tblDefProducts.status = 1  " & _
                     "     " & " )  SKUHelp  Left Outer Join " & " (select * from dbo.tblDefProductPriceShopBased where Shop_id = " & intShopID & ") as ShopBasedSKUPrices ON ShopBasedSKUPrices.Item_id = SKUHelp.Product_item_ID " & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs) Or strPOSLineItemIDs = "0" Or strPOSLineItemIDs = "", "", " WHERE line_item_id in (" & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs), 0, strPOSLineItemIDs) & ")") & IIf(intProductHelpOption = 1, " ORDER BY  [ProductSorting],[Combinition],[Size] ", " ORDER BY  item_name,[Combinition],[Size]")
                    ' The outer query text is joined to the inner derived table and its trailing
                    ' filter and ORDER BY.
                    StrSQL = strSqlPart1 + " " + strSqlPart2

                Else
                    ' Same date default as the methodology "2" branch.
                    If IsNothing(dtDateForRetailPrice) Then dtDateForRetailPrice = Today
                    ' Without shop-based pricing, Price comes straight from SKUHelp, the general
                    ' price row valid on the date.
                    Dim strSqlPart1 As String = " SELECT     line_item_id AS [Line Item ID], Product_Item_ID AS [Product Item ID], Product_ID AS [Product ID], size_id AS [Size ID],  combinition_id AS [Combinition ID], product_combinition_id AS [Product Combinition ID], Product_code AS [Product Code],  item_name AS [Product Name], NULL AS [Line Item Name], SizeCode AS [Size], SizeName AS [Size Name], CombinitionCode AS Combinition, CombinitionName   AS [Combinition Name], Price AS Price, [Cost Price] AS [Cost Price], NULL AS Stock, VAT , isnUll(Other_Code,0) as [Other Code] ,  [Is User Define], [Customer SKU Code], [Cost Type], [Vat Value], [Vat Type],[ProductSorting] FROM ( "
                    ' Builds the same SKUHelp derived table as the methodology "2" branch,
                    ' including the Product_code and [Vat Value] rules. There is no join to
                    ' shop-based prices.
                    Dim strSqlPart2 As String = " SELECT tblProductItem.Avg_Cost_Price as [Cost Price], tblDefProducts.line_item_id, tblProductItem.Product_Item_ID, tblDefProducts.Product_ID,tblDefSizes.size_id, tblDefCombinitions.combinition_id , '' as product_combinition_id ,   CASE WHEN IsNull(IsAssortmentEnabled, 0) = 0 THEN  tblDefProducts.Product_number  ELSE  tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code END AS Product_code , tblDefProducts.item_name as item_name, tblDefSizes.field_code as SizeCode ,  tblDefSizes.field_name AS SizeName, tblDefCombinitions.field_code as CombinitionCode, tblDefCombinitions.field_name AS CombinitionName, tblDefProductPrice.product_price as Price,  VAT,    ISNULL(dbo.tblDefProducts.Other_Code, 0) AS [Other_Code],  tblDefProducts.IsUserDefine as [Is User Define], tblProductItem.CustomerSKUCode as [Customer SKU Code] , tblDefProducts.Cost_Type as [Cost Type]  ,  CONVERT(Decimal(9,2), ROUND(ISNULL( Case When VAT_type ='0' or VAT_type ='Percentage' Then ( " & IIf(vatIncludedFlag, " tblDefProductPrice.product_price - tblDefProductPrice.product_price / (1 + (VAT /100))", "tblDefProductPrice.product_price * VAT /100 ") & " ) Else VAT END,0),2),2)  as [Vat Value] , case when(vat_type = '0' or vat_type = 'Percentage') then  'Percentage' else 'Value' end as [Vat Type],tblDefProducts.Product_number as [ProductSorting]" & _
                    "     FROM tblDefLineItems  INNER JOIN  tblDefProducts ON tblDefLineItems.Line_Item_ID = tblDefProducts.Line_Item_ID INNER JOIN tblProductItem  ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                        "		INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id  " & _
                    "	    WHERE  ((convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) >= Start_Date " & _
                    "     and convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) <= End_date and end_date is not null) " & _
                    "     OR (convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) >= Start_Date and End_Date is null)) AND tblDefProducts.status = 1  " & _
                    " )  SKUHelp " & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs) Or strPOSLineItemIDs = "" Or strPOSLineItemIDs = "0", "", " WHERE line_item_id in (" & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs), 0, strPOSLineItemIDs) & ")") & IIf(intProductHelpOption = 1, " ORDER BY  [ProductSorting],[Combinition],[Size] ", " ORDER BY  item_name,[Combinition],[Size]")
                    ' The finished query lists SKUs with their dated general price, filtered by
                    ' line item when a list is set and ordered by the sort option.
                    StrSQL = strSqlPart1 + "   " + strSqlPart2
                End If

            ElseIf Criteria = EnumProductHelpFor.ProductsDropDownWithRetailPriceandStock Then
                ' The stock list joins shop inventory and also carries the attribute and pack
                ' columns built from the sequence setting. Methodology "2" again lets shop prices
                ' override general prices.
                If GetSystemConfigurationValue("RetailPriceMethodology") = "2" Then
                    ' Same date default as the other branches.
                    If IsNothing(dtDateForRetailPrice) Then dtDateForRetailPrice = Today
                    ' Stock is the quantity in tblShopProductInventory. The outer reference names
                    ' SKUHelp.Product_Item_ID because the inventory table also has a
                    ' Product_Item_ID column.
                    Dim strSqlPart1 As String = " SELECT     line_item_id AS [Line Item ID], SKUHelp.Product_Item_ID AS [Product Item ID], Product_ID AS [Product ID], size_id AS [Size ID],  combinition_id AS [Combinition ID], product_combinition_id AS [Product Combinition ID], Product_code AS [Product Code],  item_name AS [Product Name], NULL AS [Line Item Name], SizeCode AS [Size], SizeName AS [Size Name], CombinitionCode AS Combinition, CombinitionName   AS [Combinition Name], ISNULL(ShopBasedSKUPrices.Price, SKUHelp.Price) as Price, [Cost Price] AS [Cost Price], tblShopProductInventory.Quantity as [Stock], VAT , isnUll(Other_Code,0) as [Other Code],  [Is User Define] , [Customer SKU Code] , [Cost Type], [Vat Value],  [Vat Type],[ProductSorting]"
                    ' Pack Price is rewritten to multiply the effective price, shop price first,
                    ' by the pack quantity. For example, a shop price of 45 and a pack of 12 gives
                    ' 540 instead of the general price times 12. The Replace only matches the
                    ' exact text "SKUHelp.Price *" in strPackPrice.
                    strSqlPart1 = strSqlPart1 + strPackPrice.Replace("SKUHelp.Price *", "ISNULL(ShopBasedSKUPrices.Price, SKUHelp.Price) *")
                    strSqlPart1 = strSqlPart1 + " FROM ( "
                    Dim strSqlPart2 As String = " SELECT tblProductItem.Avg_Cost_Price as [Cost Price], tblDefProducts.line_item_id, tblProductItem.Product_Item_ID, tblDefProducts.Product_ID,tblDefSizes.size_id, tblDefCombinitions.combinition_id , '' as product_combinition_id ,  CASE WHEN IsNull(IsAssortmentEnabled, 0) = 0 THEN  tblDefProducts.Product_number  ELSE  tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code END AS Product_code , tblDefProducts.item_name as item_name, tblDefSizes.field_code as SizeCode ,  tblDefSizes.field_name AS SizeName, tblDefCombinitions.field_code as CombinitionCode, tblDefCombinitions.field_name AS CombinitionName, tblDefProductPrice.product_price as Price  , VAT, isnUll(Other_Code,0) as [Other_Code] ,  tblDefProducts.IsUserDefine as [Is User Define], tblProductItem.CustomerSKUCode as [Customer SKU Code] , tblDefProducts.Cost_Type as [Cost Type],  CONVERT(Decimal(9,2), ROUND(ISNULL( Case When VAT_type ='0' or VAT_type ='Percentage' Then ( " & IIf(vatIncludedFlag, " tblDefProductPrice.product_price - tblDefProductPrice.product_price / (1 + (VAT /100))", "tblDefProductPrice.product_price * VAT /100 ") & " ) Else VAT END,0),2),2)  as [Vat Value] , case when(vat_type = '0' or vat_type = 'Percentage') then  'Percentage' else 'Value' end as [Vat Type] ,tblDefProducts.Product_number as [ProductSorting] "
                    ' The attribute columns are added to the inner select so the outer
                    ' strPackPrice references can find them.
                    strSqlPart2 = strSqlPart2 + prodselect1
                    strSqlPart2 = strSqlPart2 + "     FROM tblDefLineItems  INNER JOIN  tblDefProducts ON tblDefLineItems.Line_Item_ID = tblDefProducts.Line_Item_ID INNER JOIN tblProductItem  ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id "
                    strSqlPart2 = strSqlPart2 + "		 INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id  "
                    ' The attribute joins must come after the product tables they reference and
                    ' before the WHERE clause.
                    strSqlPart2 = strSqlPart2 + proddeatils
                    strSqlPart2 = strSqlPart2 + "	    WHERE  ((convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) >= Start_Date "
                    strSqlPart2 = strSqlPart2 + "     and convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) <= End_date and end_date is not null) "
                    strSqlPart2 = strSqlPart2 + "     OR (convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) >= Start_Date and End_Date is null)) AND tblDefProducts.status = 1  "
                    ' The INNER JOIN drops any SKU without an inventory row. Together with the
                    ' shop_id filter below, only items held by intShopID are listed.
                    strSqlPart2 = strSqlPart2 + " )  SKUHelp INNER JOIN tblShopProductInventory ON  SKUHelp.Product_Item_ID = tblShopProductInventory.Product_Item_ID "
                    ' The shop-based price subquery is limited to intShopID before the join, so at
                    ' most that shop's prices can match.
                    strSqlPart2 = strSqlPart2 + " Left Outer Join " + " (select * from dbo.tblDefProductPriceShopBased where Shop_id = " & intShopID & ") as ShopBasedSKUPrices ON ShopBasedSKUPrices.Item_id = SKUHelp.Product_item_ID"
                    strSqlPart2 = strSqlPart2 + " WHERE (tblShopProductInventory.shop_id = " & intShopID & ") "
                    ' The line item filter is joined with AND here because the shop_id condition
                    ' already started the WHERE clause.
                    strSqlPart2 = strSqlPart2 + IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs) Or strPOSLineItemIDs = "0" Or strPOSLineItemIDs = "", "", " AND line_item_id in (" & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs), 0, strPOSLineItemIDs) & ")")
                    ' Items are ordered by product number or by name according to the sort option,
                    ' then by combination and size.
                    strSqlPart2 = strSqlPart2 + IIf(intProductHelpOption = 1, " ORDER BY  [ProductSorting],[Combinition],[Size] ", " ORDER BY  item_name,[Combinition],[Size]")
                    ' The assembled stock query is ready to run.
                    StrSQL = strSqlPart1 + "  " + strSqlPart2

                Else
                    ' Same date default as the other branches.
                    If IsNothing(dtDateForRetailPrice) Then dtDateForRetailPrice = Today
                    ' The same stock list, priced only from the general price table. Price and
                    ' strPackPrice are used without the shop-price rewrite.
                    Dim strSqlPart1 As String = " SELECT     line_item_id AS [Line Item ID], SKUHelp.Product_Item_ID AS [Product Item ID], Product_ID AS [Product ID], size_id AS [Size ID],  combinition_id AS [Combinition ID], product_combinition_id AS [Product Combinition ID], Product_code AS [Product Code],  item_name AS [Product Name], NULL AS [Line Item Name], SizeCode AS [Size], SizeName AS [Size Name], CombinitionCode AS Combinition, CombinitionName   AS [Combinition Name], Price AS Price, [Cost Price] AS [Cost Price], tblShopProductInventory.Quantity as [Stock], VAT , isnUll(Other_Code,0) as [Other Code],  [Is User Define] , [Customer SKU Code] , [Cost Type], [Vat Value], [Vat Type],[ProductSorting]"
                    ' strPackPrice is appended unchanged here, so Pack Price multiplies the
                    ' general SKUHelp.Price.
                    strSqlPart1 = strSqlPart1 + strPackPrice
                    strSqlPart1 = strSqlPart1 + " FROM ( "
                    Dim strSqlPart2 As String = " SELECT tblProductItem.Avg_Cost_Price as [Cost Price], tblDefProducts.line_item_id, tblProductItem.Product_Item_ID, tblDefProducts.Product_ID,tblDefSizes.size_id, tblDefCombinitions.combinition_id , '' as product_combinition_id ,   CASE WHEN IsNull(IsAssortmentEnabled, 0) = 0 THEN  tblDefProducts.Product_number  ELSE  tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code END AS Product_code , tblDefProducts.item_name as item_name, tblDefSizes.field_code as SizeCode ,  tblDefSizes.field_name AS SizeName, tblDefCombinitions.field_code as CombinitionCode, tblDefCombinitions.field_name AS CombinitionName, tblDefProductPrice.product_price as Price  ,  VAT, isnUll(Other_Code,0) as [Other_Code] ,  tblDefProducts.IsUserDefine as [Is User Define], tblProductItem.CustomerSKUCode as [Customer SKU Code] , tblDefProducts.Cost_Type as [Cost Type],  CONVERT(Decimal(9,2), ROUND(ISNULL( Case When VAT_type ='0' or VAT_type ='Percentage' Then ( " & IIf(vatIncludedFlag, " tblDefProductPrice.product_price - tblDefProductPrice.product_price / (1 + (VAT /100))", "tblDefProductPrice.product_price * VAT /100 ") & " ) Else VAT END,0),2),2) as [Vat Value] , case when(vat_type = '0' or vat_type = 'Percentage') then  'Percentage' else 'Value' end as [Vat Type], tblDefProducts.Product_number as [ProductSorting] "
                    ' The attribute columns are added inside SKUHelp so the outer select can
                    ' reference them.
                    strSqlPart2 = strSqlPart2 + prodselect1
                    strSqlPart2 = strSqlPart2 + "     FROM tblDefLineItems  INNER JOIN  tblDefProducts ON tblDefLineItems.Line_Item_ID = tblDefProducts.Line_Item_ID INNER JOIN tblProductItem  ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id "
                    strSqlPart2 = strSqlPart2 + "		 INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id  "
                    ' The attribute joins sit between the price join and the date filter, as in
                    ' the methodology "2" stock query.
                    strSqlPart2 = strSqlPart2 + proddeatils
                    strSqlPart2 = strSqlPart2 + "	    WHERE  ((convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) >= Start_Date "
                    strSqlPart2 = strSqlPart2 + "     and convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) <= End_date and end_date is not null) "
                    strSqlPart2 = strSqlPart2 + "     OR (convert(datetime,'" & dtDateForRetailPrice.Value.ToString("dd/MMM/yyyy", CultureInfo.InvariantCulture) & "',102) >= Start_Date and End_Date is null))  AND tblDefProducts.status = 1  "
                    ' The inventory INNER JOIN again limits the rows to SKUs that have an
                    ' inventory record.
                    strSqlPart2 = strSqlPart2 + " )  SKUHelp INNER JOIN tblShopProductInventory ON  SKUHelp.Product_Item_ID = tblShopProductInventory.Product_Item_ID"
                    ' Restricts the inventory rows to the requested shop.
                    strSqlPart2 = strSqlPart2 + " WHERE (tblShopProductInventory.shop_id = " & intShopID & ") "
                    ' The line item restriction is joined to the shop condition with AND.
                    strSqlPart2 = strSqlPart2 + IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs) Or strPOSLineItemIDs = "0" Or strPOSLineItemIDs = "", "", " AND line_item_id in (" & IIf(IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs), 0, strPOSLineItemIDs) & ")")
                    ' Sorting follows the same option as the other SKU lists.
                    strSqlPart2 = strSqlPart2 + IIf(intProductHelpOption = 1, " ORDER BY  [ProductSorting],[Combinition],[Size] ", " ORDER BY  item_name,[Combinition],[Size]")
                    ' The assembled stock query is ready to run.
                    StrSQL = strSqlPart1 + "  " + strSqlPart2
                End If
            End If

            ' The adapter opens and closes its own connection from the connection string during
            ' Fill.
            con = New SqlDataAdapter(StrSQL, SQLHelper.CON_STR)
            ' The table is named after the ProductHelpList key, so the result carries that name
            ' wherever it is stored or looked up.
            Dim dtProductHelp As New DataTable(EnumHashTableKeyConstants.ProductHelpList.ToString())
            ' Fill adds one column per select alias and one row per result row.
            con.Fill(dtProductHelp)
            Return dtProductHelp

        Catch ex As SqlException
            ' SQL errors are passed up to the caller, and no empty table is returned.
            Throw ex
        Catch ex As Exception
            ' Any other error, including a failure in the shop lookup or the configuration reads,
            ' is also passed up.
            Throw ex
        Finally
            ' Clears the adapter reference whether the query succeeded or failed.
            con = Nothing
        End Try
    End Function

#End Region

End Class
