''' <summary>
''' Reads product items with their customer SKU codes and saves edited codes back. GetSKUs runs one
''' joined query over the product, size and combination tables, adds an optional caller condition,
''' and fills a DataTable through DALReports. UpdateCustomerSKUCode writes a list of items on its
''' own connection inside a single transaction, so the whole list is saved or none of it is.
''' </summary>
Public Class CustomerSKUCodeDAL
    Public Function GetSKUs(ByVal strCriteria As String) As DataTable
        Dim dt As DataTable = New DataTable
        Dim strCmd As String
        Try
            ' Assortment-enabled products get a composite code: product ABC, size code M and
            ' combination code RED give ABC-M-RED. Other products show only the product code. The
            ' right join keeps every product item, even one without a matching product row.
            strCmd = " SELECT     tblProductItem.Product_Item_ID AS [Product Item ID],  case When (IsAssortmentEnabled = 'True') then  tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code  else tblDefProducts.Product_code  End As [Product Code],  tblDefProducts.item_name AS [Product Name], tblDefSizes.field_name AS Size, tblDefCombinitions.field_name AS Combination,   tblProductItem.CustomerSKUCode AS [Customer SKU Code]  FROM         tblDefLineItems INNER JOIN  tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id RIGHT OUTER JOIN    tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID LEFT OUTER JOIN   tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id LEFT OUTER JOIN   tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id LEFT OUTER JOIN   tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id "
            ' strCriteria is placed after WHERE exactly as given, so it must be a valid SQL
            ' condition over these table names. An empty string returns all items.
            If strCriteria <> "" Then strCmd &= " WHERE " & strCriteria

            Dim objRptDAL As DALReports = New DALReports
            dt = objRptDAL.GetDataTable(strCmd, Nothing, CommandType.Text)

            Return dt

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function UpdateCustomerSKUCode(ByVal objSKUList As List(Of Model.ProductItem)) As Boolean
        Dim objConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objConnection.Open()
        Dim objTransaction As SqlClient.SqlTransaction = objConnection.BeginTransaction

        Try
            Dim intValue As Integer
            Dim strCmd As String
            For Each skuCode As Model.ProductItem In objSKUList
                strCmd = "UPDATE tblProductItem SET " & _
                         " CustomerSKUCode = @CustomerSKUCode " & _
                         "WHERE product_item_id = " & skuCode.ProductItemID
                ' A Nothing code is stored as an empty string.
                Dim arrParams() As SqlClient.SqlParameter = {New SqlClient.SqlParameter("@CustomerSKUCode", If(skuCode.CustomerSKUCode, String.Empty))}
                intValue = SQLHelper.ExecuteNonQuery(objTransaction, CommandType.Text, strCmd, arrParams, 0)
            Next
            objTransaction.Commit()
            ' An empty list commits nothing and still returns True. Any failed update rolls back
            ' every earlier update and rethrows, so False is never returned.
            UpdateCustomerSKUCode = True
        Catch ex As Exception
            objTransaction.Rollback()
            Throw ex
        Finally
            objConnection.Close()
        End Try
    End Function
End Class
