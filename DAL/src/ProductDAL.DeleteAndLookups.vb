Imports Model
Imports Utility
Imports System.Data
Imports System.Data.SqlClient


Partial Public Class ProductDAL

    ''' <summary>
    ''' Returns the product_item_id for one product, size and Combinition_ID. It returns 0 when no
    ''' row matches, so callers must treat 0 as not found.
    ''' </summary>
    Public Function Get_ProductITem(ByVal Product_ID As Integer, ByVal Size_Id As Integer, ByVal Color_Id As Integer) As Integer
        Try
            Dim strSQL As String
            ' The three Integer arguments are concatenated as digits, and Color_Id is matched
            ' against Combinition_ID.
            strSQL = " Select product_item_id FROM tblProductItem where Product_ID = " & Product_ID & " " & _
                     "And Size_ID = " & Size_Id & " " & _
                     "And Combinition_ID = " & Color_Id & " "

            ' The row is fetched through DALReports.ReturnDataRow, and a Nothing result is what
            ' leads to the 0 below.
            Dim objDALReports As DALReports = New DALReports
            Dim drSizes As DataRow = objDALReports.ReturnDataRow(strSQL, Nothing)
            If Not drSizes Is Nothing Then
                ' Only column 0 of the returned row is read, and CInt fails if it holds DBNull.
                Return CInt(drSizes.Item(0))
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns Product_ID as text, or "0" when the code is unknown. The result is a String, so
    ''' callers compare with "0" or convert it.
    ''' </summary>
    Public Function Get_ProductID(ByVal strProductCode As String) As String
        Try
            ' A null code is treated as empty. Single quotes are doubled so the value stays inside
            ' the literal, for example O'Neil becomes 'O''Neil'.
            Dim strSQL As String = "Select Product_ID from tblDefProducts where product_code = '" & If(strProductCode, "").Replace("'", "''") & "'"
            ' The row is read through DALReports.ReturnDataRow, and only its first column becomes
            ' the returned text.
            Dim objDALReports As DALReports = New DALReports
            Dim drSizes As DataRow = objDALReports.ReturnDataRow(strSQL, Nothing)
            If Not drSizes Is Nothing Then
                Return drSizes.Item(0).ToString
            Else
                Return CStr(0)
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one product and everything hanging off its product items in a single transaction. It
    ''' returns True only after the commit. On any failure it rolls back and rethrows, so it never
    ''' returns False.
    ''' </summary>
    Public Function Deleted(ByVal objProduct As Product) As Boolean
        ' The connection and transaction are created before the Try, so the Catch blocks cover
        ' only the work done after BeginTransaction.
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction()
        Try
            'Delete record from tblShopProductInventory
            If Utility.Utility.GetSystemConfigurationValue("product_code_only") = "True" And (Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = "1") Then
                ' The If above uses And, which evaluates both sides, so Version is read and
                ' decrypted even when product_code_only is not "True". When both tests pass,
                ' ModifyReOrderLevel runs first, on the same transaction, with
                ' objProduct.ReOrderLevel and the "Delete" action.
                ModifyReOrderLevel(trans, objProduct.ReOrderLevel, "Delete")
            End If
            Dim strSQL As String
            ' Children go first because every later subquery finds the product's items through
            ' tblProductItem. If tblProductItem were deleted earlier, these subqueries would match
            ' nothing and the child rows would be left behind.
            strSQL = "DELETE FROM tblShopProductInventory " & _
            "WHERE product_item_id IN " & _
            "(SELECT product_item_id FROM tblProductItem " & _
             "WHERE product_id = " & objProduct.ProductID & ")"
            ' Shop inventory rows are the first item-linked rows removed.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            ' ActivityLog is one object reused for every step. Each step overwrites SQLType,
            ' TableName and SQL, so BuildSQLLog must be called before the next step changes them.
            objProduct.ActivityLog.SQLType = "DELETE"
            objProduct.ActivityLog.TableName = "tblShopProductInventory"
            objProduct.ActivityLog.SQL = strSQL
            ' The log writers receive the same transaction as the deletes.
            UtilityDAL.BuildSQLLog(objProduct.ActivityLog, trans)

            'Delete record from tblDefProductInvLevelNBlock
            strSQL = "DELETE FROM tblDefProductInvLevelNBlock " & _
            "WHERE product_item_id IN " & _
            "(SELECT product_item_id FROM tblProductItem " & _
             "WHERE product_id = " & objProduct.ProductID & ")"
            ' Removes the inventory level and block rows of the product's items.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            objProduct.ActivityLog.SQLType = "DELETE"
            objProduct.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
            objProduct.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProduct.ActivityLog, trans)

            'Delete from ConflictPrevention (tblDefProductPrice)
            strSQL = "DELETE FROM tblConflictPrevention " & _
            " WHERE product_price_id IN " & _
            " (SELECT product_price_id FROM tblDefProductPrice " & _
            " WHERE product_item_id IN " & _
            " (SELECT product_item_id FROM tblProductItem " & _
            " WHERE product_id = " & objProduct.ProductID & "))"
            ' This delete reaches conflict rows through the product's prices, so it must run
            ' before tblDefProductPrice is emptied below; once the price rows are gone its
            ' subquery finds nothing. It writes no log entry.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            'Delete from ConflictPrevention (tblProductItem)
            strSQL = "DELETE FROM tblConflictPrevention " & _
            " WHERE product_item_id IN (SELECT product_item_id FROM tblProductItem" & _
             " WHERE product_id = " & objProduct.ProductID & ")"
            ' Removes the conflict rows tied directly to the items. This delete also writes no log
            ' entry.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            'Delete record from tblDefProductPrice
            strSQL = "DELETE FROM tblDefProductPrice " & _
            " WHERE product_item_id IN (SELECT product_item_id FROM tblProductItem" & _
             " WHERE product_id = " & objProduct.ProductID & ")"
            ' Every price row of the product's items goes, whether or not it has an end_date,
            ' because no date filter is applied.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            objProduct.ActivityLog.SQLType = "DELETE"
            objProduct.ActivityLog.TableName = "tblDefProductPrice"
            objProduct.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProduct.ActivityLog, trans)

            'Delete record from tblProductItem
            strSQL = "DELETE FROM TblProductItem " & _
             " WHERE product_id = " & objProduct.ProductID
            ' The item rows go only after every statement that reaches them through a subquery.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            objProduct.ActivityLog.SQLType = "DELETE"
            objProduct.ActivityLog.TableName = "TblProductItem"
            objProduct.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProduct.ActivityLog, trans)

            'Delete Product Item from Product
            strSQL = "DELETE FROM TblDefProducts " & _
             " WHERE product_id = " & objProduct.ProductID
            ' The product row itself is removed last.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            objProduct.ActivityLog.SQLType = "DELETE"
            objProduct.ActivityLog.TableName = "TblDefProducts"
            objProduct.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProduct.ActivityLog, trans)

            ' The final activity entry reuses the last step's values (TableName "TblDefProducts"
            ' and its SQL) together with the action and reference set here.
            objProduct.ActivityLog.FormAction = "Delete"
            ' LogRef carries the product id, so the activity entry points back to the deleted
            ' product.
            objProduct.ActivityLog.LogRef = objProduct.ProductID
            objProduct.ActivityLog.RefType = "Product ID"
            ' BuildActivityLog writes the summary entry after the per-table BuildSQLLog entries,
            ' on the same transaction.
            UtilityDAL.BuildActivityLog(objProduct.ActivityLog, trans)

            ' Commit comes only after every delete and every log call has succeeded.
            trans.Commit()
            Return True
        Catch sqlex As SqlException
            ' SqlException is caught on its own but handled like any other exception: roll back,
            ' then rethrow.
            trans.Rollback()
            Throw (sqlex)
        Catch ex As Exception
            trans.Rollback()
            Throw (ex)
        Finally
            ' The connection is closed on both the commit path and the rollback path.
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the matching Product_Code rows. An unknown code gives an empty table, so callers
    ''' test Rows.Count.
    ''' </summary>
    Public Function GetProductCode(ByVal Product_Code As String) As DataTable
        Try
            Dim strSQL As String
            ' The code is passed as the @Product_Code parameter, so quotes in it need no escaping,
            ' unlike Get_ProductID, which doubles them.
            strSQL = "Select Product_Code from tbldefproducts where PRoduct_Code = @Product_Code"
            Dim da As System.Data.SqlClient.SqlDataAdapter
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' A null code is sent as an empty string instead of DBNull, so it matches only
            ' products whose code is empty.
            da.SelectCommand.Parameters.AddWithValue("@Product_Code", If(Product_Code, String.Empty))
            ' The table is named from the Product key of EnumHashTableKeyConstants. All three
            ' listing methods use the same name.
            Dim tblProducts As DataTable = New DataTable(Utility.Utility.EnumHashTableKeyConstants.Product.ToString)
            ' Fill opens and closes the adapter's own connection, and the only column returned is
            ' Product_Code.
            da.Fill(tblProducts)
            Return tblProducts
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


    ''' <summary>
    ''' Lists products in one of two result shapes, chosen by blnAssortmentEnabled. A non-empty
    ''' strCondition narrows the list to one line item.
    ''' </summary>
    Public Function GetAllProductsAttributes(Optional ByVal strCondition As String = "", Optional ByVal blnAssortmentEnabled As Boolean = False) As DataTable
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            ' There are two result shapes. Without assortment, each row is a product item with its
            ' price. With assortment, each row is one product and the item and price columns are
            ' fixed at 0.
            If Not blnAssortmentEnabled Then
                ' Items and prices are joined with nested INNER joins whose ON clauses come at the
                ' end. A product with no item or no price row therefore does not appear, and a
                ' product yields one row per matching item. cboDiscountTypes sits on the left of a
                ' RIGHT OUTER JOIN, so products with no matching purchase unit stay in the list.
                ' An empty Purchase_type or Acquire_type becomes NULL before matching, so it finds
                ' no lookup row while the product row stays. The INNER join on cboTableCollection
                ' drops products whose Basic_designed has no 'cboDesign' entry.
                strSQL = " SELECT     tblDefProducts.product_id, tblDefProducts.line_item_id, tblDefProducts.Product_code AS [Product Code], " & _
                                        "tblDefProducts.item_name AS [Product Name], " & _
                                         " tblDefProducts.category_id, tblDefProducts.subcategory_id, " & _
                                         " tblDefProducts.Gender, " & _
                                          " tblDefProducts.calendar_season_id, tblDefProducts.Product_group_id,  " & _
                                         " tblDefProducts.Age_groups_id, " & _
                                          " tblDefProducts.number_of_pieces AS [Style ID], tblDefProducts.Creation_Date AS [Creation Date], tblDefProducts.Basic_designed AS [Design ID], " & _
                                          " tblDefProducts.status AS Active, tblProductItem.Avg_Cost_Price [Average Cost]," & _
                                         "tblDefProductPrice.product_price as [Retial Price], " & _
                                         " tblDefProducts.product_life_type, cboProductLifeType.field_name AS [Product Life Type], tblDefProducts.Manufacture_type AS ManufactureTypeID, " & _
                                         " cboProductManufacturedBy.field_name AS [Manufacture Type], tblDefProducts.Purchase_type AS PurchaseTypeID, " & _
                                         " tblDefProducts.Acquire_type AS AcquireTypeID, " & _
                                         " tblDefProducts.supplier_id, " & _
                                         " tblDefProducts.Packaging_code_id,tblDefProducts.Value_addition_by_ID, " & _
                                         " tblDefProducts.Technical_details AS [Technical Details], " & _
                                         " tblDefProducts.sort_order AS Sort, tblDefProducts.Cost_Type AS [Cost Type], tblDefProducts.IsUserDefine AS [User Defined], " & _
                                         " tblDefProducts.Other_Code AS [Other Code], tblDefProducts.Pur_Con_Unit AS [Purchase Unit ID], " & _
                                         " tblDefProducts.Pur_Con_factor AS [Purchase Con.], tblDefProducts.Tax_At_Retail_Price AS [Tax At Retail Price], " & _
                                         " tblDefProducts.Sale_Tax AS [Sales Tax], tblDefProducts.Barcode_Print AS [No Barcode], tblDefProducts.vat AS VAT, " & _
                                         " tblDefProducts.vat_type AS [VAT Type], " & _
                                          " tblProductItem.Product_Item_ID as Product_Item_ID" & _
                    " FROM         cboDiscountTypes RIGHT OUTER JOIN " & _
                                          " tblDefProducts LEFT OUTER JOIN " & _
                                         " cboProductGender ON tblDefProducts.Gender = cboProductGender.Product_Gender_ID LEFT OUTER JOIN " & _
                                         " tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN " & _
                                         " tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id LEFT OUTER JOIN " & _
                                         " tblDefCalendarSeasons ON tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id LEFT OUTER JOIN " & _
                                         " tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN " & _
                                         " tblDefAgeGroups ON tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id LEFT OUTER JOIN " & _
                                         " cboProductLifeType ON tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID LEFT OUTER JOIN " & _
                                         " cboProductManufacturedBy ON tblDefProducts.Manufacture_type = cboProductManufacturedBy.Product_Manufactured_By_Id LEFT OUTER JOIN " & _
                                         " cboProductPurchaseType ON CASE WHEN (tblDefProducts.Purchase_type = '') THEN NULL " & _
                                         " ELSE tblDefProducts.Purchase_type END = cboProductPurchaseType.Product_Purchase_Type_ID LEFT OUTER JOIN " & _
                                         " cboProductAcquireType ON CASE WHEN (tblDefProducts.Acquire_type = '') THEN NULL " & _
                                         " ELSE dbo.tblDefProducts.Acquire_type END = cboProductAcquireType.Product_Acquire_Type_ID LEFT OUTER JOIN " & _
                                         " tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id LEFT OUTER JOIN " & _
                                         " tblDefPackagingCodes ON tblDefProducts.Packaging_code_id = tblDefPackagingCodes.packaging_code_id LEFT OUTER JOIN " & _
                                         " tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID INNER JOIN " & _
                                         " cboTableCollection ON tblDefProducts.Basic_designed = cboTableCollection.CboID AND cboTableCollection.CboTableName = 'cboDesign' " & _
                                           "INNER JOIN  tblProductItem INNER JOIN  tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id ON " & _
                                         " tblDefProducts.product_id = tblProductItem.Product_ID ON cboDiscountTypes.discount_type_id = tblDefProducts.Pur_Con_Unit "
                ' strCondition is a line_item_id. CInt throws on non-numeric text, for example
                ' "abc", before any query runs.
                If strCondition.Trim.Length > 0 Then
                    ' With a condition, only prices whose end_date is Null are kept. Without a
                    ' condition the same end_date filter applies, so only the current price row
                    ' of each item is returned.
                    strSQL &= " WHERE tblDefProducts.line_item_id = " & CInt(strCondition) & " And tblDefProductPrice.end_date is Null"
                Else
                    ' An item with no price row whose end_date is Null drops out of the list
                    ' entirely, because the price join is an INNER join.
                    strSQL &= " WHERE tblDefProductPrice.end_date is Null"
                End If
                ' Ordering by sort_order then Product_number is the same in all three queries.
                strSQL &= " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number"
            Else

                ' The assortment shape reads Average_cost from tblDefProducts instead of
                ' tblProductItem.Avg_Cost_Price. It returns 0 as [Retial Price] and
                ' Product_Item_ID, keeping the same column names as the other shape so callers can
                ' read either one. No item or price table is joined, so products without items are
                ' listed too.
                strSQL = "SELECT     tblDefProducts.product_id, tblDefProducts.line_item_id, tblDefProducts.Product_code AS [Product Code], " & _
                                         "tblDefProducts.item_name AS [Product Name], " & _
                                         " tblDefProducts.category_id, tblDefProducts.subcategory_id, " & _
                                         " tblDefProducts.Gender, " & _
                                          " tblDefProducts.calendar_season_id, tblDefProducts.Product_group_id, " & _
                                         " tblDefProducts.Age_groups_id, " & _
                                          " tblDefProducts.number_of_pieces AS [Style ID], tblDefProducts.Creation_Date AS [Creation Date], tblDefProducts.Basic_designed AS [Design ID], " & _
                                          " tblDefProducts.status AS Active, tblDefProducts.Average_cost AS [Average Cost],0 as [Retial Price], " & _
                                         "tblDefProducts.product_life_type, " & _
                                         " tblDefProducts.Manufacture_type AS ManufactureTypeID, " & _
                                         " tblDefProducts.Purchase_type AS PurchaseTypeID, " & _
                                         " tblDefProducts.Acquire_type AS AcquireTypeID, " & _
                                         " tblDefProducts.supplier_id, " & _
                                         " tblDefProducts.Packaging_code_id, tblDefProducts.Value_addition_by_ID, " & _
                                         " tblDefProducts.Technical_details AS [Technical Details], " & _
                                         " tblDefProducts.sort_order AS Sort, tblDefProducts.Cost_Type AS [Cost Type], tblDefProducts.IsUserDefine AS [User Defined], " & _
                                         " tblDefProducts.Other_Code AS [Other Code], tblDefProducts.Pur_Con_Unit AS [Purchase Unit ID], tblDefProducts.Pur_Con_factor AS [Purchase Con.], " & _
                                         " tblDefProducts.Tax_At_Retail_Price AS [Tax At Retail Price], tblDefProducts.Sale_Tax AS [Sales Tax], tblDefProducts.Barcode_Print AS [No Barcode], " & _
                                         " tblDefProducts.vat AS VAT, tblDefProducts.vat_type AS [VAT Type], " & _
                                          " 0 as Product_Item_ID " & _
                          " FROM         tblDefProducts LEFT OUTER JOIN " & _
                                         " cboProductGender ON tblDefProducts.Gender = cboProductGender.Product_Gender_ID LEFT OUTER JOIN " & _
                                         " tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN " & _
                                         " tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id LEFT OUTER JOIN " & _
                                         " tblDefCalendarSeasons ON tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id LEFT OUTER JOIN " & _
                                         " tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN " & _
                                         " tblDefAgeGroups ON tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id LEFT OUTER JOIN " & _
                                         " cboProductLifeType ON tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID LEFT OUTER JOIN " & _
                                         " cboProductManufacturedBy ON tblDefProducts.Manufacture_type = cboProductManufacturedBy.Product_Manufactured_By_Id LEFT OUTER JOIN " & _
                                         " cboProductPurchaseType ON CASE WHEN (tblDefProducts.Purchase_type = '') THEN NULL " & _
                                         " ELSE tblDefProducts.Purchase_type END = cboProductPurchaseType.Product_Purchase_Type_ID LEFT OUTER JOIN " & _
                                         " cboProductAcquireType ON CASE WHEN (tblDefProducts.Acquire_type = '') THEN NULL " & _
                                         " ELSE dbo.tblDefProducts.Acquire_type END = cboProductAcquireType.Product_Acquire_Type_ID LEFT OUTER JOIN " & _
                                         " tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id LEFT OUTER JOIN " & _
                                         " tblDefPackagingCodes ON tblDefProducts.Packaging_code_id = tblDefPackagingCodes.packaging_code_id LEFT OUTER JOIN " & _
                                         " tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID INNER JOIN " & _
                                         " cboTableCollection ON tblDefProducts.Basic_designed = cboTableCollection.CboID AND cboTableCollection.CboTableName = 'cboDesign' " & _
                                           "Left Outer Join  cboDiscountTypes on tblDefProducts.Pur_Con_Unit = cboDiscountTypes.discount_type_id"
                ' No end_date filter is added here, because this shape joins no price table.
                If strCondition.Trim.Length > 0 Then
                    strSQL &= " WHERE tblDefProducts.line_item_id = " & CInt(strCondition)
                End If
                strSQL &= " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number"

            End If

            ' The SQL built above runs only here, through an adapter that opens and closes its own
            ' connection, outside any transaction.
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim tblProducts As DataTable = New DataTable(Utility.Utility.EnumHashTableKeyConstants.Product.ToString)
            da.Fill(tblProducts)
            Return tblProducts
        Catch ex As Data.SqlClient.SqlException
            ' Both catches only rethrow. Setting da to Nothing in Finally just clears the local
            ' reference.
            Throw (ex)
        Catch ex As Exception
            Throw (ex)
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists products with lookup names, pictures and IsDefault. There is one row per product,
    ''' because no item or price table is joined.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            ' The design lookup is an INNER JOIN on cboTableCollection rows named 'cboDesign', so
            ' a product whose Basic_designed has no such row is left out. Every other lookup is a
            ' LEFT OUTER JOIN and gives a Null name when nothing matches. Besides a display name
            ' for each id, this list returns Product_Pic, Product_Thumbnail and IsDefault, which
            ' GetAllProductsAttributes does not.
            strSQL = "SELECT     tblDefProducts.product_id, tblDefProducts.line_item_id, tblDefProducts.Product_code AS [Product Code], " & _
                     "tblDefProducts.item_name AS [Product Name], " & _
                      " tblDefProducts.category_id AS [Category ID], tblDefCategory.field_name AS [Category Name], tblDefProducts.subcategory_id, " & _
                      " tblDefDefects.field_name AS [Sub Category Name], tblDefProducts.Gender, cboProductGender.field_name AS [Product Gender], " & _
                      " tblDefProducts.calendar_season_id, tblDefCalendarSeasons.field_name AS [Calendar Season], tblDefProducts.Product_group_id AS [Product Group ID],  " & _
                      "tblDefProductGroups.field_name AS [Product Group], tblDefProducts.Age_groups_id, tblDefAgeGroups.field_name AS [Age Group],  " & _
                      "tblDefProducts.number_of_pieces AS [Style ID], tblDefProducts.Creation_Date AS [Creation Date], tblDefProducts.Basic_designed AS [Design ID],cboTableCollection.ENGL_US As [Design], " & _
                      " tblDefProducts.status AS Active, tblDefProducts.Average_cost AS [Average Cost], tblDefProducts.product_life_type, " & _
                      " cboProductLifeType.field_name AS [Product Life Type], tblDefProducts.Manufacture_type AS ManufactureTypeID, " & _
                      " cboProductManufacturedBy.field_name AS [Manufacture Type], tblDefProducts.Purchase_type AS PurchaseTypeID, " & _
                      " cboProductPurchaseType.field_name AS [Purchase Type], tblDefProducts.Acquire_type AS AcquireTypeID, " & _
                      " cboProductAcquireType.field_name AS [Acquire Type], tblDefProducts.supplier_id, tblDefSuppliers.field_name AS [Supplier Name], " & _
                      " tblDefProducts.Packaging_code_id, tblDefPackagingCodes.field_name AS [Packaging Type], tblDefProducts.Value_addition_by_ID, " & _
                      " tblDefProductValueAdditionBy.Field_Name AS [Value Addition], tblDefProducts.Technical_details AS [Technical Details], " & _
                      " tblDefProducts.sort_order AS Sort, tblDefProducts.Cost_Type AS [Cost Type], tblDefProducts.IsUserDefine AS [User Defined], " & _
                      " tblDefProducts.Other_Code AS [Other Code], tblDefProducts.Pur_Con_Unit AS [Purchase Unit ID],cboDiscountTypes.field_name As [Purchase Unit], tblDefProducts.Pur_Con_factor AS [Purchase Con.], " & _
                      " tblDefProducts.Tax_At_Retail_Price AS [Tax At Retail Price], tblDefProducts.Sale_Tax AS [Sales Tax], tblDefProducts.Barcode_Print AS [No Barcode], " & _
                      " tblDefProducts.vat AS VAT, tblDefProducts.vat_type AS [VAT Type], tblDefProducts.Product_Pic AS [Product Pic], " & _
                      " tblDefProducts.Product_Thumbnail AS [Product Thumbnail], tblDefProducts.IsDefault " & _
                    " FROM         tblDefProducts LEFT OUTER JOIN " & _
                                         " cboProductGender ON tblDefProducts.Gender = cboProductGender.Product_Gender_ID LEFT OUTER JOIN " & _
                                         " tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN " & _
                                         " tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id LEFT OUTER JOIN " & _
                                         " tblDefCalendarSeasons ON tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id LEFT OUTER JOIN " & _
                                         " tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN " & _
                                         " tblDefAgeGroups ON tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id LEFT OUTER JOIN " & _
                                         " cboProductLifeType ON tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID LEFT OUTER JOIN " & _
                                         " cboProductManufacturedBy ON tblDefProducts.Manufacture_type = cboProductManufacturedBy.Product_Manufactured_By_Id LEFT OUTER JOIN " & _
                                         " cboProductPurchaseType ON CASE WHEN (tblDefProducts.Purchase_type = '') THEN NULL " & _
                                         " ELSE tblDefProducts.Purchase_type END = cboProductPurchaseType.Product_Purchase_Type_ID LEFT OUTER JOIN " & _
                                         " cboProductAcquireType ON CASE WHEN (tblDefProducts.Acquire_type = '') THEN NULL " & _
                                         " ELSE dbo.tblDefProducts.Acquire_type END = cboProductAcquireType.Product_Acquire_Type_ID LEFT OUTER JOIN " & _
                                         " tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id LEFT OUTER JOIN " & _
                                         " tblDefPackagingCodes ON tblDefProducts.Packaging_code_id = tblDefPackagingCodes.packaging_code_id LEFT OUTER JOIN " & _
                                         " tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID INNER JOIN " & _
                                         " cboTableCollection ON tblDefProducts.Basic_designed = cboTableCollection.CboID AND cboTableCollection.CboTableName = 'cboDesign' " & _
                                          "Left Outer Join  cboDiscountTypes on tblDefProducts.Pur_Con_Unit = cboDiscountTypes.discount_type_id"
            ' strCondition is a line_item_id and is converted with CInt, so non-numeric text
            ' throws. Empty or whitespace text means no filter.
            If strCondition.Trim.Length > 0 Then
                strSQL &= " WHERE tblDefProducts.line_item_id = " & CInt(strCondition)
            End If
            strSQL &= " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number"
            ' The adapter opens and closes its own connection for this read, so the query runs
            ' outside any transaction.
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim tblProducts As DataTable = New DataTable(Utility.Utility.EnumHashTableKeyConstants.Product.ToString)
            da.Fill(tblProducts)
            Return tblProducts
        Catch ex As Data.SqlClient.SqlException
            Throw (ex)
        Catch ex As Exception
            Throw (ex)
        Finally
            da = Nothing
        End Try
    End Function

End Class
