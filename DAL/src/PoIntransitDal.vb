Imports SMSUtility
Imports Utility
Imports Model
Imports System.Data.SqlClient
Public Class PoIntransitDal
    ''' <summary>
    ''' Every branch returns the same two columns. Shop is the code in parentheses, three spaces,
    ''' then the name (code "S01", name "Main" gives "(S01)   Main"). Shop ID is the key, so a
    ''' caller can bind the result the same way whichever branch ran.
    ''' </summary>
    Public Function GetShops(ByVal objUserInfo As SecurityUser) As DataTable
        Dim AdapterObj As SqlDataAdapter
        Try
            Dim SQLString As String
            ' A user on a replicated shop gets exactly one candidate row: the shop whose id is in
            ' the user's ShopInfo.
            If objUserInfo.ShopInfo.IsReplicatedShop Then 'If the user is logged in a Child database, don't give a choice to select any other shop than Child's Shop ID
                SQLString = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                " FROM tblDefShops INNER JOIN tblDefShopGroups ON " & _
                " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                " WHERE tblDefShops.shop_ID = " & objUserInfo.ShopInfo.ShopID & _
                "  ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            ElseIf objUserInfo.GroupInfo.GroupType = GroupType.All Then

                ' Users whose group type is All get every shop that has a shop group, ordered by
                ' sort_order and then by the display label.
                SQLString = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                " FROM tblDefShops INNER JOIN tblDefShopGroups ON" & _
                " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            ElseIf objUserInfo.GroupInfo.GroupType = GroupType.Group AndAlso objUserInfo.GroupInfo.IsSelectedShop Then

                ' Group users with IsSelectedShop see only the shops linked to their security
                ' group. The group is looked up from the user's own row by UserID in a subquery,
                ' so a user id with no matching row gives an empty list.
                SQLString = "       SELECT     '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                " FROM         tblDefShops INNER JOIN tblDefShopGroups " & _
                " ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id INNER JOIN" & _
                " tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID " & _
                " WHERE     (tblSecurityGroup.GROUP_ID = (SELECT     TblSecurityUser.group_id From TblSecurityUser " & _
                " WHERE      User_id = '" & objUserInfo.UserID & "')) ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name"

            Else
                ' Every other combination, such as a Group user without IsSelectedShop, falls back
                ' to the same full list that the All branch returns.
                SQLString = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop,  tblDefShops.shop_id [Shop ID]" & _
                " FROM tblDefShops INNER JOIN tblDefShopGroups ON " & _
                " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                " ORDER BY  tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            End If
            ' The adapter is given only a connection string, so Fill opens and closes its own
            ' connection around the query.
            AdapterObj = New SqlDataAdapter(SQLString, SQLHelper.CON_STR)

            Dim dtGetShops As New DataTable("Shops")
            AdapterObj.Fill(dtGetShops)
            Return dtGetShops
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            AdapterObj = Nothing
        End Try
    End Function
    ''' <summary>
    ''' StrCriteria defaults to the literal text "Nothing", not to a null, so the stored procedure
    ''' receives that word whenever the caller omits it.
    ''' </summary>
    Public Function GetRecords(ByVal SummaryOption As String, ByVal ShopId As Int32, Optional ByVal StrCriteria As String = "Nothing") As DataTable
        Dim sqlRDADapter As SqlDataAdapter
        Try
            Dim strBuilder As New System.Text.StringBuilder
            Dim CmdObj As SqlCommand
            Dim ConObj As New SqlConnection(SQLHelper.CON_STR)

            CmdObj = New SqlCommand
            CmdObj.CommandType = CommandType.StoredProcedure
            CmdObj.CommandText = "Sp_PoIntransit"
            CmdObj.Connection = ConObj
            ' This is raised to 500 seconds from the 30-second default so that a long-running
            ' procedure is not cut off.
            CmdObj.CommandTimeout = 500

            CmdObj.Parameters.Add("@SummaryOption", SqlDbType.VarChar)
            CmdObj.Parameters.Add("@ShopId", SqlDbType.Int)
            ' The criteria text goes to the procedure as NVarChar with a declared size of 4000.
            CmdObj.Parameters.Add("@StrCriteria", SqlDbType.NVarChar, 4000)

            CmdObj.Parameters("@SummaryOption").Value = SummaryOption
            CmdObj.Parameters("@ShopId").Value = ShopId
            CmdObj.Parameters("@StrCriteria").Value = StrCriteria
            ' The adapter wraps the command, so Fill opens ConObj, reads the procedure's first
            ' result set and closes the connection again.
            sqlRDADapter = New SqlDataAdapter(CmdObj)

            Dim sqlDT As New DataTable("GetRecords")
            sqlRDADapter.Fill(sqlDT)

            Return sqlDT

        Catch ex As SqlException

            Throw ex
        Catch ex As Exception
            Throw ex

        Finally
            sqlRDADapter = Nothing

        End Try
    End Function
    Public Function GetCategoriesByLineItems(ByVal CategoryIDs As String) As DataTable
        Dim sqlAdapter As SqlDataAdapter
        Try
            Dim strSQL As String
            Dim lineItemIds() As String = CategoryIDs.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            ' When no ids remain after splitting, the upper bound is -1 and the array is empty, so
            ' the IN list gets no placeholders.
            Dim paramNames(lineItemIds.Length - 1) As String
            For i As Integer = 0 To lineItemIds.Length - 1
                paramNames(i) = "@LineItemId" & i.ToString()
            Next
            strSQL = " SELECT     '(' + tblDefLineItems.product_code + ')   ' + tblDefCategory.field_name AS [Category Name], tblDefCategory.category_id as [Category ID] " & _
                     "FROM         tblDefCategory INNER JOIN " & _
                     "     tblDefLineItems ON tblDefCategory.line_item_id = tblDefLineItems.line_item_id " & _
                        "WHERE     (tblDefCategory.line_item_id IN  (" & String.Join(", ", paramNames) & ")) ORDER BY tblDefLineItems.sort_order, tblDefCategory.sort_order, tblDefCategory.field_name"


            sqlAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            For i As Integer = 0 To lineItemIds.Length - 1
                ' Each id is trimmed and bound as its own parameter rather than being spliced into
                ' the text. The server compares it with line_item_id.
                sqlAdapter.SelectCommand.Parameters.Add(paramNames(i), SqlDbType.NVarChar, 4000).Value = lineItemIds(i).Trim()
            Next
            ' The table is named with the text of EnumHashTableKeyConstants.Categories so that
            ' callers can refer to it by that key.
            Dim sqlobjCategories As New DataTable(EnumHashTableKeyConstants.Categories.ToString)
            sqlAdapter.Fill(sqlobjCategories)

            Return sqlobjCategories
        Catch ex As SqlException

            Throw ex
        Catch ex As Exception
            Throw ex

        Finally
            sqlAdapter = Nothing

        End Try
    End Function
End Class
