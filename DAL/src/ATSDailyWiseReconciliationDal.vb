Imports Utility
''' <summary>
''' Supplies the data for a daily reconciliation screen. It returns the shops the user may see, the
''' reconciliation rows for a comma-separated list of shops from the SP_DailyReconciliation
''' procedure, and the categories that belong to chosen line items. Each method builds its own
''' SqlDataAdapter on SQLHelper.CON_STR, fills a new DataTable and returns it. The class keeps no
''' fields, so the calls share no state and need no set order.
''' </summary>
Public Class ATSDailyWiseReconciliationDal

    ''' <summary>
    ''' Picks one of three queries by user context, and all of them return Shop as '(code)   name'
    ''' with [Shop ID], ordered by sort_order and then that label. A replicated shop sees only its
    ''' own row. A Regional_Office group with IsSelectedShop sees only the shops linked to the
    ''' user's security group. Head_Office and every other case run the same all-shops query.
    ''' </summary>
    Public Function GetShops(ByVal objUserInfo As Model.SecurityUser) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            ' This test comes first, so a replicated shop gets the single-shop query whatever its
            ' group type.
            If objUserInfo.ShopInfo.IsReplicatedShop Then
                strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                    " FROM tblDefShops INNER JOIN tblDefShopGroups ON " & _
                    " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                    " WHERE tblDefShops.shop_ID = " & objUserInfo.ShopInfo.ShopID & _
                    "  ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            Else
                If objUserInfo.GroupInfo.GroupType = EnumGroupType.Head_Office Then
                    strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                    " FROM tblDefShops INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                    " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
                ElseIf objUserInfo.GroupInfo.GroupType = EnumGroupType.Regional_Office AndAlso objUserInfo.GroupInfo.IsSelectedShop = True Then
                    ' The user's group comes from a subquery on TblSecurityUser, so a UserID with
                    ' no row there compares GROUP_ID to NULL and returns no shops.
                    strSQL = "       SELECT     '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop, tblDefShops.shop_id [Shop ID]" & _
                     " FROM         tblDefShops INNER JOIN" & _
                     " tblDefShopGroups  ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN" & _
                     " tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id INNER JOIN" & _
                     " tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID" & _
                     "  WHERE     (tblSecurityGroup.GROUP_ID = (SELECT     TblSecurityUser.group_id" & _
                     " From TblSecurityUser" & _
                     "  WHERE      User_id = '" & objUserInfo.UserID & "')) ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name"
                Else
                    strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, " & _
                    " tblDefShops.shop_id [Shop ID] FROM tblDefShops INNER JOIN tblDefShopGroups ON " & _
                    " tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id ORDER BY " & _
                    " tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
                End If
            End If
            ' Fill opens the adapter's own connection and closes it again, so no explicit Open or
            ' Close is needed.
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("Shops")
            da.Fill(dt)
            Return dt
        Catch err As SqlClient.SqlException
            Throw err
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs SP_DailyReconciliation once for each comma-separated entry in ShopId. The first shop's
    ''' table is kept whole, and each later shop adds only its first row. For example, ShopId "4,7"
    ''' returns every row for shop 4 plus row 0 for shop 7.
    ''' </summary>
    Public Function GetRecords(ByVal ToDate As Date, ByVal ShopId As String, Optional ByVal StrCriteria As String = "Nothing") As DataTable
        Dim dtAll As New DataTable
        Dim da As SqlClient.SqlDataAdapter
        Dim ArrShop() As String = Split(ShopId, ",")
        ' IsFirst is False only before the first pass and becomes True once the first table has
        ' been taken.
        Dim IsFirst = False

        Try
            For Each strShop In ArrShop
                Dim strSQL As New Text.StringBuilder
                Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
                Dim cmd As New SqlClient.SqlCommand
                cmd.CommandType = CommandType.StoredProcedure

                cmd.CommandText = "SP_DailyReconciliation"
                cmd.Connection = con
                ' CommandTimeout is in seconds, so the procedure has up to 500 s before the call
                ' fails.
                cmd.CommandTimeout = 500
                cmd.Parameters.Add("@todate", SqlDbType.DateTime)
                cmd.Parameters.Add("@ShopId", SqlDbType.Int)
                cmd.Parameters.Add("@StrCriteria", SqlDbType.NVarChar, 4000)
                ' The procedure receives the day before ToDate, with the time of day kept: a
                ' ToDate on day 10 sends day 9.
                cmd.Parameters("@todate").Value = ToDate.AddDays(-1)
                ' strShop is a string bound to an Int parameter, so it is converted when the
                ' command runs, and a non-numeric entry fails at that point.
                cmd.Parameters("@ShopId").Value = strShop
                cmd.Parameters("@StrCriteria").Value = StrCriteria
                da = New SqlClient.SqlDataAdapter(cmd)
                Dim dt As New DataTable("GetRecords")
                da.Fill(dt)

                If IsFirst Then
                    If dt.Rows.Count > 0 Then
                        dtAll.ImportRow(dt.Rows(0))
                    End If
                Else
                    ' Adopting the first result gives dtAll its columns, so the later ImportRow
                    ' calls have a schema to copy values into.
                    dtAll = dt
                End If
                IsFirst = True
            Next

            Return dtAll
        Catch err As SqlClient.SqlException
            Throw err
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    Public Function GetCategoriesByLineItems(ByVal CategoryIDs As String) As DataTable
        Dim da As SqlClient.SqlDataAdapter

        Try
            Dim strSQL As String
            ' RemoveEmptyEntries drops the blanks in ",3,,5," but keeps a whitespace-only entry
            ' such as " ", which Trim then turns into an empty value.
            Dim lineItemIds() As String = CategoryIDs.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim paramNames(lineItemIds.Length - 1) As String
            For i As Integer = 0 To lineItemIds.Length - 1
                paramNames(i) = "@LineItemId" & i.ToString()
            Next
            strSQL = " SELECT     '(' + tblDefLineItems.product_code + ')   ' + tblDefCategory.field_name AS [Category Name], tblDefCategory.category_id as [Category ID]" & _
                     " FROM         tblDefCategory INNER JOIN" & _
                     "      tblDefLineItems ON tblDefCategory.line_item_id = tblDefLineItems.line_item_id" & _
                     " WHERE     (tblDefCategory.line_item_id IN  (" & String.Join(", ", paramNames) & ")) ORDER BY tblDefLineItems.sort_order, tblDefCategory.sort_order, tblDefCategory.field_name"
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            For i As Integer = 0 To lineItemIds.Length - 1
                da.SelectCommand.Parameters.Add(paramNames(i), SqlDbType.NVarChar, 4000).Value = lineItemIds(i).Trim()
            Next
            Dim dt As New DataTable(EnumHashTableKeyConstants.CategoriesKey.ToString)
            da.Fill(dt)
            Return dt
        Catch err As SqlClient.SqlException
            Throw err
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
End Class
