Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Model
Imports Utility
Partial Public Class ProductDAL
    ''' <summary>
    ''' Writes every editable column of one product, applies the pending size and combination
    ''' removals, saves SKUs, optionally adjusts reorder levels and logs the activity, all inside
    ''' one transaction so that a failure in any step undoes every earlier step. It returns True
    ''' only after Commit and otherwise rethrows.
    ''' </summary>
    Public Function Update(ByVal objProduct As Product) As Boolean
        ' The connection and transaction are created before the Try block. Every later statement,
        ' including those in CanRemoveSize, DeleteSKU, SaveSKUs and ModifyReOrderLevel, is given
        ' mySQLTrans, so the Rollback below covers them all.
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim mySQLTrans As SqlTransaction = conn.BeginTransaction
        Try

            Dim intRowAffected As Integer

            Dim strSQL, strAssortmentSQL As String

            Dim blnAssortmentEnabled As Boolean
            Dim strSizeIDs(), strCombinationIDs() As String
            Dim i, j As Integer

            ' Text values have single quotes doubled so they stay inside their SQL literals, and
            ' ID columns use IIf to send NULL for 0. For example, CategoryID 0 gives "category_id
            ' = NULL", while 12 gives "category_id = 12". IIf evaluates both branches before
            ' choosing. Creation_Date is written as yyyy-MM-dd, so any time part of CreationDate
            ' is dropped.
            strSQL = "UPDATE tblDefProducts SET " & _
                    " line_item_id = " & objProduct.LineItemID & ", " & _
                    " item_name = N'" & objProduct.ItemName.Replace("'", "''") & "', " & _
                    " sort_order = " & objProduct.SortOrder & "," & _
                    " category_id = " & IIf(objProduct.CategoryID = 0, "NULL", objProduct.CategoryID) & ", " & _
                    " Gender = " & objProduct.Gender & ", " & _
                    " Average_cost = " & objProduct.AverageCost & "," & _
                    " product_life_type = " & objProduct.ProductLifeType & "," & _
                    " calendar_season_id = " & IIf(objProduct.CalendarSeasonID = 0, "NULL", objProduct.CalendarSeasonID) & ", " & _
                    " Technical_details = N'" & objProduct.TechnicalDetails.Replace("'", "''") & "', " & _
                    " supplier_id = " & IIf(objProduct.SupplierID = 0, "NULL", objProduct.SupplierID) & ", " & _
                    " Basic_designed = " & objProduct.BasicDesigned & ", " & _
                    " Value_addition_by_ID = " & IIf(objProduct.ValueAdditionByID = 0, "NULL", objProduct.ValueAdditionByID) & ", " & _
                    " Product_group_id = " & IIf(objProduct.ProductGroupID = 0, "NULL", objProduct.ProductGroupID) & ", " & _
                    " Acquire_type = " & IIf(objProduct.AcquireType = 0, "NULL", objProduct.AcquireType) & ", " & _
                    " Manufacture_type = " & IIf(objProduct.ManufactureType = 0, "NULL", objProduct.ManufactureType) & ", " & _
                    " Purchase_type = " & objProduct.PurchaseType & ", " & _
                    " Packaging_code_id = " & IIf(objProduct.PackagingCodeId = 0, "NULL", objProduct.PackagingCodeId) & ", " & _
                    " Age_groups_id = " & IIf(objProduct.AgeGroupsID = 0, "NULL", objProduct.AgeGroupsID) & ", " & _
                    " status = " & objProduct.Status & ", " & _
                    " IsDefault = " & objProduct.IsDefault & ", " & _
                     " mem_discount_criteria = '" & Replace(objProduct.MemberDiscountCriteria, "'", "''") & "', " & _
                    " custom_discount = " & objProduct.CustomDiscount & ", " & _
                    " number_of_pieces = " & objProduct.NumberOfPieces & ", " & _
                    " Creation_Date = '" & Format(objProduct.CreationDate, "yyyy-MM-dd") & "', " & _
                    " Product_Thumbnail = '" & Replace(objProduct.ProductThumbnail, "'", "''") & "', " & _
                    " Product_Pic = '" & Replace(objProduct.ProductPic, "'", "''") & "', " & _
                    " subcategory_id = " & IIf(objProduct.SubCategoryID = 0, "NULL", objProduct.SubCategoryID) & ", " & _
                    " Cost_Type = " & objProduct.CostType & ", " & _
                    " IsUserDefine = " & IIf(objProduct.IsUserDefine, 1, 0) & ", " & _
                    " Other_Code = '" & Replace(objProduct.OtherCode, "'", "''") & "', " & _
                    " Pur_Con_Unit = " & objProduct.PurConUnit & ", " & _
                    " Pur_Con_factor = " & objProduct.PurConFactor & ", " & _
                    " Tax_At_Retail_Price = " & IIf(objProduct.TaxAtRetailPrice, 1, 0) & ", " & _
                    " Sale_Tax = " & objProduct.SaleTax & ", " & _
                    " Barcode_Print = " & IIf(objProduct.BarcodePrint, 1, 0) & ", " & _
                    " vat = " & objProduct.VAT & ", " & _
                     " vat_type = '" & Replace(objProduct.VATType, "'", "''") & "'" & _
                " WHERE product_id = " & objProduct.ProductID

            intRowAffected = SQLHelper.ExecuteNonQuery(mySQLTrans, CommandType.Text, strSQL, Nothing, 0)

            ' DeleteSizeIDs is a comma-separated list of size IDs. An empty string skips the loop,
            ' and "3,7" handles sizes 3 and 7. Every entry must convert with CInt, so a blank
            ' entry, such as the one after a trailing comma, throws and rolls back the whole
            ' update.
            If objProduct.DeleteSizeIDs.Length > 0 Then
                strSizeIDs = objProduct.DeleteSizeIDs.Split(",")
                For i = 0 To strSizeIDs.Length - 1
                    'If you remove the sizes then remove the SKUs for the sizes
                    If CanRemoveSize(mySQLTrans, objProduct.ProductID, CInt(strSizeIDs(i))) Then
                        ' A size's SKUs are deleted only when CanRemoveSize allows it, and a
                        ' refused size is skipped without an error. The combination argument is 0
                        ' here, while the combination loop below passes 0 for the size instead.
                        DeleteSKU(mySQLTrans, objProduct.ProductID, CInt(strSizeIDs(i)), 0)
                    End If
                Next
            End If

            ' Same rules as the size list: comma-separated, each entry must be an integer, and an
            ' empty string means no combination removals.
            If objProduct.DeleteCombinationIDs.Length > 0 Then
                strCombinationIDs = objProduct.DeleteCombinationIDs.Split(",")
                For j = 0 To strCombinationIDs.Length - 1
                    If CanRemoveCombination(mySQLTrans, objProduct.ProductID, CInt(strCombinationIDs(j))) Then
                        DeleteSKU(mySQLTrans, objProduct.ProductID, 0, CInt(strCombinationIDs(j)))
                    End If
                Next
            End If

            ' SaveSKUs runs after both removal loops, in "Update" mode and on the same
            ' transaction, so it sees the product row and SKU rows as already changed above.
            SaveSKUs(mySQLTrans, objProduct, "Update")


            'Check line item assortment is ON or OFF
            strAssortmentSQL = "SELECT isAssortmentEnabled " & _
                "FROM tblDefLineItems " & _
                "WHERE line_item_id = " & objProduct.LineItemID
            ' The assortment flag is read for objProduct.LineItemID, which is the line item just
            ' written to the product row above, and the scalar is converted to Boolean.
            blnAssortmentEnabled = SQLHelper.ExecuteScaler(mySQLTrans, CommandType.Text, strAssortmentSQL, Nothing)

            ' Reorder levels are changed only when the line item has assortment switched off and
            ' the decrypted "Version" configuration value is "1". Because And does not
            ' short-circuit, the configuration value is read and decrypted even when the flag is
            ' True.
            If blnAssortmentEnabled = False And Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = "1" Then
                ModifyReOrderLevel(mySQLTrans, objProduct.ReOrderLevel, "Update")
            End If

            'Log the activity by the User
            objProduct.ActivityLog.SQLType = "UPDATE"
            ' The SQL log records the product UPDATE text. The form action, reference and
            ' reference type are filled in only after BuildSQLLog and before BuildActivityLog.
            ' Both log writes use the transaction, so they vanish if the method fails before
            ' Commit.
            objProduct.ActivityLog.TableName = "tblDefProducts"
            objProduct.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProduct.ActivityLog, mySQLTrans)
            objProduct.ActivityLog.FormAction = "Update"
            objProduct.ActivityLog.LogRef = objProduct.ProductID
            objProduct.ActivityLog.RefType = "Product ID"
            UtilityDAL.BuildActivityLog(objProduct.ActivityLog, mySQLTrans)
            ' Commit happens only after every step above has succeeded. Update is set to True
            ' afterwards, so a failing Commit reaches the Catch with nothing returned.
            mySQLTrans.Commit()
            Update = True
        Catch ex As Exception
            ' Undoes every statement issued on the transaction, including SKU deletions and log
            ' rows, and then passes the exception to the caller. Finally closes the connection on
            ' both paths.
            mySQLTrans.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Product Information Updating
    ''' </summary>
    Public Function UpdateProductInformation(ByVal objProductlist As List(Of Model.Product), Optional ByVal blnAssortmentEnabled As Boolean = False) As Boolean
        ' Bulk edit for a list of products. Each product gets a narrower column update than
        ' Update, leaving out line item, status, default, discounts, dates and pictures. When
        ' assortment is off, its item cost and open price are also updated. Everything shares one
        ' transaction and one progress window.
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim mySQLTrans As SqlTransaction = conn.BeginTransaction
        Dim objfrm As Utility.frmProgressBar_Dynamic = Nothing
        Try
            ' The window is created before any database work. The repeated DoEvents calls let it
            ' paint and process messages while this method keeps the UI thread busy inside the
            ' open transaction.
            objfrm = Utility.Utility.ShowProgressBar_Dynamic("frmUpdateProductInformation", objProductlist.Count, "Updating Grid")
            objfrm.Show()
            Application.DoEvents()
            Application.DoEvents()

            Dim strSQL, strPriceSQL As String

            For Each objProduct As Model.Product In objProductlist

                ' The bar advances by one per product before that product is written, so with N
                ' products it reaches N on the last one, even if that product then fails.
                objfrm.PB.Value += 1
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()


                ' Same quoting and 0-to-NULL rules as Update. No size, combination or SKU changes
                ' happen on this path.
                strSQL = "UPDATE tblDefProducts SET " & _
                        " item_name = N'" & objProduct.ItemName.Replace("'", "''") & "', " & _
                         " category_id = " & IIf(objProduct.CategoryID = 0, "NULL", objProduct.CategoryID) & ", " & _
                        " Gender = " & objProduct.Gender & ", " & _
                        " Average_cost = " & objProduct.AverageCost & "," & _
                        " product_life_type = " & objProduct.ProductLifeType & "," & _
                        " calendar_season_id = " & IIf(objProduct.CalendarSeasonID = 0, "NULL", objProduct.CalendarSeasonID) & ", " & _
                        " Technical_details = N'" & objProduct.TechnicalDetails.Replace("'", "''") & "', " & _
                        " supplier_id = " & IIf(objProduct.SupplierID = 0, "NULL", objProduct.SupplierID) & ", " & _
                        " Value_addition_by_ID = " & IIf(objProduct.ValueAdditionByID = 0, "NULL", objProduct.ValueAdditionByID) & ", " & _
                        " Product_group_id = " & IIf(objProduct.ProductGroupID = 0, "NULL", objProduct.ProductGroupID) & ", " & _
                        " Acquire_type = " & IIf(objProduct.AcquireType = 0, "NULL", objProduct.AcquireType) & ", " & _
                        " Manufacture_type = " & IIf(objProduct.ManufactureType = 0, "NULL", objProduct.ManufactureType) & ", " & _
                        " Purchase_type = " & objProduct.PurchaseType & ", " & _
                        " Packaging_code_id = " & IIf(objProduct.PackagingCodeId = 0, "NULL", objProduct.PackagingCodeId) & ", " & _
                        " Age_groups_id = " & IIf(objProduct.AgeGroupsID = 0, "NULL", objProduct.AgeGroupsID) & ", " & _
                         " number_of_pieces = " & objProduct.NumberOfPieces & ", " & _
                                          " subcategory_id = " & IIf(objProduct.SubCategoryID = 0, "NULL", objProduct.SubCategoryID) & ", " & _
                      " Cost_Type = " & objProduct.CostType & ", " & _
                        " IsUserDefine = " & IIf(objProduct.IsUserDefine, 1, 0) & ", " & _
                        " Other_Code = '" & Replace(objProduct.OtherCode, "'", "''") & "', " & _
                        " Pur_Con_Unit = " & objProduct.PurConUnit & ", " & _
                        " Pur_Con_factor = " & objProduct.PurConFactor & ", " & _
                         " Tax_At_Retail_Price = " & IIf(objProduct.TaxAtRetailPrice, 1, 0) & ", " & _
                        " Sale_Tax = " & objProduct.SaleTax & ", " & _
                         " Barcode_Print = " & IIf(objProduct.BarcodePrint, 1, 0) & ", " & _
                         " vat = " & objProduct.VAT & ", " & _
                        " sort_order = " & objProduct.SortOrder & ", " & _
                      " vat_type = '" & Replace(objProduct.VATType, "'", "''") & "'" & _
                    " WHERE product_id = " & objProduct.ProductID

                ' A ProductID with no matching row updates nothing and raises no error, and the
                ' loop simply continues.
                SQLHelper.ExecuteNonQuery(mySQLTrans, CommandType.Text, strSQL, Nothing, 0)

                'Log the activity by the User
                objProduct.ActivityLog.SQLType = "UPDATE"
                objProduct.ActivityLog.TableName = "tblDefProducts"
                objProduct.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objProduct.ActivityLog, mySQLTrans)

                Application.DoEvents()
                Application.DoEvents()

                ' blnAssortmentEnabled is a single flag supplied for the whole list, not read per
                ' line item as in Update. When it is True, only the product row and its logs are
                ' written.
                If blnAssortmentEnabled = False Then

                    ' Sets the average cost on the one product item given by ProductItemId. Unlike
                    ' the product and price updates, this statement is not passed to BuildSQLLog.
                    strSQL = "UPDATE    tblProductItem " & _
                           " SET              Avg_Cost_Price = " & objProduct.AverageCost & _
                           " WHERE     (Product_Item_ID = " & objProduct.ProductItemId & ")"
                    SQLHelper.ExecuteNonQuery(mySQLTrans, CommandType.Text, strSQL, Nothing, 0)

                    'Updating Price

                    strPriceSQL = ""

                    ' Only the open price row (end_date IS NULL) of the item is changed in place.
                    ' Price rows that already have an end date keep their old values.
                    strPriceSQL = "UPDATE tblDefProductPrice " & _
                        "SET  product_price = " & objProduct.Price & _
                        "  WHERE product_item_id = " & objProduct.ProductItemId & " AND end_date IS NULL"

                    SQLHelper.ExecuteNonQuery(mySQLTrans, CommandType.Text, strPriceSQL, Nothing, 0)


                    ' The same ActivityLog object is reused, with its SQL fields overwritten for
                    ' the price statement. As a result, one product produces two SQL log entries
                    ' when assortment is off.
                    objProduct.ActivityLog.SQLType = "UPDATE"
                    objProduct.ActivityLog.TableName = "tblDefProductPrice"
                    objProduct.ActivityLog.SQL = strPriceSQL
                    UtilityDAL.BuildSQLLog(objProduct.ActivityLog, mySQLTrans)
                End If

                Application.DoEvents()
                Application.DoEvents()
                'Log the activity by the User
                objProduct.ActivityLog.FormAction = "Update"
                ' The activity entry is written once per product, after that product's SQL log
                ' entries.
                objProduct.ActivityLog.LogRef = objProduct.ProductID
                objProduct.ActivityLog.RefType = "Product ID"
                UtilityDAL.BuildActivityLog(objProduct.ActivityLog, mySQLTrans)
            Next
            ' The status text is set just before the window is disposed, and both happen before
            ' Commit, so the window is already gone if the Commit then throws.
            objfrm.lblStatus.Text = "Grid Filing completed"
            objfrm.Dispose()
            mySQLTrans.Commit()

            UpdateProductInformation = True
        Catch ex As Exception
            ' objfrm is still Nothing if ShowProgressBar_Dynamic itself failed, hence the check
            ' before Dispose.
            If objfrm IsNot Nothing Then objfrm.Dispose()
            mySQLTrans.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try

    End Function

End Class
