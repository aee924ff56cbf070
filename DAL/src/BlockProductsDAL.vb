' Saves shop-level product blocks and product status changes to SQL Server, and reads the product
' list for the block screen. Add and Update each open their own connection and transaction and run
' every statement through SQLHelper.ExecuteNonQuery on that transaction. They record each
' statement with UtilityDAL.BuildSQLLog, then write one form-level entry with BuildActivityLog,
' and commit only after all of it succeeds. The model's single ActivityLog object is overwritten
' before each log call, so its fields describe only the latest statement. BuildInList turns
' comma-separated id text into numbered parameters for the delete path.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports Utility.Utility

Public Class BlockProductsDAL

#Region "Data Validation"
    Public Function IsValidateForSave(ByVal objSetProductStatus As Model.SetProductStatus) As Boolean
        Dim blnFlag As Boolean
        Return blnFlag
    End Function


    Public Function IsValidateForDelete(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean

        Dim blnFlag As Boolean
        Return blnFlag
    End Function
#End Region

#Region "Add"
    Public Function Add(ByVal objBlockProducts As Model.BlockProducts) As Boolean
        Dim sqlCon As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String
        Dim intCount As Long

        sqlCon.Open()
        Dim trans As SqlTransaction = sqlCon.BeginTransaction

        Try
            strSQL = String.Empty
            ' When BlockProducts is true, every selected item is inserted for every selected shop,
            ' one row per pair, so 3 items and 2 shops give 6 inserts; otherwise the matching
            ' pairs are removed by one delete statement.
            If objBlockProducts.BlockProducts Then
                For Each item As Model.ProductItem In objBlockProducts.ItemIds
                    For Each shop As Model.Shop In objBlockProducts.Shops
                        strSQL = "Insert Into tblProductsBlocked (Shop_ID, Product_Item_ID) VALUES (" & shop.ShopID & ", " & item.ProductItemID & ")"
                        Try
                            intCount = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
                        Catch sqlExcep As SqlException
                            ' 2627 is SQL Server's unique or primary key violation, so an item
                            ' already blocked for a shop is skipped, along with its SQL log entry,
                            ' and the loop carries on; any other error goes to the outer handler
                            ' and rolls back.
                            If sqlExcep.Number = 2627 Then
                                Continue For
                            Else
                                Throw sqlExcep
                            End If
                        End Try

                        objBlockProducts.ActivityLog.SQLType = "INSERT"
                        objBlockProducts.ActivityLog.TableName = "tblProductsBlocked"
                        objBlockProducts.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objBlockProducts.ActivityLog, trans)

                    Next
                Next

                objBlockProducts.ActivityLog.FormAction = "Save"
                UtilityDAL.BuildActivityLog(objBlockProducts.ActivityLog, trans)
            Else

                Dim lstParams As New List(Of SqlParameter)
                ' Both lists share lstParams, so parameter names stay unique across the item and
                ' shop lists.
                Dim strItemList As String = BuildInList(objBlockProducts.CommaSeparatedItems, "Item", lstParams)
                Dim strShopList As String = BuildInList(objBlockProducts.CommasSeparatedShops, "Shop", lstParams)
                strSQL = " Delete from tblProductsBlocked WHERE Product_Item_ID IN (" & strItemList & ") AND Shop_ID IN (" & strShopList & ")"
                intCount = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, lstParams.ToArray())

                objBlockProducts.ActivityLog.SQLType = "DELETE"
                objBlockProducts.ActivityLog.TableName = "tblProductsBlocked"
                ' The log keeps the raw comma-separated ids rather than the parameter names, so
                ' the entry shows the actual values.
                objBlockProducts.ActivityLog.SQL = " Delete from tblProductsBlocked WHERE Product_Item_ID IN (" & objBlockProducts.CommaSeparatedItems & ") AND Shop_ID IN (" & objBlockProducts.CommasSeparatedShops & ")"
                UtilityDAL.BuildSQLLog(objBlockProducts.ActivityLog, trans)

                objBlockProducts.ActivityLog.FormAction = "Delete"
                UtilityDAL.BuildActivityLog(objBlockProducts.ActivityLog, trans)
            End If
            ' Commit runs only after the data changes and both log writes have run on the same
            ' transaction, so a failed log write undoes the block changes too.
            trans.Commit()
            Return True

        Catch sqlExcep As SqlException
            trans.Rollback()
            Throw sqlExcep
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            sqlCon.Close()
        End Try

    End Function
