Option Strict Off
Imports System.Data.SqlClient
Imports Utility.Utility


Partial Public Class ProductDAL

    ''' <summary>
    ''' Decides whether a product may be deleted by looking for its product items in dependent
    ''' tables. It returns True only when none of them hold a row. On a match it does not return
    ''' False; it throws an exception whose message names the first table found.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objProduct As Model.Product) As Boolean
        Try
            Dim strSQL As String
            'Checking if product item exists in physical production
            strSQL = "SELECT tblProductItem.Product_Item_ID [Shop SKU Count]  FROM tblProductItem " & _
                        " WHERE tblProductItem.Product_ID = " & objProduct.ProductID & _
                        " AND tblProductItem.Product_Item_ID IN (SELECT product_item_id FROM tblProductionInventory)"
            ' HasRows is all that is tested. Using closes the reader even when the Throw leaves
            ' the block.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblProductionInventory)")
                End If
            End Using

            'Checking if product item exists in STR if physical production exists

            Dim strVersion As String
            ' The same encrypted "Version" setting decides whether Update calls
            ' ModifyReOrderLevel. Here, the STR check runs for every value other than "1".
            strVersion = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            'Physical Production
            If strVersion <> "1" Then
                strSQL = "SELECT tblSTRMasterProductData.product_item_id " & _
                            " FROM tblSTRMasterProductData " & _
                            " INNER JOIN tblProductItem ON tblSTRMasterProductData.product_item_id = tblProductItem.Product_Item_Id " & _
                            " WHERE tblProductItem.product_Id  = " & objProduct.ProductID

                Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                    If dr.HasRows Then
                        Throw New Exception(gstrMsgDependentRecordExist + " (tblSTRMasterProductData)")
                    End If
                End Using
            End If

            ' Sales lines and physical inventory items are checked for every version, after the
            ' version-dependent STR check. The error therefore names the first table in this order
            ' that has a match.
            strSQL = "SELECT product_item_id " & _
                        " FROM tblSalesLineItems " & _
                        " WHERE product_item_id IN (SELECT product_item_id FROM tblProductItem WHERE product_id = " & objProduct.ProductID & ")"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblSalesLineItems)")
                End If
            End Using

            strSQL = "SELECT product_item_id " & _
                        " FROM tblPhysicalInventoryItems " & _
                        " WHERE product_item_id IN (SELECT product_item_id FROM tblProductItem WHERE product_id = " & objProduct.ProductID & ")"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblPhysicalInventoryItems)")
                End If
            End Using
            Return True
        Catch ex As Exception
            ' Dependency exceptions and database errors both reach the caller unchanged.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns False when the price's item is used in any of eleven transaction or inventory
    ''' tables, and True otherwise. The first query only confirms that the price row exists with a
    ''' nonzero item. The later queries use objProductPrice.ProductItemID, not the value just read.
    ''' </summary>
    Public Function IsPriceValidForDelete(ByVal objProductPrice As Model.ProductPrice) As Boolean
        Try
            Dim strSQL As String
            Dim nCount As Integer
            strSQL = "SELECT product_item_id FROM tblDefProductPrice " & _
                    " WHERE product_price_id = " & objProductPrice.ProductPriceID
            ' Val turns the scalar into a number. If the lookup yields 0, every usage check is
            ' skipped and the method returns True.
            nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
            If nCount <> 0 Then
                ' Each check reads the first matching product_item_id and treats any positive
                ' value as in use. For example, if item 42 is found in tblExchangeRequestItems,
                ' the method returns False at once without querying the remaining tables.
                ' ProductItemID is inserted as text inside IN (...).
                strSQL = "select product_item_id from tblExchangeRequestItems " & _
                             " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblPhysicalInventoryItems " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblProductionInventory " & _
                               " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblProductsBlocked " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblSalesLineItems " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblShopProductInventory " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblShopProductopeningInventory " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblShopWastage " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblShopWastageDetails " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblStrItems " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
                strSQL = "select product_item_id from tblStrMasterProductData " & _
                                " where product_item_id in (" & objProductPrice.ProductItemID & ")"
                nCount = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                If nCount > 0 Then
                    Return False
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
        ' Reached when the price lookup gave 0 or no table references the item.
        Return True
    End Function
    ''' <summary>
    ''' Checks that a new price starts later than the existing ones. Each ProductItem is first
    ''' resolved to its ID from size, combination and product, and that ID is written back onto the
    ''' caller's object. The IDs are joined after a leading "0" so the IN list is never empty: items
    ''' 12 and 15 give "0,12,15", and an unmatched item adds another 0.
    ''' </summary>
    Public Function IsValidNewPrice(ByVal objProductPrice As Model.ProductPrice) As Boolean
        Try
            Dim strSQL As String
            Dim nCount As Integer
            Dim strProductItemIDs As String = "0"
            Dim objProductItem As Model.ProductItem
            For Each objProductItem In objProductPrice.ProductItems
                strSQL = "SELECT product_item_id FROM tblProductItem " & _
                        " WHERE size_id = " & objProductItem.SizeID & _
                        " AND combinition_id = " & objProductItem.CombinitionID & _
                        " AND product_id = " & objProductItem.ProductID

                objProductItem.ProductItemID = Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))
                strProductItemIDs = strProductItemIDs & "," & objProductItem.ProductItemID
            Next objProductItem

            ' For "Save", any existing price starting at or after the new start date blocks it.
            ' For "Update", only closed prices (END_DATE set) do, so the currently open price does
            ' not block itself. Any other Action leaves nCount at 0, and the check passes.
            If objProductPrice.Action = "Save" Then
                strSQL = "SELECT COUNT(*) FROM tblDefProductPrice " & _
                    " WHERE product_item_id IN ( " & strProductItemIDs & ")" & _
                    " AND Convert(datetime,'" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:mm tt") & "',108)  <= start_date  "
                ' The start date is sent as text to the minute, so seconds are dropped before
                ' comparing with start_date. The count converts to Integer implicitly because
                ' Option Strict is Off.
                nCount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            ElseIf objProductPrice.Action = "Update" Then
                strSQL = "SELECT COUNT(*) FROM tblDefProductPrice " & _
                    " WHERE product_item_id IN ( " & strProductItemIDs & ")" & _
                    " AND Convert(datetime,'" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:mm tt") & "',108)  <= start_date   AND END_DATE IS Not NULL"
                nCount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            End If

            ' Rejection is by exception with a fixed message rather than a False return, so
            ' callers only ever receive True from this method.
            If nCount > 0 Then
                Throw New Exception("Start date of new price should be greater than Start Date of old price")
            End If

        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns False when another product already has exactly this item_name. In Edit mode the
    ''' product's own row is excluded, so saving under an unchanged name passes. In any other mode,
    ''' every existing row counts. strMode is compared with the enum member's name as text.
    ''' </summary>
    Public Function IsValidProductName(ByVal objProduct As Model.Product, ByVal strMode As String) As Boolean
        Try
            Dim strSQL As String
            Dim nCount As Integer
            strSQL = "SELECT COUNT(*) FROM tblDefProducts " & _
                        " WHERE item_name = N'" & objProduct.ItemName.Replace("'", "''") & "'"
            If strMode = Utility.Utility.EnumDataMode.Edit.ToString Then
                strSQL = strSQL & _
                          " AND product_id <> " & objProduct.ProductID
            End If
            nCount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            If nCount > 0 Then
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same duplicate rule as for item_name, applied to other_code. An empty OtherCode is compared
    ''' like any other value, so it fails when another product already has an empty code.
    ''' </summary>
    Public Function IsValidOtherCode(ByVal objProduct As Model.Product, ByVal strMode As String) As Boolean
        Try
            Dim strSQL As String
            Dim nCount As Integer
            strSQL = "SELECT COUNT(*) FROM tblDefProducts " & _
                        " WHERE other_code = '" & Replace(objProduct.OtherCode, "'", "''") & "'"
            If strMode = Utility.Utility.EnumDataMode.Edit.ToString Then
                strSQL = strSQL & _
                          " AND product_id <> " & objProduct.ProductID
            End If
            nCount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            If nCount > 0 Then
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function
End Class
