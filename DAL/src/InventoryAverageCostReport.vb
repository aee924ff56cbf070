Option Strict On
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility
Imports Model
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

''' <summary>
''' Reads shop inventory valued at each product item's average cost, and the products used to pick
''' it, into DataTables through a SqlDataAdapter on SQLHelper.CON_STR.
''' </summary>
Public Class InventoryAverageCostReport

    ''' <summary>
    ''' intLineItem is a comma-separated list of line item ids, not a single number; only products
    ''' with status 1 are returned.
    ''' </summary>
    Public Function GetProducts(ByVal intLineItem As String) As DataTable
        Dim sqlCmd As SqlDataAdapter
        Try

            ' The display label puts the code in brackets before the name, so code A1 and name
            ' Shirt give "(A1)  Shirt"; ids "3,5" become IN( 3,5).
            Dim strSQL As String = " SELECT  '(' + Product_code + ')  ' + item_name AS item_name, product_id FROM tblDefProducts WHERE (line_item_id In( " & intLineItem & ") AND tblDefProducts.status = 1) "

            sqlCmd = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtProducts As New DataTable("Products")
            sqlCmd.Fill(dtProducts)
            Return dtProducts
        Catch ex As Exception
            Throw ex
        Finally
            sqlCmd = Nothing

        End Try

    End Function

    ''' <summary>
    ''' ShopIDs is a comma-separated shop id list, and WherString is a SQL condition joined after
    ''' AND, so it must be a complete, non-empty condition.
    ''' </summary>
    Public Function GetRecords(ByVal WherString As String, ByVal ShopIDs As String) As DataTable
        Dim sqlCmd As SqlDataAdapter
        Try
            Dim strSQL As String
            ' AMOUNT is the summed shop quantity times the average cost, so 4 units at 2.5 give
            ' 10; the sort_order columns are grouped so ORDER BY can use them.
            strSQL = " SELECT tblDefShops.shop_name AS SHOP_NAME, tblDefProducts.Product_number AS PRODUCT_CODE, tblDefProducts.item_name AS PRODUCT_NAME, " + _
                    "SUM(tblShopProductInventory.quantity) AS SHOP_INVENTORY,  tblProductItem.Avg_Cost_Price AS AVERAGE_COST, SUM(tblShopProductInventory.quantity) * " + _
                    "tblProductItem.Avg_Cost_Price AS AMOUNT, tblProductItem.Product_ID  FROM tblShopProductInventory INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID " + _
                    "INNER JOIN  tblDefShops ON tblShopProductInventory.shop_id = tblDefShops.shop_id INNER JOIN  tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN  " + _
                    "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  WHERE (tblShopProductInventory.shop_id IN (" & ShopIDs & ")) AND " & WherString + _
                    " GROUP BY tblDefShops.sort_order, tblDefShops.shop_name, tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefProducts.item_name,  tblProductItem.Avg_Cost_Price, tblProductItem.Product_ID ORDER BY tblDefShops.sort_order, " + _
                    "tblDefShops.shop_name, tblDefProducts.sort_order, tblDefProducts.Product_number "

            sqlCmd = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.Categories.ToString)
            sqlCmd.Fill(dt)
            Return dt
        Catch e As SqlException

            ' Only SqlException is caught here; other exceptions reach the caller unchanged.
            Throw e
        Finally
            sqlCmd = Nothing

        End Try
    End Function

End Class
