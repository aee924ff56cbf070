Imports Utility
Imports System.Data.SqlClient
Imports Model
''' <summary>
''' Reads and writes per-shop price overrides in tblDefProductPriceShopBased, where one row holds
''' the price of one item (Item_Id) in one shop (Shop_id). The read queries join those prices with
''' the product, size, combination, shop and retail price tables.
''' </summary>
Public Class ShopbasedPriceDAL
#Region "Add"

#Region "AlreadyExist"
    ''' <summary>
    ''' Runs a standalone reader through SQLHelper with the connection string, outside any
    ''' transaction. It returns True when at least one price row matches the shop and item pair, and
    ''' False when none does.
    ''' </summary>
    Private Function AlreadyExist(ByVal ShopId As Integer, ByVal ItemId As Integer) As Boolean
        Try
            Dim strQuery As String = String.Empty
            strQuery = "Select * from tblDefProductPriceShopBased where  Shop_id=" & ShopId & " and Item_Id=" & ItemId & ""

            Dim recordCount As Integer
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, Data.CommandType.Text, strQuery, Nothing)
                ' At most one row is read, so recordCount can only be 0 or 1. Two matching rows
                ' give the same True as one.
                recordCount = 0
                If dr.HasRows Then
                    dr.Read()
                    recordCount += 1
                End If
            End Using
            If recordCount > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Add Shopbase Product Price"
    ''' <summary>
    ''' Saves a batch of shop prices in one transaction on a connection it opens itself. For each
    ''' entry it looks up the shop/item row, then updates, deletes, inserts or skips it, and logs
    ''' every write through the same transaction. It returns True after the commit. Any exception
    ''' rolls back the whole batch and is rethrown, and the Finally block closes the connection on
    ''' every path.
    ''' </summary>
    Public Function Add(ByVal objShopBasedPrices As List(Of ShopBasedProductPrice)) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim id As Integer
        Dim tran As SqlTransaction = con.BeginTransaction
        Try
            Dim strQuery As String = String.Empty
            For Each objShopBasedPrice As ShopBasedProductPrice In objShopBasedPrices
                strQuery = "Select * from tblDefProductPriceShopBased where  Shop_id=" & objShopBasedPrice.ShopID & " and Item_Id=" & objShopBasedPrice.SKUItemID & ""
                ' The lookup is given tran, so it runs inside the batch's transaction. A shop/item
                ' pair that appears twice in the list therefore finds the row an earlier entry
                ' inserted and takes the update or delete branch.
                Dim dtPrice As DataTable = New DALReports().GetDataTable(strQuery, tran, CommandType.Text)
                If dtPrice.Rows.Count > 0 Then
                    ' An existing row is overwritten only by a positive price. A price of zero or
                    ' less deletes the override instead: Price 0 for shop 3, item 12 removes that
                    ' row.
                    If objShopBasedPrice.Price > 0 Then
                        strQuery = "Update tblDefProductPriceShopBased SET Price=" & objShopBasedPrice.Price & ",Last_Updated=getdate()  WHERE Shop_id=" & objShopBasedPrice.ShopID & " and Item_Id=" & objShopBasedPrice.SKUItemID & ""
                        SQLHelper.ExecuteScaler(tran, CommandType.Text, strQuery, Nothing)
                        With objShopBasedPrice.ActivityLog
                            .SQLType = "UPDATE"
                            .TableName = "tblDefProductPriceShopBased"
                            .SQL = strQuery
                        End With
                        ' One ActivityLog object carries both logs. Its SQL fields are set first
                        ' for BuildSQLLog, then FormAction, LogRef and RefType are added for
                        ' BuildActivityLog. Both calls take tran, so they roll back with the price
                        ' change.
                        UtilityDAL.BuildSQLLog(objShopBasedPrice.ActivityLog, tran)
                        With objShopBasedPrice.ActivityLog
                            .FormAction = "Update"
                            ' LogRef puts the item before the shop, matching RefType "Item ID-Shop
                            ' ID". Item 12 in shop 3 is logged as "12-3".
                            .LogRef = objShopBasedPrice.SKUItemID & "-" & objShopBasedPrice.ShopID
                            .RefType = "Item ID-Shop ID"
                        End With
                        UtilityDAL.BuildActivityLog(objShopBasedPrice.ActivityLog, tran)
                    Else
                        strQuery = "Delete from tblDefProductPriceShopBased   WHERE Shop_id=" & objShopBasedPrice.ShopID & " and Item_Id=" & objShopBasedPrice.SKUItemID & ""
                        SQLHelper.ExecuteScaler(tran, CommandType.Text, strQuery, Nothing)

                        With objShopBasedPrice.ActivityLog
                            .SQLType = "DELETE"
                            .TableName = "tblDefProductPriceShopBased"
                            .SQL = strQuery
                        End With
                        UtilityDAL.BuildSQLLog(objShopBasedPrice.ActivityLog, tran)

                        With objShopBasedPrice.ActivityLog
                            .FormAction = "Delete"
                            .LogRef = objShopBasedPrice.SKUItemID & "-" & objShopBasedPrice.ShopID
                            .RefType = "Item ID-Shop ID"
                        End With
                        UtilityDAL.BuildActivityLog(objShopBasedPrice.ActivityLog, tran)
                    End If
                Else
                    ' When no row exists, only a positive price creates one. Entries with zero or
                    ' a negative price are skipped and write no log.
                    If objShopBasedPrice.Price > 0 Then
                        strQuery = "INSERT INTO tblDefProductPriceShopBased(Shop_id,Item_Id,Price,Last_Updated)  values(" & objShopBasedPrice.ShopID & "," & objShopBasedPrice.SKUItemID & "," & objShopBasedPrice.Price & ",GetDate())"
                        ' The identity query runs in the same batch as the INSERT, so
                        ' ExecuteScaler returns the new row's key. That key becomes the insert
                        ' log's LogRef, with RefType "Shop Product Price ID".
                        strQuery += "  Select @@Identity"
                        id = Convert.ToInt64(SQLHelper.ExecuteScaler(tran, CommandType.Text, strQuery, Nothing))
                        With objShopBasedPrice.ActivityLog
                            .SQLType = "INSERT"
                            .TableName = "tblDefProductPriceShopBased"
                            .SQL = strQuery
                        End With
                        UtilityDAL.BuildSQLLog(objShopBasedPrice.ActivityLog, tran)
                        With objShopBasedPrice.ActivityLog
                            .FormAction = "Insert"
                            .LogRef = id
                            .RefType = "Shop Product Price ID"
                        End With
                        UtilityDAL.BuildActivityLog(objShopBasedPrice.ActivityLog, tran)
                    End If
                End If
            Next
            ' The commit is reached only after every entry has been processed. An empty list
            ' commits an empty transaction and still returns True.
            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function
#End Region

#End Region

#Region " Get Dataset "

#Region "Shopbase Get Products"
    ''' <summary>
    ''' Returns a DataTable named "Products" with the shop price columns and the product name. The
    ''' "where 1=0" filter matches nothing, so Fill gives the table its column schema but no rows.
    ''' </summary>
    Public Function GetShopProductPriceData(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = "SELECT dbo.tblDefProductPriceShopBased.Shop_product_price_id [Shop product price ID], dbo.tblDefProductPriceShopBased.Shop_id [Shop ID], dbo.tblDefProductPriceShopBased.Item_id [Item ID], " _
                     & " dbo.tblDefProductPriceShopBased.Price [Price], dbo.tblDefProductPriceShopBased.Last_updated [Last Udpated],dbo.tblDefProducts.item_name [Product Name] " _
                     & " FROM  dbo.tblProductItem INNER JOIN  dbo.tblDefProductPriceShopBased ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPriceShopBased.Item_id" _
                     & " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id" _
                     & " where 1=0"

            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)

            Dim dt As New DataTable("Products")
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region

#Region "Get Products"
    ''' <summary>
    ''' Builds the same empty, schema-only table as above with two extra columns: an always-empty
    ''' Product Code, and RPrice taken from tblDefProductPrice. Because of "WHERE(1 = 0)", Fill
    ''' returns no rows.
    ''' </summary>
    Public Function GetProducts(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = "SELECT tblDefProductPriceShopBased.Shop_product_price_id AS [Shop Product Price ID], tblDefProductPriceShopBased.Shop_id AS [Shop ID], " _
                   & " tblDefProductPriceShopBased.Item_id AS [Item ID], '' AS [Product Code], tblDefProducts.item_name AS [Product Name], " _
                   & " tblDefProductPrice.product_price as RPrice,tblDefProductPriceShopBased.Price, tblDefProductPriceShopBased.Last_updated AS [Last update] " _
                   & " FROM  tblProductItem INNER JOIN  tblDefProductPriceShopBased ON tblProductItem.Product_Item_ID = tblDefProductPriceShopBased.Item_id INNER JOIN " _
                   & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
                   & " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
                   & " WHERE(1 = 0)"

            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)

            Dim dt As New DataTable("Products")
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region

