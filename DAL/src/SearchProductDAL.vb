' Holds two separate groups of methods. The Area methods follow the same pattern as the other data
' classes: run a statement on a transaction, write an SQL log and an activity log for
' TblDefCityAreas on that same transaction, then commit or roll back. The product search instead
' targets a server, database and credentials supplied by a SearchProduct rather than
' SQLHelper.CON_STR. ConnectToServer stores a connection string and an SMO Server in fields.
' GetProductDetails builds its own connection string from the same SearchProduct properties rather
' than reading those fields.
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility.CrossPlatformDateUtility
Imports Model
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo


Public Class SearchProductDAL

    Private _con As SqlConnection

    ''' <summary>
    ''' Set by ConnectToServer.
    ''' </summary>
    Private objSQLClient As Server
    ''' <summary>
    ''' Stored alongside the SMO server by ConnectToServer.
    ''' </summary>
    Private sqlConnectionString As String


#Region "Area"

    ''' <summary>
    ''' The scalar result of strSQL becomes CityAreaID, and the logs store that same SQL text. The
    ''' commit follows both log writes, so a logging failure rolls back the statement.
    ''' </summary>
    Public Function Add(ByVal objArea As Area) As Boolean
        Dim objSQLConnection As New SqlConnection(SQLHelper.CON_STR)
        objSQLConnection.Open()
        Dim objSQLTran As SqlTransaction = objSQLConnection.BeginTransaction
        Try
            Dim strSQL As String = ""

            objArea.CityAreaID = Convert.ToInt32(SQLHelper.ExecuteScaler(objSQLTran, CommandType.Text, strSQL, Nothing))

            'Save Activity and SQL log
            objArea.ActivityLog.SQLType = "INSERT"
            objArea.ActivityLog.TableName = "TblDefCityAreas"
            objArea.ActivityLog.SQL = strSQL
            BuildSQLLog(objArea.ActivityLog, objSQLTran)

            'Save Activity Log
            objArea.ActivityLog.FormAction = "Save"
            ' Unlike RegisterNewClientDAL, this sets neither LogRef nor RefType, so those
            ' ActivityLog properties keep whatever values the caller gave them.
            BuildActivityLog(objArea.ActivityLog, objSQLTran)

            objSQLTran.Commit()
            Return True
        Catch SqlEx As SqlException
            objSQLTran.Rollback()
            Throw SqlEx
        Catch ex As Exception
            objSQLTran.Rollback()
            Throw ex
        Finally
            objSQLConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs strSQL on the transaction and then logs it as an UPDATE of TblDefCityAreas before
    ''' committing.
    ''' </summary>
    Public Function Update(ByVal objArea As Area) As Boolean
        Dim objSQLConnection As New SqlConnection(SQLHelper.CON_STR)
        objSQLConnection.Open()
        Dim objSQLTran As SqlTransaction = objSQLConnection.BeginTransaction
        Try
            Dim strSQL As String = ""
            Dim iRowAffected As Integer

            iRowAffected = SQLHelper.ExecuteNonQuery(objSQLTran, CommandType.Text, strSQL, Nothing, 0)

            'Save Activity and SQL log
            objArea.ActivityLog.SQLType = "UPDATE"
            objArea.ActivityLog.TableName = "TblDefCityAreas"
            objArea.ActivityLog.SQL = strSQL
            BuildSQLLog(objArea.ActivityLog, objSQLTran)

            'Save Activity Log
            objArea.ActivityLog.FormAction = "Update"
            BuildActivityLog(objArea.ActivityLog, objSQLTran)

            objSQLTran.Commit()
            Return True
        Catch SqlEx As SqlException
            objSQLTran.Rollback()
            Throw SqlEx
        Catch ex As Exception
            objSQLTran.Rollback()
            Throw ex
        Finally
            objSQLConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs strSQL on the transaction and logs it as a DELETE before committing. Any exception
    ''' rolls back both the statement and the logs.
    ''' </summary>
    Public Function Deleted(ByVal objArea As Area) As Boolean
        Dim objSQLConnection As New SqlConnection(SQLHelper.CON_STR)
        objSQLConnection.Open()
        Dim objSQLTran As SqlTransaction = objSQLConnection.BeginTransaction
        Try
            Dim strSQL As String = ""
            Dim iRowAffected As Integer

            iRowAffected = SQLHelper.ExecuteNonQuery(objSQLTran, CommandType.Text, strSQL, Nothing, 0)

            'Save Activity and SQL log
            objArea.ActivityLog.SQLType = "DELETE"
            objArea.ActivityLog.TableName = "TblDefCityAreas"
            objArea.ActivityLog.SQL = strSQL
            BuildSQLLog(objArea.ActivityLog, objSQLTran)

            'Save Activity Log
            objArea.ActivityLog.FormAction = "Delete"
            BuildActivityLog(objArea.ActivityLog, objSQLTran)

            objSQLTran.Commit()
            Return True
        Catch SqlEx As SqlException
            objSQLTran.Rollback()
            Throw SqlEx
        Catch ex As Exception
            objSQLTran.Rollback()
            Throw ex
        Finally
            objSQLConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' The returned table is named after the EnumAreas member of EnumHashTableKeyConstants.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = ""
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtAreas As New DataTable(EnumHashTableKeyConstants.EnumAreas.ToString)
            da.Fill(dtAreas)
            GetAll = dtAreas
        Catch SqlEx As SqlException
            Throw SqlEx
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Uses SQL Server authentication with the SearchProduct's server, database, user and password.
    ''' No connection is opened here, so True comes back without proving the server is reachable. A
    ''' malformed connection string still throws from the SqlConnection constructor.
    ''' </summary>
    Public Function ConnectToServer(ByVal objSearchProduct As SearchProduct) As Boolean
        Try

            sqlConnectionString = "Password=" & objSearchProduct.Password & ";Persist Security Info=True;User ID=" & _
             objSearchProduct.UserName & ";Initial Catalog=" & objSearchProduct.DBName & ";Data Source=" & _
             objSearchProduct.ServerName & ""

            Dim dbcon As SqlConnection = New SqlConnection(sqlConnectionString)
            objSQLClient = New Server(New ServerConnection(dbcon))

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per shop that holds a positive quantity of the given product item, for
    ''' active products only (Status = 1). Rows are ordered by shop type, city and sort order, then
    ''' by product, size and colour ordering.
    ''' </summary>
    Public Function GetProductDetails(ByVal lngProductItemId As Long, ByVal objSearchProduct As SearchProduct) As DataTable
        Try
            Dim dtProductDetails As New DataTable

            ' ProductCode joins the product number, size code and colour code with hyphens, so
            ' number 100, size M and colour 01 give 100-M-01. Because every join is INNER, an item
            ' missing a size, colour, inventory or shop row returns no rows.
            Dim strSQL As String = "SELECT tblDefShops.shop_name, tblDefShops.phone1, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, tblDefProducts.item_name AS ProductName, tblDefSizes.field_name AS ProductSize, tblDefCombinitions.field_name AS Colour, tblShopProductInventory.quantity AS Quantity " & _
                              "FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN tblDefShops ON tblShopProductInventory.shop_id = tblDefShops.shop_id " & _
                              "Where (tblDefProducts.Status = 1) And (tblProductItem.product_item_id = " & lngProductItemId & ") And (tblShopProductInventory.quantity > 0) ORDER BY tblDefShops.shop_type, tblDefShops.city_id, tblDefShops.sort_order, tblDefShops.shop_name, tblDefProducts.sort_order, tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code"

            Dim sqlConnString As String = "Password=" & objSearchProduct.Password & ";Persist Security Info=True;User ID=" & _
             objSearchProduct.UserName & ";Initial Catalog=" & objSearchProduct.DBName & ";Data Source=" & _
             objSearchProduct.ServerName & ""

            ' The adapter opens and closes the connection itself during Fill.
            Dim da As New SqlDataAdapter(strSQL, sqlConnString)
            da.Fill(dtProductDetails)
            Return dtProductDetails
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
