Option Strict On
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Model

''' <summary>
''' Serves a stock-snapshot report: lists the shops a user may pick, runs one of three stock
''' procedures for a shop and date, and lists categories for chosen line items. Each method returns
''' a new DataTable and keeps no state between calls.
''' </summary>
Public Class AtsInventorySnapshotDal

    Public Function GetShops(ByVal objUserInfo As Model.SecurityUser) As DataTable
        Dim sqlCmd As SqlDataAdapter
        Try
            Dim Sql As String
            ' A user of a replicated shop sees only that shop, whatever the group settings.
            If objUserInfo.ShopInfo.IsReplicatedShop Then
                ' Every branch labels a shop as its code in brackets, three spaces and its name,
                ' for example "(S01)   Main". The inner join to tblDefShopGroups leaves out shops
                ' whose group id has no match there.
                Sql = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID] FROM " & _
                 "tblDefShops INNER JOIN tblDefShopGroups ON  tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id WHERE " & _
                 "tblDefShops.shop_ID = " & objUserInfo.ShopInfo.ShopID & "  ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            Else
                ' GroupType 1 sees every shop. GroupType 2 with IsSelectedShop sees only shops
                ' linked to the user's security group, found through a subquery on UserID. Every
                ' other case, including GroupType 2 without IsSelectedShop, falls to the all-shops
                ' query.
                If objUserInfo.GroupInfo.GroupType = 1 Then
                    Sql = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id [Shop ID] FROM tblDefShops INNER JOIN " & _
                            "tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id " & _
                            "ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
                ElseIf objUserInfo.GroupInfo.GroupType = 2 AndAlso objUserInfo.GroupInfo.IsSelectedShop Then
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
            ' The adapter opens and closes its own connection during Fill.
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
    ''' StrCriteria defaults to the text "Nothing", not a null, and the procedure receives that
    ''' text. ProcedureType chooses the procedure, and ApplyFormat trims the result to known
    ''' columns.
    ''' </summary>
    Public Function GetRecords(ByVal ToDate As Date, ByVal ShopId As Integer, Optional ByVal StrCriteria As String = "Nothing", Optional ByVal ProcedureType As String = "Old", Optional ByVal ApplyFormat As Boolean = False) As DataTable
        Dim sqlCmd As SqlDataAdapter
        Try

            Dim sql As New System.Text.StringBuilder
            Dim cnStock As New SqlConnection(SQLHelper.CON_STR)
            Dim cmStock As New SqlCommand
            cmStock.CommandType = CommandType.StoredProcedure
            ' "New" and "PhyAudit" pick their own procedures. Any other value, including the
            ' default "Old", runs sp_stock.
            If ProcedureType = "New" Then
                cmStock.CommandText = "sp_stock_new"
            ElseIf ProcedureType = "PhyAudit" Then
                cmStock.CommandText = "sp_stock_for_PhysicalAudit"
            Else
                cmStock.CommandText = "sp_stock"
            End If
            cmStock.Connection = cnStock
            ' Allows the procedure up to 2000 seconds before the command times out.
            cmStock.CommandTimeout = 2000
            cmStock.Parameters.Add("@todate", SqlDbType.DateTime)
            cmStock.Parameters.Add("@ShopId", SqlDbType.Int)
            cmStock.Parameters.Add("@StrCriteria", SqlDbType.NVarChar, 4000)

            ' The time part of ToDate is dropped and replaced by 23:59:59, so the snapshot covers
            ' the whole of ToDate's day, whatever time it carried.
            cmStock.Parameters("@todate").Value = ToDate.Date & " 23:59:59"
            cmStock.Parameters("@ShopId").Value = ShopId
            cmStock.Parameters("@StrCriteria").Value = StrCriteria
            sqlCmd = New SqlDataAdapter(cmStock)

            Dim dt As New DataTable("GetRecords")
            sqlCmd.Fill(dt)
            ' The command is disposed after Fill, because the adapter has already opened and
            ' closed the connection itself.
            cmStock.Dispose()
            cmStock = Nothing

            'If Applyformat is true then apply formate on the datatble otherwise return the datatable as it is.
            If ApplyFormat Then
                Dim Index As Integer
                Index = 0
                ' The For bound is read once, from the column count before any removal, so the
                ' loop runs once per original column. Index is the position of the column being
                ' checked; after a removal it steps back one, so the column that shifts into that
                ' slot is not skipped. Example: columns A, ProductCode, B. A is removed (Index 0
                ' to -1 to 0), ProductCode at 0 is kept (Index 1), then B at 1 is removed.
                For ColIndex As Integer = 0 To dt.Columns.Count - 1
                    With dt
                        ' Only these nine column names survive. Each gets a display caption, while
                        ' the column name itself stays as it was.
                        If .Columns(Index).ColumnName = "ProductCode" Then
                            .Columns(Index).Caption = "Product Code"
                        ElseIf .Columns(Index).ColumnName = "item_name" Then
                            .Columns(Index).Caption = "Product Name"
                        ElseIf .Columns(Index).ColumnName = "SizeName" Then
                            .Columns(Index).Caption = "Size"
                        ElseIf .Columns(Index).ColumnName = "ColorName" Then
                            .Columns(Index).Caption = "Colour"
                        ElseIf .Columns(Index).ColumnName = "closingstock" Then
                            .Columns(Index).Caption = "System Inventory"
                        ElseIf .Columns(Index).ColumnName = "price" Then
                            .Columns(Index).Caption = "Price"
                        ElseIf .Columns(Index).ColumnName = "Amount" Then
                            .Columns(Index).Caption = "Amount"
                        ElseIf .Columns(Index).ColumnName = "CostRate" Then
                            .Columns(Index).Caption = "Cost Price"
                        ElseIf .Columns(Index).ColumnName = "CostValue" Then
                            .Columns(Index).Caption = "Cost Amount"
                        Else
                            dt.Columns.Remove(.Columns(Index))
                            Index = Index - 1
                        End If
                    End With
                    Index = Index + 1
                Next
            End If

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
    ''' The ids passed in are matched against line_item_id, so this returns the categories under the
    ''' given line items.
    ''' </summary>
    Public Function GetCategoriesByLineItems(ByVal CategoryIDs As String) As DataTable
        Dim sqlCmd As SqlDataAdapter
        Try
            Dim Sql As String
            ' Each comma-separated piece is trimmed, parsed as an Integer and bound as its own
            ' parameter. For example, "3, 7" gives @id0 = 3, @id1 = 7 and the clause IN (@id0,
            ' @id1). An empty piece, as in "3,,7", or a non-numeric one makes Integer.Parse throw
            ' before any query runs.
            Dim Ids() As String = CategoryIDs.Split(","c)
            Dim ParamNames(Ids.Length - 1) As String
            Dim cmCategory As New SqlCommand()
            For i As Integer = 0 To Ids.Length - 1
                ParamNames(i) = "@id" & i
                cmCategory.Parameters.Add(ParamNames(i), SqlDbType.Int).Value = Integer.Parse(Ids(i).Trim())
            Next
            ' Categories are labelled with their line item's product code in brackets. They are
            ' ordered by line item sort order, then category sort order, then name.
            Sql = " SELECT     '(' + tblDefLineItems.product_code + ')   ' + tblDefCategory.field_name AS [Category Name], tblDefCategory.category_id as [Category ID] " _
                & "FROM         tblDefCategory INNER JOIN " _
                & "     tblDefLineItems ON tblDefCategory.line_item_id = tblDefLineItems.line_item_id " _
                & "WHERE     (tblDefCategory.line_item_id IN  (" & String.Join(", ", ParamNames) & ")) " _
                & "ORDER BY tblDefLineItems.sort_order, tblDefCategory.sort_order, tblDefCategory.field_name"

            cmCategory.CommandText = Sql
            cmCategory.Connection = New SqlConnection(SQLHelper.CON_STR)
            sqlCmd = New SqlDataAdapter(cmCategory)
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
