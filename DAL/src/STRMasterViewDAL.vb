' Reads STR records from SQL Server for display, each method running one fixed SELECT through a
' SqlDataAdapter and returning the filled DataTable. GetAll lists every master record. The
' Get_STR_* methods and Get_DeliveryMedia take a MasterSTRView and filter by its Master_STRID, so
' one chosen STR can be shown as its header, products, shops, per-shop quantities and delivery
' media. The methods share no state, so callers can invoke them in any order.
Imports Model
Imports System.Data.SqlClient
Imports Utility.Utility


Public Class STRMasterViewDAL


    Public Function Add(ByVal objSTRGen As strBeforeGeneration) As Boolean

        Return True


    End Function

    Public Function Update(ByVal objSetProductStatus As SetProductStatus) As Boolean

        Return True

    End Function

    Public Function Deleted(ByVal objChangeProductNo As ChangeProductNo) As Boolean

    End Function


    ''' <summary>
    ''' Returns every master STR joined to its shop, newest id first. The CASE casts transfer_mode
    ''' to varchar and compares it with '1'. For example, a mode of 1 shows 'Many To One' and a mode
    ''' of 2 or any other value shows 'One To Many'. The raw value is also returned as Mode so
    ''' callers can branch without parsing the label. The constant 'View STR' column gives every row
    ''' the same link text.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try

            Dim strSQL As String = "SELECT tblStrMaster.str_master_id [Master STR #], tblStrMaster.str_date [STR Date], CASE WHEN CONVERT(varchar, tblStrMaster.transfer_mode) = '1' THEN 'Many To One' ELSE 'One To Many' END as [Transfer Mode], tblStrMaster.str_name [STR Name], tblDefShops.shop_name [Shop], 'View STR' AS [Click to View STR], tblStrMaster.transfer_mode as Mode FROM tblStrMaster INNER JOIN tblDefShops ON tblStrMaster.src_dest_shop_id = tblDefShops.shop_id ORDER BY tblStrMaster.str_master_id DESC"

            ' Given a connection string, the adapter opens and closes its own connection inside
            ' Fill, so nothing here has to be closed.
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' Every method in this file names its table from GridMasterView, so the name alone
            ' does not tell the results apart.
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

    ''' <summary>
    ''' Returns the header of one STR. Because of the inner join, an STR whose src_dest_shop_id has
    ''' no row in tblDefShops comes back as an empty table.
    ''' </summary>
    Public Function Get_STR_MasterInfo(ByVal objModel As MasterSTRView) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT tblStrMaster.str_name, tblDefShops.shop_name, tblStrMaster.str_date, Include_Ordered_Qty FROM tblStrMaster INNER JOIN      tblDefShops ON      tblStrMaster.src_dest_shop_id = tblDefShops.shop_id WHERE (tblStrMaster.str_master_id = @MasterSTRID)"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The id is sent as a parameter, and AddWithValue infers its SQL type from the .NET
            ' type of Master_STRID.
            da.SelectCommand.Parameters.AddWithValue("@MasterSTRID", objModel.Master_STRID)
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

    Public Function Get_STR_ProductInfo(ByVal objModel As MasterSTRView) As DataTable
        Dim da As SqlDataAdapter
        Try

            ' sr_no is always NULL and only reserves a column in the result. Each product row must
            ' match an item, product, size and combination, because every join is inner. A row
            ' missing any of these is left out.
            Dim strSQL As String = "SELECT   null as sr_no,  STRProduct.str_productdata_id, STRProduct.str_master_id, Prd.item_name, Prd.Product_number, [Size].field_code AS Size_Code, [Size].field_name AS [Size], Comb.field_code AS Comb_Code,  Comb.field_name AS Combinition,  STRProduct.source_product_balance, STRProduct.Product_Item_ID  FROM         dbo.tblStrMasterProductData STRProduct INNER JOIN  dbo.tblProductItem SKU ON STRProduct.Product_Item_ID = SKU.Product_Item_ID INNER JOIN  dbo.tblDefProducts Prd ON SKU.Product_ID = Prd.product_id INNER JOIN  dbo.tblDefSizes [Size] ON SKU.Size_ID = [Size].size_id INNER JOIN  dbo.tblDefCombinitions Comb ON SKU.Combinition_id = Comb.combinition_id  WHERE     (STRProduct.str_master_id = @MasterSTRID)"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@MasterSTRID", objModel.Master_STRID)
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

    ''' <summary>
    ''' Lists each distinct shop that holds shop data for any product of this STR. sort_order is
    ''' returned, but the query has no ORDER BY, so any ordering must be done by the caller.
    ''' </summary>
    Public Function Get_STR_ShopInfo(ByVal objModel As MasterSTRView) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT  distinct STRShop.shop_id, Shop.shop_name, Shop.sort_order  FROM  dbo.tblStrMasterProductData STRProduct INNER JOIN  dbo.tblStrMasterProductShopData STRShop ON STRProduct.str_productdata_id = STRShop.str_productdata_id INNER JOIN  dbo.tblDefShops Shop ON STRShop.shop_id = Shop.shop_id   WHERE(STRProduct.str_master_id = @MasterSTRID)"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@MasterSTRID", objModel.Master_STRID)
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


    ''' <summary>
    ''' Returns one row per shop and product line with its balance and order quantity. Rows carry
    ''' shop_id and str_productdata_id, so they can be placed into the grid built from
    ''' Get_STR_ShopInfo columns and Get_STR_ProductInfo rows.
    ''' </summary>
    Public Function Get_STR_ShopQty(ByVal objModel As MasterSTRView) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT  distinct  STRShop.shop_id, STRProduct.str_productdata_id, STRShop.shop_balance, STRShop.order_quantity, STRProduct.Product_Item_ID  FROM  dbo.tblStrMasterProductData STRProduct INNER JOIN  dbo.tblStrMasterProductShopData STRShop ON STRProduct.str_productdata_id = STRShop.str_productdata_id  WHERE(STRProduct.str_master_id = @MasterSTRID)"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@MasterSTRID", objModel.Master_STRID)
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


    Public Function Get_DeliveryMedia(ByVal objModel As MasterSTRView) As DataTable
        Dim da As SqlDataAdapter
        Try
            ' gstrInputLanguage is placed into the select list as a column expression, so it
            ' chooses which text of the lookup row appears as Media. The CboTableName filter keeps
            ' only lookup rows of the delivery media list, so a shop whose media id has no such
            ' row is dropped.
            Dim strSQL As String = "SELECT     dbo.tblDefShops.shop_name [Shop Name], " & gstrInputLanguage & "  AS [Media], dbo.tblStrMasterShopData.comments Comments    FROM  dbo.tblStrMasterShopData INNER JOIN dbo.tblDefShops ON dbo.tblStrMasterShopData.shop_id = dbo.tblDefShops.shop_id INNER JOIN  dbo.cboTableCollection cbo ON dbo.tblStrMasterShopData.delivery_media = cbo.CboID  WHERE (tblStrMasterShopData.str_master_id =  @MasterSTRID) AND (cbo.CboTableName = N'cboDeliveryMedia')"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@MasterSTRID", objModel.Master_STRID)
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