#Region "Get Selected Products"
    ''' <summary>
    ''' Lists active products (status = 1) that have no row in tblDefProductPriceShopBased. The left
    ''' join matches on Item_id alone, so Shop_id IS NULL keeps only items without a shop price in
    ''' any shop. strCondition is placed between two AND keywords, so it must be a complete SQL
    ''' predicate. Product Code joins Product_number, the size code and the combination code with
    ''' hyphens, for example "P100-M-02".
    ''' </summary>
    Public Function LoadSelectedProducts(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = "SELECT     TOP (100) PERCENT dbo.tblDefProductPriceShopBased.Shop_product_price_id AS [Shop Product Price ID], " _
                   & " dbo.tblDefProductPriceShopBased.Shop_id AS [Shop ID], dbo.tblProductItem.Product_Item_ID AS [Item ID], " _
                   & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS [Product Code], " _
                   & " dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefProductPriceShopBased.Price, " _
                   & " dbo.tblDefProductPriceShopBased.Last_updated AS [Last update]" _
                   & " FROM         dbo.tblProductItem INNER JOIN " _
                   & " dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN" _
                   & " dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN" _
                   & " dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN" _
                   & " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id LEFT OUTER JOIN" _
                   & " dbo.tblDefProductPriceShopBased ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPriceShopBased.Item_id" _
                   & " WHERE     (dbo.tblDefProducts.status = 1) and " & strCondition & " And dbo.tblDefProductPriceShopBased.Shop_id IS NULL " _
                   & " ORDER BY  item_name"

            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)

            Dim dt As New DataTable("SelectedProducts")
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region

#Region "Load Existing articles Prices"
    ''' <summary>
    ''' Lists existing shop prices with the shop code, product code and current retail price. The
    ''' retail price comes from a derived table that, for each item, takes the highest
    ''' product_price_id whose start_date is not after now, then joins back to read that row's
    ''' price. Example: an item with price ids 5 (started last month) and 9 (starting next week)
    ''' shows the price of id 5. The inner joins drop items that have no started price. strCondition
    ''' is inserted just before ORDER BY, so it must be empty or begin with WHERE.
    ''' </summary>
    Function LoadExistingArticlesPrices(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = " SELECT tblDefProductPriceShopBased.Shop_product_price_id AS [Shop Product Price ID], " _
            & " tblDefProductPriceShopBased.Shop_id AS [Shop ID], tblProductItem.Product_Item_ID AS [Item ID], " _
            & " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],  " _
            & " tblDefProducts.item_name AS [Product Name], tblDefProductPriceTemp.product_price as [Retail Price],tblDefProductPriceShopBased.Price," _
            & " tblDefProductPriceShopBased.Last_updated AS [Last update],  " _
            & " tblDefShops.shop_code AS [Shop Code] " _
            & " FROM tblDefShops INNER JOIN  tblDefProductPriceShopBased ON tblDefShops.shop_id = tblDefProductPriceShopBased.Shop_id INNER JOIN " _
            & " tblProductItem INNER JOIN   tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
            & " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " _
            & " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id ON " _
            & " tblDefProductPriceShopBased.Item_id = tblProductItem.Product_Item_ID INNER JOIN " _
            & " (SELECT tblDefProductPrice.product_price_id, tblDefProductPrice.product_price, tblDefProductPrice.start_date, tblDefProductPrice.end_date, " _
            & " tblDefProductPrice.readonly, tblDefProductPrice.product_item_id" _
            & " FROM (SELECT product_item_id, MAX(product_price_id) AS Product_Price_ID " _
            & " FROM tblDefProductPrice WHERE (CONVERT(varchar, start_date, 111) <= GETDATE()) GROUP BY product_item_id) AS Price INNER JOIN " _
            & " tblDefProductPrice ON Price.Product_Price_ID = tblDefProductPrice.product_price_id) AS tblDefProductPriceTemp ON tblProductItem.Product_Item_ID = tblDefProductPriceTemp.product_item_id " _
            & " " & strCondition & "  ORDER BY [Item ID], [Shop ID]"

            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)

            Dim dt As New DataTable("ExistingArticlesPrices")
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region

#Region "Load ShopBased Prices"
    ''' <summary>
    ''' Returns a flat list of shop, item and price, with each shop's code, ordered by item and then
    ''' shop. strCondition follows the join directly, so it must be empty or begin with WHERE.
    ''' </summary>
    Public Function LoadShopsbasedPrices(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = "SELECT     dbo.tblDefProductPriceShopBased.Shop_id [Shop ID], dbo.tblDefProductPriceShopBased.Price [Price], " _
                   & " dbo.tblDefProductPriceShopBased.Item_id [Item ID], dbo.tblDefShops.shop_code [Shop Code] " _
                   & " FROM         dbo.tblDefProductPriceShopBased INNER JOIN " _
                   & " dbo.tblDefShops ON dbo.tblDefProductPriceShopBased.Shop_id = dbo.tblDefShops.shop_id " & strCondition & "" _
                   & "  ORDER BY [Item ID], [Shop ID]"

            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)

            Dim dt As New DataTable("ShopPrices")
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region

#End Region

    ''' <summary>
    ''' Returns one item's current retail price using the same rule: the row with the highest
    ''' product_price_id among prices already started. ItemId is sent as a parameter. The result is
    ''' 0.0 when the item has no started price, and IsNull turns a NULL price into 0.
    ''' </summary>
    Public Function GetProductRetailPrice(ByVal ItemId As String) As Double
        Dim strQuery As String = String.Empty
        Dim retailPrice As Double = 0.0
        Try
            strQuery = " Select IsNull(Product_Price, 0) as RPrice From ( Select Product_Item_Id, Max(Product_Price_ID) Product_Price_ID From tblDefProductPrice " _
                 & " Where(Convert(varchar, tblDefProductPrice.start_date, 111) <= GETDATE()) " _
                 & " Group By Product_Item_ID) Price, tblDefProductPrice " _
                 & " Where Price.Product_Price_ID = tblDefProductPrice.Product_Price_ID " _
                 & " AND tblDefProductPrice.Product_Item_Id = @ItemId"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strQuery, New SqlParameter() {New SqlParameter("@ItemId", ItemId)})
                If dr.HasRows Then
                    dr.Read()
                    ' Only the first row is read. The column value is converted to Double by VB's
                    ' implicit conversion.
                    retailPrice = dr("RPrice")
                End If
            End Using
            Return retailPrice
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