#End Region

#Region "Update"
    Public Function Update(ByVal objSetProductStatus As Model.SetProductStatus) As Boolean

        Dim sqlCon As New SqlConnection(SQLHelper.CON_STR)
        Dim intEffectedRows As Integer

        sqlCon.Open()
        Dim trans As SqlTransaction = sqlCon.BeginTransaction

        Try
            ' ProductList holds comma-separated product ids; empty pieces are skipped, so "4,,9,"
            ' updates products 4 and 9 only.
            Dim aryProduct() As String = objSetProductStatus.ProductList.Split(","c)
            Dim strSQL As String
            For Each str As String In aryProduct
                If str <> "" Then
                    strSQL = "update tblDefProducts set status= @Status where product_id = @ProductID"
                    Dim aryParams() As SqlParameter = {New SqlParameter("@Status", objSetProductStatus.Status), New SqlParameter("@ProductID", str)}
                    intEffectedRows = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, aryParams)

                    objSetProductStatus.ActivityLog.SQLType = "UPDATE"
                    objSetProductStatus.ActivityLog.TableName = "TblDefProducts"
                    ' The logged text inlines the status and id that the executed statement passed
                    ' as parameters.
                    objSetProductStatus.ActivityLog.SQL = "update tblDefProducts set status= " & objSetProductStatus.Status & " where product_id = " & str
                    UtilityDAL.BuildSQLLog(objSetProductStatus.ActivityLog, trans)
                End If
            Next
            objSetProductStatus.ActivityLog.FormAction = "Update"
            UtilityDAL.BuildActivityLog(objSetProductStatus.ActivityLog, trans)
            trans.Commit()
            Return True
        Catch sqlexcep As SqlException
            trans.Rollback()
            Throw sqlexcep
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            sqlCon.Close()
        End Try

    End Function
#End Region

#Region "Delete"

    Public Function Deleted(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean

        Dim blnFlag As Boolean
        Return blnFlag

    End Function

    Private Function BuildInList(ByVal strValues As String, ByVal strPrefix As String, ByVal lstParams As List(Of SqlParameter)) As String
        Dim lstNames As New List(Of String)
        If Not String.IsNullOrEmpty(strValues) Then
            For Each strValue As String In strValues.Split(","c)
                If strValue.Trim() <> "" Then
                    Dim strName As String = "@" & strPrefix & lstParams.Count
                    lstParams.Add(New SqlParameter(strName, strValue.Trim()))
                    lstNames.Add(strName)
                End If
            Next
        End If
        Return String.Join(", ", lstNames)
    End Function

#End Region

    ''' <summary>
    ''' strCondition is appended as-is after the join, so callers pass the whole clause including
    ''' its keyword; the default returns every product that has a matching line item.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim strSQL As String
        Dim da As SqlDataAdapter
        Try

            ' Sr No starts empty and Active DeActive starts as a false bit column, giving the grid
            ' blank columns to fill; any status other than '0' shows as Active.
            strSQL = " SELECT tblDefProducts.product_id as [Product Id], '' as [Sr No], tblDefProducts.Product_number as [Product Code], tblDefProducts.item_name as [Product Name], " & _
                     " CASE tblDefProducts.status WHEN '0' THEN 'In-Active' ELSE 'Active' END as [Status], convert (bit, 0) as [Active DeActive]  " & _
                     " FROM tblDefLineItems INNER JOIN tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id " & strCondition

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.tblDefProducts.ToString)
            da.Fill(dt)
            Return dt
        Catch excSQL As SqlException
            Throw excSQL
        Catch exc As Exception
            Throw exc
        Finally
            da = Nothing
        End Try
    End Function
End Class
