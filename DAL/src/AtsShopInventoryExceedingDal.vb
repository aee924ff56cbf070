Option Strict On
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Model

''' <summary>
''' Lists the shops a user may pick, runs a caller-built query for the report rows, and lists
''' categories for chosen line items. Each call builds a new DataTable and keeps no state.
''' </summary>
Public Class AtsShopInventoryExceedingDal

    Public Function GetShops(ByVal objUserInfo As Model.SecurityUser) As DataTable
        Dim sqlCmd As SqlDataAdapter
        Try
            Dim Sql As String
            ' Builds the same four queries as GetShops in AtsInventorySnapshotDal: only the
            ' replicated shop, all shops for GroupType 1, the user's group shops for GroupType 2
            ' with IsSelectedShop, and all shops otherwise.
            If objUserInfo.ShopInfo.IsReplicatedShop Then
                Sql = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID] FROM " & _
                 "tblDefShops INNER JOIN tblDefShopGroups ON  tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id WHERE " & _
                 "tblDefShops.shop_ID = " & objUserInfo.ShopInfo.ShopID & "  ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            Else
                If objUserInfo.GroupInfo.GroupType = 1 Then
                    Sql = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID] FROM tblDefShops INNER JOIN " & _
                            "tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id " & _
                            "ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
                ElseIf objUserInfo.GroupInfo.GroupType = 2 AndAlso objUserInfo.GroupInfo.IsSelectedShop Then
                    ' The subquery finds the user's group_id in TblSecurityUser, so only shops
                    ' listed for that group in tblSecurityGroupShops come back.
                    Sql = "       SELECT     '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop, tblDefShops.shop_id [Shop ID] FROM         " & _
                          "tblDefShops INNER JOIN tblDefShopGroups  ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id " & _
                          "INNER JOIN tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id " & _
                          "INNER JOIN tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID  " & _
                          "WHERE     (tblSecurityGroup.GROUP_ID = (SELECT     TblSecurityUser.group_id From TblSecurityUser  WHERE      User_id = '" & objUserInfo.UserID & "')) " & _
                          "ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name"
                Else
                    Sql = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop,  tblDefShops.shop_id [Shop ID] FROM tblDefShops INNER JOIN tblDefShopGroups ON  " & _
                            "tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id ORDER BY  tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"

                End If

            End If
            sqlCmd = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable("Shops")
            sqlCmd.Fill(dt)
            Return dt

        Catch Ex As SqlException
            Throw Ex
        Catch Ex As Exception
            Throw Ex
        Finally
            sqlCmd = Nothing
        End Try
    End Function
    ''' <summary>
    ''' The whole statement comes from the caller and runs as given, with no parameters. The result
    ''' has whatever columns that statement selects.
    ''' </summary>
    Public Function GetRecords(ByVal Sql As String) As DataTable
        Dim sqlCmd As SqlDataAdapter
        Try
            Dim sql1 As New System.Text.StringBuilder

            Dim cnStock As New SqlConnection(SQLHelper.CON_STR)
            Dim cmStock As New SqlCommand
            cmStock.CommandType = CommandType.Text
            cmStock.CommandText = Sql
            cmStock.Connection = cnStock
            ' The command may run for up to 500 seconds, a quarter of the limit the snapshot
            ' procedures get.
            cmStock.CommandTimeout = 500

            sqlCmd = New SqlDataAdapter(cmStock)

            Dim dt As New DataTable("GetRecords")
            ' Fill opens the adapter's closed connection and closes it again when done.
            sqlCmd.Fill(dt)

            Return dt
        Catch sqlExp As SqlException
            Throw sqlExp
        Catch Exp As Exception
            Throw Exp

        Finally
            sqlCmd = Nothing

        End Try

    End Function

    ''' <summary>
    ''' As in the snapshot version, the ids are line item ids despite the parameter name. Here,
    ''' however, they are bound as trimmed strings and are not parsed first.
    ''' </summary>
    Public Function GetCategoriesByLineItems(ByVal CategoryIDs As String) As DataTable
        Dim sqlCmd As SqlDataAdapter
        Try
            Dim Sql As String
            Dim ids() As String = CategoryIDs.Split(","c)
            Dim paramNames(ids.Length - 1) As String
            ' Only the names are built here, for example @id0 and @id1 for "3,7". The values are
            ' attached after the adapter exists, because its SelectCommand carries the parameters.
            For i As Integer = 0 To ids.Length - 1
                paramNames(i) = "@id" & i.ToString()
            Next
            Sql = " SELECT     '(' + tblDefLineItems.product_code + ')   ' + tblDefCategory.field_name AS [Category Name], tblDefCategory.category_id as [Category ID] " _
                & "FROM         tblDefCategory INNER JOIN " _
                & "     tblDefLineItems ON tblDefCategory.line_item_id = tblDefLineItems.line_item_id " _
                & "WHERE     (tblDefCategory.line_item_id IN  (" & String.Join(",", paramNames) & ")) " _
                & "ORDER BY tblDefLineItems.sort_order, tblDefCategory.sort_order, tblDefCategory.field_name"

            sqlCmd = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
            For i As Integer = 0 To ids.Length - 1
                ' AddWithValue binds each piece as text, and SQL Server converts it to compare
                ' with line_item_id. A non-numeric piece therefore fails when the query runs, not
                ' in this loop.
                sqlCmd.SelectCommand.Parameters.AddWithValue(paramNames(i), ids(i).Trim())
            Next
            Dim dt As New DataTable(EnumHashTableKeyConstants.Categories.ToString)
            sqlCmd.Fill(dt)
            Return dt

        Catch Ex As SqlException
            Throw Ex
        Catch Ex As Exception
            Throw Ex
        Finally
            sqlCmd = Nothing
        End Try

    End Function

End Class
