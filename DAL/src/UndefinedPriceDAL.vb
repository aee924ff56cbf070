Imports System.Data.SqlClient
Public Class UndefinedPriceDAL
#Region "Methods"


    ''' <summary>
    ''' Lists every product item, meaning a product with a size and a combination, that has no
    ''' price. The LEFT OUTER JOIN keeps items that have no price row, and the IS NULL filter then
    ''' keeps only those, plus any price row whose price is NULL. Rows are sorted by the sort_order
    ''' of line item, product, size and combination, with number and codes breaking ties. Errors are
    ''' rethrown to the caller.
    ''' </summary>
    Public Function GetUndefinedPrice() As DataTable
        Try
            Dim dtCheck As New DataTable
            Dim StrQuery As String = "SELECT tblDefLineItems.field_name AS [Line Item], tblDefProducts.item_name AS [Product Name], " & _
                                     " tblDefProducts.Product_number AS [Product Number], tblDefSizes.field_code AS [Size Code],  " & _
                                     " tblDefCombinitions.field_code AS [Combination Code]   " & _
                                     " FROM tblDefLineItems " & _
                                     " INNER JOIN tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id  " & _
                                     " INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID    " & _
                                     " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id  " & _
                                     " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                                     " LEFT OUTER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id   " & _
                                     " WHERE tblDefProductPrice.product_price Is NULL " & _
                                     " ORDER BY tblDefLineItems.sort_order, tblDefProducts.sort_order, tblDefProducts.Product_number, " & _
                                     "  tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code "
            Dim sqldap As New SqlDataAdapter(StrQuery, SQLHelper.CON_STR)
            sqldap.Fill(dtCheck)
            Return dtCheck
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

End Class
