Imports System.Data
Imports System.Data.SqlClient
Imports Model

''' <summary>
''' Reads and writes prices that apply to one customer and one item in
''' tblDefProductPriceCustomerBased, building SQL text by concatenation and running it through
''' SQLHelper. Add applies a list of such prices in a single transaction: each customer and item
''' pair is looked up, then updated, deleted (price of zero or less) or inserted, and every change
''' is logged through UtilityDAL with the same transaction. The load methods each fill a new
''' DataTable through their own SqlDataAdapter on SQLHelper.CON_STR. Two of them return only a
''' column layout, and others splice a caller-supplied condition into the query text.
''' </summary>
Public Class CustomerbasedPriceDAL

    ''' <summary>
    ''' Returns True when at least one row matches the customer and item pair. It runs outside any
    ''' transaction, so it cannot see rows that an open transaction in Add has not yet committed.
    ''' </summary>
    Private Function AlreadyExist(ByVal CustomerId As Integer, ByVal ItemId As Integer) As Boolean

        Try
            Dim strSQL As String = String.Empty

            strSQL = "Select * from tblDefProductPriceCustomerBased where  Customer_id=" & CustomerId & " and Item_Id=" & ItemId & ""

            Dim dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Dim rows As Integer
            ' The Using block disposes the reader before the result is decided, so nothing stays
            ' open on return. At most one row is read, so rows ends as 0 or 1.
            Using dr
                rows = 0
                If dr.HasRows Then
                    dr.Read()
                    rows = rows + 1
                End If
            End Using

            If rows > 0 Then Return True

            Return False

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Applies the entries in list order on a connection opened here. It returns True only after
    ''' Commit; on any exception it rolls back everything done so far and rethrows. An empty list
    ''' commits an empty transaction and returns True.
    ''' </summary>
    Public Function Add(ByVal objCustomerBasedPrices As List(Of CustomerBasedProductPrice)) As Boolean

        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()

        Dim id As Integer
        ' Every command below receives tran, because SqlClient refuses commands on a connection
        ' that has a pending transaction unless they are enlisted in it.
        Dim tran As SqlTransaction = conn.BeginTransaction()

        Try
            Dim strSQL As String = String.Empty

            For Each objCustomerBasedPrice As CustomerBasedProductPrice In objCustomerBasedPrices

                ' The existence check runs inside the same transaction through
                ' DALReports.GetDataTable, so it sees rows written earlier in this loop. For
                ' example, if the list holds customer 7 and item 42 twice, the second entry finds
                ' the row inserted for the first and updates it instead of inserting again.
                strSQL = "Select * from tblDefProductPriceCustomerBased where  Customer_id=" & objCustomerBasedPrice.CustomerID & " and Item_Id=" & objCustomerBasedPrice.SKUItemID & ""

                Dim objDAL As New DAL.DALReports
                Dim dataTable As DataTable = objDAL.GetDataTable(strSQL, tran, CommandType.Text)

                If dataTable.Rows.Count > 0 Then

                    ' An existing row is either repriced or removed: Price 12.5 rewrites the price
                    ' and stamps Last_Updated with the server time, while Price 0 or any negative
                    ' value deletes the row.
                    If objCustomerBasedPrice.Price > 0 Then '' If price is 0 then delete it 
                        strSQL = "Update tblDefProductPriceCustomerBased  SET Price=" & _
                             objCustomerBasedPrice.Price & ",Last_Updated=getdate()  WHERE Customer_id=" & _
                             objCustomerBasedPrice.CustomerID & " and Item_Id=" & objCustomerBasedPrice.SKUItemID & ""

                        SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL)

                        ' The entry's ActivityLog is filled in two stages. The SQL fields are set
                        ' before BuildSQLLog, and the form action and reference are set before
                        ' BuildActivityLog. Both calls receive tran, so the log writes share the
                        ' price change's transaction.
                        objCustomerBasedPrice.ActivityLog.SQLType = "UPDATE"
                        objCustomerBasedPrice.ActivityLog.TableName = "tblDefProductPriceCustomerBased"
                        objCustomerBasedPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objCustomerBasedPrice.ActivityLog, tran)
                        objCustomerBasedPrice.ActivityLog.FormAction = "Update"
                        ' For updates and deletes the reference is the item ID followed by the
                        ' customer ID. For example, item 42 and customer 7 give "42-7", which
                        ' matches RefType "Item ID-Customer ID".
                        objCustomerBasedPrice.ActivityLog.LogRef = objCustomerBasedPrice.SKUItemID & "-" & objCustomerBasedPrice.CustomerID
                        objCustomerBasedPrice.ActivityLog.RefType = "Item ID-Customer ID"
                        UtilityDAL.BuildActivityLog(objCustomerBasedPrice.ActivityLog, tran)

                    Else  'If price is 0 then delete it 
                        strSQL = "Delete from tblDefProductPriceCustomerBased  WHERE Customer_id=" & _
                         objCustomerBasedPrice.CustomerID & " and Item_Id=" & objCustomerBasedPrice.SKUItemID & ""

                        SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL)

                        objCustomerBasedPrice.ActivityLog.SQLType = "DELETE"
                        objCustomerBasedPrice.ActivityLog.TableName = "tblDefProductPriceCustomerBased"
                        objCustomerBasedPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objCustomerBasedPrice.ActivityLog, tran)
                        objCustomerBasedPrice.ActivityLog.FormAction = "DELETE"
                        objCustomerBasedPrice.ActivityLog.LogRef = objCustomerBasedPrice.SKUItemID & "-" & objCustomerBasedPrice.CustomerID
                        objCustomerBasedPrice.ActivityLog.RefType = "Item ID-Customer ID"
                        UtilityDAL.BuildActivityLog(objCustomerBasedPrice.ActivityLog, tran)
                    End If


                ElseIf objCustomerBasedPrice.Price > 0 Then

                    strSQL = "INSERT INTO tblDefProductPriceCustomerBased(Customer_id,Item_Id," & _
                    "Price,Last_Updated)  values(" & objCustomerBasedPrice.CustomerID & "," & _
                    "" & objCustomerBasedPrice.SKUItemID & "," & _
                    objCustomerBasedPrice.Price & "," & _
                    "GetDate())"

                    ' Appending Select @@Identity makes ExecuteScaler return the identity value
                    ' generated in this session, which becomes the log reference. The value passes
                    ' through Convert.ToInt64 and then CInt, so an identity above Integer.MaxValue
                    ' throws OverflowException, and that exception rolls back the whole batch.
                    strSQL = strSQL & "  Select @@Identity"
                    id = CInt(Convert.ToInt64(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL)))


                    objCustomerBasedPrice.ActivityLog.SQLType = "INSERT"
                    objCustomerBasedPrice.ActivityLog.TableName = "tblDefProductPriceCustomerBased"
                    objCustomerBasedPrice.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objCustomerBasedPrice.ActivityLog, tran)
                    objCustomerBasedPrice.ActivityLog.FormAction = "INSERT"
                    ' Inserts are logged by the new row's ID rather than by the item and customer
                    ' pair.
                    objCustomerBasedPrice.ActivityLog.LogRef = id
                    objCustomerBasedPrice.ActivityLog.RefType = "Customer Product Price ID"
                    UtilityDAL.BuildActivityLog(objCustomerBasedPrice.ActivityLog, tran)

                End If


            Next

            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            ' Finally closes the connection after a commit or a rollback, including when the catch
            ' blocks rethrow.
            conn.Close()
        End Try

    End Function

    '------------------------------------------------------------------
    'Load Data       Grid on Page;produts
    '-------------------------------------------------------------------
    Public Function GetCustomerProductPriceData(Optional ByVal strCondition As String = "") As DataTable
        Dim drAdapter As SqlDataAdapter
        ' The condition WHERE 1=0 makes Fill return no rows but still create the aliased columns.
        ' The caller therefore gets an empty table shaped like the grid, with the price row linked
        ' to its item through Item_id and to the product name through Product_ID.
        Dim strSQL As String = "SELECT dbo.tblDefProductPriceCustomerBased.customer_product_price_id [Customer product price ID], " & _
                                "dbo.tblDefProductPriceCustomerBased.Customer_id [Customer ID], " & _
                                " dbo.tblDefProductPriceCustomerBased.Item_id [Item ID], dbo.tblDefProductPriceCustomerBased.Price [Price], " & _
                                " dbo.tblDefProductPriceCustomerBased.Last_updated [Last Updated],dbo.tblDefProducts.item_name [Product Name] " & _
                                " FROM  dbo.tblProductItem INNER JOIN dbo.tblDefProductPriceCustomerBased ON " & _
                                " dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPriceCustomerBased.Item_id INNER JOIN " & _
                                " dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id where 1=0"

        Try
            drAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim Products As New DataTable("Products")
            drAdapter.Fill(Products)
            Return Products
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            drAdapter = Nothing
        End Try

    End Function

    '------------------------------------------------------------------
    'Load Data       Grid on Page;produts
    '-------------------------------------------------------------------
    Public Function GetProducts(Optional ByVal strCondition As String = "") As DataTable
        Dim drAdapter As SqlDataAdapter

        ' This query uses the same empty-schema approach. Product Code is an empty placeholder
        ' column, RPrice becomes 0 when the base product_price is null, and the extra inner join
        ' needs a tblDefProductPrice row for the item.
        Dim strSQL As String = "SELECT     tblDefProductPriceCustomerBased.customer_product_price_id AS [Customer Product Price ID], " & _
                               "  tblDefProductPriceCustomerBased.customer_id AS [Customer ID], tblDefProductPriceCustomerBased.Item_id AS [Item ID], '' AS [Product Code], " & _
                               " tblDefProducts.item_name AS [Product Name], isnull(tblDefProductPrice.product_price,0) as RPrice,tblDefProductPriceCustomerBased.Price, " & _
                               " tblDefProductPriceCustomerBased.Last_updated AS [Last update] " & _
                               " FROM         tblProductItem INNER JOIN " & _
                               " tblDefProductPriceCustomerBased ON tblProductItem.Product_Item_ID = tblDefProductPriceCustomerBased.Item_id INNER JOIN " & _
                               " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                              " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id WHERE (1 = 0)"

        Try
            drAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim Products As New DataTable("Products")
            drAdapter.Fill(Products)
            Return Products
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            drAdapter = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Lists active products (status 1) that have a base price row and no customer-based price row
    ''' for any customer. The LEFT JOIN on Item_id leaves Customer_id null only when no
    ''' customer-based row exists for that item.
    ''' </summary>
    Public Function LoadSelectedProducts(Optional ByVal strCondition As String = "") As DataTable

        Dim drAdapter As SqlDataAdapter

        ' Product Code joins the product number, size code and combination code, for example P10,
        ' M and 02 give "P10-M-02". Under SQL Server's default null handling, a null in any part
        ' makes the whole code null. A non-empty strCondition is ANDed after the status test and
        ' before the IS NULL test.
        Dim strSQL As String = "SELECT     TOP (100) PERCENT dbo.tblDefProductPriceCustomerBased.customer_product_price_id AS [Customer Product Price ID], " & _
                                "  dbo.tblDefProductPriceCustomerBased.Customer_id AS [Customer ID], dbo.tblProductItem.Product_Item_ID AS [Item ID], " & _
                                " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code  AS [Product Code], " & _
                                " dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefProductPriceCustomerBased.Price,  " & _
                                " dbo.tblDefProductPriceCustomerBased.Last_updated AS [Last update] " & _
                                "FROM   dbo.tblProductItem INNER JOIN   dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN dbo.tblDefSizes " & _
                                " ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN dbo.tblDefCombinitions ON  " & _
                                " dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN dbo.tblDefProductPrice " & _
                                " ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id LEFT OUTER JOIN " & _
                                " dbo.tblDefProductPriceCustomerBased ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPriceCustomerBased.Item_id  " & _
                                " WHERE     (dbo.tblDefProducts.status = 1) " & If(strCondition = "", "", "and " & strCondition) & " And dbo.tblDefProductPriceCustomerBased.Customer_id IS NULL " & _
                                " ORDER BY  item_name "

        Try
            drAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim Products As New DataTable("SelectedProducts")
            drAdapter.Fill(Products)
            Return Products
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            drAdapter = Nothing
        End Try


    End Function

    ''' <summary>
    ''' strCondition is appended as raw text, so the caller must supply the full clause including
    ''' its WHERE keyword; an empty string returns every customer price. customer_id is joined to
    ''' tblDefMemberTypes.member_type_id, so Customer Code is the member type's field_name.
    ''' </summary>
    Public Function LoadExistingArticlesPrices(Optional ByVal strCondition As String = "") As DataTable

        Dim drAdapter As SqlDataAdapter

        ' The nested INNER JOIN ... ON ... ON form first joins item, product, size and
        ' combination, then attaches that block to the customer price row through Item_id. Rows
        ' lacking any of these, or a tblDefProductPrice row, are dropped. Results are sorted by
        ' item and then by customer.
        Dim strSQL As String = "SELECT     TOP (100) PERCENT tblDefProductPriceCustomerBased.customer_product_price_id AS [Customer Product Price ID], " & _
                               " tblDefProductPriceCustomerBased.customer_id AS [Customer ID], tblProductItem.Product_Item_ID AS [Item ID], " & _
                               " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], " & _
                               " tblDefProducts.item_name AS [Product Name], Isnull(tblDefProductPrice.product_price,0) as RPrice,tblDefProductPriceCustomerBased.Price, " & _
                               " tblDefProductPriceCustomerBased.Last_updated AS [Last update], tblDefMemberTypes.field_name AS [Customer Code]  " & _
                               " FROM         tblDefMemberTypes INNER JOIN " & _
                               " tblDefProductPriceCustomerBased ON tblDefMemberTypes.member_type_id = tblDefProductPriceCustomerBased.customer_id INNER JOIN " & _
                               " tblProductItem INNER JOIN " & _
                               " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                               " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                               " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id ON " & _
                               " tblDefProductPriceCustomerBased.Item_id = tblProductItem.Product_Item_ID INNER JOIN " & _
                               " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " & _
                                " " & strCondition & "  ORDER BY [Item ID], [Customer ID]"

        Try
            drAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim Prices As New DataTable("ExistingArticlesPrices")
            drAdapter.Fill(Prices)
            Return Prices
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            drAdapter = Nothing
        End Try


    End Function


    ''' <summary>
    ''' This is a lighter form of LoadExistingArticlesPrices with only customer ID, price, item ID
    ''' and member code. strCondition is likewise spliced in raw and must carry its own WHERE
    ''' keyword.
    ''' </summary>
    Public Function LoadCustomerbasedPrices(Optional ByVal strCondition As String = "") As DataTable

        Dim drAdapter As SqlDataAdapter

        Dim strSQL As String = "SELECT     TOP (100) PERCENT dbo.tblDefProductPriceCustomerBased.customer_id AS [Customer ID], " & _
                               "dbo.tblDefProductPriceCustomerBased.Price, " & _
                               " dbo.tblDefProductPriceCustomerBased.Item_id AS [Item ID], dbo.tblDefMemberTypes.field_Name AS [Member Code]" & _
                               " FROM         dbo.tblDefProductPriceCustomerBased" & _
                               " INNER JOIN dbo.tblDefMemberTypes ON dbo.tblDefProductPriceCustomerBased.customer_id = dbo.tblDefMemberTypes.member_type_id " & _
                               " " & strCondition & " ORDER BY [Item ID], [Customer ID]"

        Try
            drAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim Prices As New DataTable("CustomerPrices")
            drAdapter.Fill(Prices)
            Return Prices
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            drAdapter = Nothing
        End Try


    End Function


    Public Function GetCustomerList(Optional ByVal strCondition As String = "") As DataTable

        Dim drAdapter As SqlDataAdapter
        ' Customer No is built from four parts: the shop code padded to 3 digits, the member
        ' number padded to 6, the percentage code unpadded, and the card duplicate number padded
        ' to 2. For example, shop "5", member 123, code 10 and duplicate 1 give
        ' "005-000123-10-01". Display Name adds the member name in brackets. The inner joins omit
        ' members without a matching shop or member type, and rows are ordered by name.
        Dim strSQL As String = "SELECT     tblMemberInfo.member_id AS [Customer ID], tblMemberInfo.shop_id AS [Shop ID]," & _
                       "RIGHT('000' + tblDefShops.ShopMembershipCode ,3) + '-' + RIGHT('000000' + CONVERT(varchar(6), " & _
                       "tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2),  tblDefMemberTypes.percentage_code) + '-' +" & _
                       " RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer No], tblMemberInfo.member_name AS [Customer Name]," & _
                        " RIGHT('000' + tblDefShops.ShopMembershipCode ,3) + '-' + RIGHT('000000' + CONVERT(varchar(6),   tblMemberInfo.member_no), 6) + '-' +" & _
                        " CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' +  " & _
                        " RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) +'('+ tblMemberInfo.member_name + " & _
                        " ')' AS [Display Name] ,tblMemberInfo.Member_Security_Code AS [Customer Security Code], credit_limit as [Credit Limit], " & _
                              " allow_credit as [Allow Credit],  tblDefMemberTypes.discount_percentage as [Discount Percentage], tblMemberInfo.phone_Mobile [Phone Mobile] " & _
                       " FROM         tblMemberInfo INNER JOIN" & _
                      " tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id INNER JOIN" & _
                     " tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id  " & _
                      " ORDER BY [Customer Name]"


        Try
            drAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtCustomers As New DataTable("CustomerList")
            drAdapter.Fill(dtCustomers)
            Return dtCustomers
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            drAdapter = Nothing
        End Try

    End Function


End Class
