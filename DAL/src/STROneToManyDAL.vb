' Serves data for one-to-many STR screens. GetAll lists the shop priority template names, and
' GetShop_ShopPriority lists the shops of one template in priority order. The shop list is
' narrowed by user type and excludes the destination shop. Add and Update each open their own
' connection and transaction, and the read methods let the adapter manage the connection. No state
' is kept between calls.
Imports Model
Imports System.Data.SqlClient
Imports Utility.Utility

Public Class STROneToManyDAL
    Public Function Add(ByVal objStr1to1 As STROneToOne) As Boolean

        Dim connection As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim transaction As SqlTransaction = connection.BeginTransaction

        ' Both failure paths roll back before rethrowing. Finally closes the connection on every
        ' path, including the early Return.
        Try
            Return True
        Catch SQLex As SqlException
            transaction.Rollback()
            Throw SQLex
        Catch ex As Exception
            transaction.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function

    Public Function Update(ByVal objSetProductStatus As SetProductStatus) As Boolean

        Dim connection As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim transaction As SqlTransaction = connection.BeginTransaction

        Try
            Return True
        Catch SQLex As SqlException
            transaction.Rollback()
            Throw SQLex
        Catch ex As Exception
            transaction.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function

    Public Function Deleted(ByVal objChangeProductNo As ChangeProductNo) As Boolean

    End Function


    ''' <summary>
    ''' Returns each template name once, in alphabetical order, as a one-column table.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try

            Dim strSQL As String = " SELECT DISTINCT  template_name From tblDefShopPriorityTemplate ORDER BY template_name  "

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim Dt As New DataTable(EnumHashTableKeyConstants.GridMasterView.ToString())

            da.Fill(Dt)
            Return Dt
        Catch SQLex As SqlException
            Throw SQLex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''gets shop priority for shop summary grid
    Public Function GetShop_ShopPriority(ByVal UserType As Integer, ByVal UserID As Integer, ByVal DestinationShopID As Integer, ByVal PriorityTemplate As String) As DataTable
        ' Builds the Shop label as '(' + code + ') ' + name. For example, code S01 and name Main
        ' give "(S01) Main"; under SQL Server's default null handling, a NULL code makes the whole
        ' label NULL. Only Sales Shop and Packing Shop groups are listed. Rows are ordered by the
        ' template's shop_priority, then by shop code.
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            ' Admin and Service users get the same query as the final Else branch, so only
            ' Supplier users see a narrower list.
            If UserType = UserTypeEnum.Admin Or UserType = UserTypeEnum.Service Then
                strSQL = "SELECT '(' + tblDefShops.Shop_Code + ') ' +  tblDefShops.shop_name as Shop, tblDefShops.shop_id as [shop id], tblDefShops.Shop_Code [Shop Code] FROM tblDefShops INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN tblDefShopPriorityTemplate ON tblDefShops.shop_id = tblDefShopPriorityTemplate.shop_id WHERE (tblDefShopPriorityTemplate.template_name = @PriorityTemplate) AND tblDefShopGroups.field_name IN ('Sales Shop', 'Packing Shop')   and tblDefShops.Shop_ID <> @DestinationShopID ORDER BY tblDefShopPriorityTemplate.shop_priority, tblDefShops.shop_code"
            ElseIf UserType = UserTypeEnum.Supplier Then
                ' Keeps only shops in the security group of @UserID. The subquery must return at
                ' most one group. No matching user makes the comparison NULL and returns no shops,
                ' and more than one row raises a SqlException.
                strSQL = "   SELECT     '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name AS Shop, tblDefShops.shop_id as  [shop id], tblDefShops.shop_code [Shop Code]  FROM         tblDefShops INNER JOIN   tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN   tblDefShopPriorityTemplate ON tblDefShops.shop_id = tblDefShopPriorityTemplate.shop_id INNER JOIN   tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id   WHERE     (tblDefShopPriorityTemplate.template_name = @PriorityTemplate) AND (tblDefShopGroups.field_name IN ('Sales Shop', 'Packing Shop')) AND                       (tblDefShops.shop_id <> @DestinationShopID) AND (tblSecurityGroupShops.Group_Id =                           (SELECT     TblSecurityUser.group_id                             From TblSecurityUser                             WHERE      User_id = @UserID))  ORDER BY tblDefShopPriorityTemplate.shop_priority, tblDefShops.shop_code"
            Else
                strSQL = "SELECT '(' + tblDefShops.Shop_Code + ') ' +  tblDefShops.shop_name as Shop, tblDefShops.shop_id as [shop id], tblDefShops.shop_code [Shop Code] FROM tblDefShops INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN tblDefShopPriorityTemplate ON tblDefShops.shop_id = tblDefShopPriorityTemplate.shop_id WHERE (tblDefShopPriorityTemplate.template_name = @PriorityTemplate) AND tblDefShopGroups.field_name IN ('Sales Shop', 'Packing Shop')   and tblDefShops.Shop_ID <> @DestinationShopID ORDER BY tblDefShopPriorityTemplate.shop_priority, tblDefShops.shop_code"
            End If


            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' A Nothing value would make SqlClient treat the parameter as not supplied, so an
            ' empty string is sent instead.
            da.SelectCommand.Parameters.AddWithValue("@PriorityTemplate", If(PriorityTemplate, String.Empty))
            da.SelectCommand.Parameters.AddWithValue("@DestinationShopID", DestinationShopID)
            ' All three parameters are added for every branch, and only the Supplier query
            ' references @UserID.
            da.SelectCommand.Parameters.AddWithValue("@UserID", UserID)
            Dim Dt As New DataTable(EnumHashTableKeyConstants.GridMasterView.ToString())

            da.Fill(Dt)
            Return Dt
        Catch SQLex As SqlException
            Throw SQLex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function



End Class
