Imports Model.SetProductStatus
Imports System.Data.SqlClient
''' <summary>
''' The class covers product status: GetAll lists products that hold no stock, IsValidateForSave
''' refuses a product list that holds stock, and Update writes the new status for each product.
''' </summary>
Public Class SetProductStatusDal
#Region " Check Dependancies functions (Delete, Withdraw)  "
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' functions for checking dependancies before Save, Delete, Withdraw
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function IsValidateForSave(ByVal objSetProductStatus As Model.SetProductStatus) As Boolean
        Dim cnnLocal As New SqlConnection(SQLHelper.CON_STR)
        Try
            ' Each comma-separated product id is checked by adding up quantity and closing_inv
            ' over all shop inventory rows of that product's items. The check returns False at the
            ' first product where either total is not zero. Empty entries, such as the one after
            ' the trailing comma in 5,7, are skipped.
            For Each Strproduct As String In objSetProductStatus.ProductList.Split(","c)
                If Strproduct <> "" Then
                    Dim strSql As String = "SELECT     SUM(tblShopProductInventory.quantity) AS Qty, SUM(tblShopProductInventory.closing_inv) AS CQty" & _
" FROM         tblShopProductInventory INNER JOIN " & _
                  " tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID " & _
" GROUP BY tblProductItem.Product_ID " & _
" Having(tblProductItem.Product_ID =" & Strproduct & ") "

                    Dim dt As New DataTable
                    Dim sdaLocal As New SqlDataAdapter()
                    ' Fill opens the closed connection itself and closes it again, so cnnLocal can
                    ' be used on every pass.
                    sdaLocal = New SqlDataAdapter(strSql, cnnLocal)
                    sdaLocal.Fill(dt)
                    ' A product with no inventory rows returns no group row and passes the check.
                    If dt.Rows.Count > 0 Then
                        ' Val reads a NULL sum as 0, so a NULL total counts as no stock.
                        If Val(dt.Rows(0).Item(0).ToString) <> 0 Or Val(dt.Rows(0).Item(1).ToString) <> 0 Then

                            Return False
                        End If

                    End If
                End If
            Next
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function IsValidateForDelete(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean

    End Function

#End Region

    Public Function Add(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean
    End Function
    ''' <summary>
    ''' Update sets the status of each listed product inside one transaction. Status goes into the
    ''' SQL without quotes, so it must be numeric text. GetAll shows 0 as Deactive and any other
    ''' value as Active.
    ''' </summary>
    Public Function Update(ByVal objSetProductStatus As Model.SetProductStatus) As Boolean
        Dim objTrans As SqlTransaction
        Dim objCnn As New SqlConnection(SQLHelper.CON_STR)

        objCnn.Open()
        objTrans = objCnn.BeginTransaction
        Try
            For Each Strproduct As String In objSetProductStatus.ProductList.Split(","c)
                If Strproduct <> "" Then
                    Dim strSql As String = "update tblDefProducts set status= " & objSetProductStatus.Status & " where product_id = " & Strproduct
                    Dim intResult As Integer = SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSql, Nothing, 0)
                    objSetProductStatus.ActivityLog.SQLType = "UPDATE"
                    objSetProductStatus.ActivityLog.TableName = "TblDefProducts"
                    objSetProductStatus.ActivityLog.SQL = strSql
                    UtilityDAL.BuildSQLLog(objSetProductStatus.ActivityLog, objTrans)
                    ' Every product writes both an SQL log and its own activity log entry, with
                    ' LogRef holding that product id.
                    objSetProductStatus.ActivityLog.FormAction = "Update"
                    objSetProductStatus.ActivityLog.RefType = "Product Id"
                    objSetProductStatus.ActivityLog.LogRef = Strproduct
                    UtilityDAL.BuildActivityLog(objSetProductStatus.ActivityLog, objTrans)
                End If
            Next
            ' The commit runs only after every product is updated. Any failure rolls back all of
            ' them.
            objTrans.Commit()
            Return True

        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objCnn.Close()
        End Try      '// Always be on finally to close connection
    End Function
    Public Function Deleted(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean

    End Function
    ''' <summary>
    ''' GetAll lists distinct products that have a price row, with strCondition added straight after
    ''' the joins, so it must be valid SQL at that point, such as a WHERE clause. [Sr No] is always
    ''' empty and [Active/Deactive] is always a false bit. Products that hold stock are then
    ''' removed.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable

        Dim cnnLocal As String = ""
        Dim sdaLocal As SqlDataAdapter
        Dim dt As DataTable
        Dim arrProductIds As New List(Of String)
        Dim strSql As String

        Try
            strSql = " SELECT Distinct tblDefProducts.product_id as [Product Id], '' as [Sr No], tblDefProducts.Product_number as [Product Code], tblDefProducts.item_name as [Product Name], " & _
            " CASE tblDefProducts.status WHEN '0' THEN 'Deactive' ELSE 'Active' END as [Status], convert (bit, 0) as [Active/Deactive]  " & _
             " FROM tblDefLineItems INNER JOIN tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id " & _
             " INNER JOIN  dbo.tblProductItem ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id " & _
             " INNER JOIN  dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & strCondition
            sdaLocal = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dt = New DataTable(Utility.Utility.EnumHashTableKeyConstants.GridData.ToString)
            sdaLocal.Fill(dt)

            ' A UniqueConstraint with isPrimaryKey set to True makes Product Id the table's
            ' primary key. Rows.Find in RemoveProduct needs that key.
            Dim primaryKeyColumns As New System.Data.UniqueConstraint("UK", dt.Columns(0), True)
            If dt.Constraints.Count = 0 Then dt.Constraints.Add(primaryKeyColumns)

            ' The stock query from IsValidateForSave runs once per listed product. A product
            ' counts as stocked if either total is not zero.
            For i As Integer = 0 To dt.Rows.Count - 1
                strSql = "SELECT SUM(tblShopProductInventory.quantity) AS Qty, SUM(tblShopProductInventory.closing_inv) AS CQty" & _
" FROM  tblShopProductInventory INNER JOIN " & _
                  " tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID " & _
" GROUP BY tblProductItem.Product_ID " & _
" Having(tblProductItem.Product_ID = " & dt.Rows(i).Item(0) & ") "


                Dim dtCurrentinv As New DataTable
                sdaLocal = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
                sdaLocal.Fill(dtCurrentinv)
                If dtCurrentinv.Rows.Count > 0 Then
                    If Val(dtCurrentinv.Rows(0).Item(0).ToString) <> 0 Or Val(dtCurrentinv.Rows(0).Item(1).ToString) <> 0 Then
                        ' Ids are collected here and removed after the loop, because removing rows
                        ' inside this indexed loop would shift the rows still to be read.
                        arrProductIds.Add(dt.Rows(i).Item(0))
                    End If
                End If
            Next
            RemoveProduct(arrProductIds, dt)
            Return dt

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            sdaLocal = Nothing
        End Try      '// Always be on finally to close connection

    End Function

    ''' <summary>
    ''' RemoveProduct uses the primary key to find the row for each id and removes it from
    ''' dtProducts. It removes the matched id from the list and calls itself again on the shorter
    ''' list. The list is passed ByRef, so the caller's list loses each matched id.
    ''' </summary>
    Public Sub RemoveProduct(ByRef arrProductIDs As List(Of String), ByRef dtProducts As DataTable)
        Try
            If arrProductIDs.Count > 0 Then
                For i As Integer = 0 To arrProductIDs.Count - 1
                    If dtProducts.Rows.Count > 0 And arrProductIDs.Count > 0 Then
                        Dim dr As DataRow = dtProducts.Rows.Find(arrProductIDs.Item(i))
                        If Not dr Is Nothing Then
                            dtProducts.Rows.Remove(dr)
                            arrProductIDs.RemoveAt(i)
                            If arrProductIDs.Count > 0 Then
                                RemoveProduct(arrProductIDs, dtProducts)
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
