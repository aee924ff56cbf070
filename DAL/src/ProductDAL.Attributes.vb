Imports System.Data.SqlClient
Imports Utility.Utility
Partial Public Class ProductDAL
    ''' <summary>
    ''' The attribute collection the reports group by: one row per SKU (Product_Item_ID), or per
    ''' product (Product_ID) when blnProductBased, with the names of its attributes under the
    ''' captions the attribute selection screen gives them (Line Item, Category, Sub Category,
    ''' Product Group, Gender, Life Type, Calender Season, Value Addition, Age Group, Packaging Code,
    ''' Purchase Type, Manufacture Type, Acquire Type, Cost Type, Supplier).
    ''' </summary>
    Public Function GetProductAttributeCollection(ByVal blnProductBased As Boolean) As DataTable
        ' The adapter is declared outside the Try so the Finally can clear it.
        Dim da As SqlDataAdapter
        Try
            ' With blnProductBased, the Product_Item_ID column and the tblProductItem join are
            ' both left out, which gives one row per product. Without it, the inner join gives one
            ' row per item and drops products that have no items. Every attribute join is a LEFT
            ' OUTER join, so a missing reference gives a NULL name and keeps the row. The Cost
            ' Type name comes from the cboTableCollection column named by gstrInputLanguage. Its
            ' cboTableName filter sits in the ON clause, so products with no cost type still
            ' appear. An empty Purchase_type or Acquire_type is turned into NULL, so it matches
            ' nothing and shows as NULL. Sub Category names come from tblDefDefects through
            ' defect_id.
            Dim strSQL As String = "SELECT " & IIf(blnProductBased, "", "tblProductItem.Product_Item_ID AS Product_Item_ID, ") & _
                " tblDefProducts.product_id AS Product_ID, " & _
                " tblDefLineItems.field_name AS [Line Item], tblDefCategory.field_name AS Category, " & _
                " tblDefDefects.field_name AS [Sub Category], tblDefProductGroups.field_name AS [Product Group], " & _
                " cboProductGender.field_name AS Gender, cboProductLifeType.field_name AS [Life Type], " & _
                " tblDefCalendarSeasons.field_name AS [Calender Season], tblDefProductValueAdditionBy.field_name AS [Value Addition], " & _
                " tblDefAgeGroups.field_name AS [Age Group], tblDefPackagingCodes.field_name AS [Packaging Code], " & _
                " cboProductPurchaseType.field_name AS [Purchase Type], cboProductManufacturedBy.field_name AS [Manufacture Type], " & _
                " cboProductAcquireType.field_name AS [Acquire Type], cboCostType." & gstrInputLanguage & " AS [Cost Type], " & _
                " tblDefSuppliers.field_name AS Supplier " & _
                " FROM tblDefProducts " & _
                IIf(blnProductBased, "", " INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID ") & _
                " LEFT OUTER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                " LEFT OUTER JOIN tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id " & _
                " LEFT OUTER JOIN tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id " & _
                " LEFT OUTER JOIN tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id " & _
                " LEFT OUTER JOIN cboProductGender ON tblDefProducts.Gender = cboProductGender.Product_Gender_ID " & _
                " LEFT OUTER JOIN cboProductLifeType ON tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID " & _
                " LEFT OUTER JOIN tblDefCalendarSeasons ON tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id " & _
                " LEFT OUTER JOIN tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID " & _
                " LEFT OUTER JOIN tblDefAgeGroups ON tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id " & _
                " LEFT OUTER JOIN tblDefPackagingCodes ON tblDefProducts.Packaging_code_id = tblDefPackagingCodes.packaging_code_id " & _
                " LEFT OUTER JOIN cboProductPurchaseType ON CASE WHEN (tblDefProducts.Purchase_type = '') THEN NULL ELSE tblDefProducts.Purchase_type END = cboProductPurchaseType.Product_Purchase_Type_ID " & _
                " LEFT OUTER JOIN cboProductManufacturedBy ON tblDefProducts.Manufacture_type = cboProductManufacturedBy.Product_Manufactured_By_Id " & _
                " LEFT OUTER JOIN cboProductAcquireType ON CASE WHEN (tblDefProducts.Acquire_type = '') THEN NULL ELSE tblDefProducts.Acquire_type END = cboProductAcquireType.Product_Acquire_Type_ID " & _
                " LEFT OUTER JOIN cboTableCollection cboCostType ON tblDefProducts.Cost_Type = cboCostType.cboID AND cboCostType.cboTableName = 'cboCostType' " & _
                " LEFT OUTER JOIN tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id "
            ' The adapter takes a connection string, so Fill opens and closes its own connection.
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The table is named after the enum member's name, so a product-based result and an
            ' item-based result differ by TableName.
            Dim dt As New DataTable(IIf(blnProductBased, EnumHashTableKeyConstants.GetProductBasedAttributeList, EnumHashTableKeyConstants.GetProductAttributeList).ToString)
            ' Columns are created from the query, so the Product_Item_ID column exists only in
            ' item-based mode.
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally runs on success and on a rethrown error alike.
            da = Nothing
        End Try
    End Function
End Class
