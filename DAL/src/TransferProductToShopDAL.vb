Imports System.Data.SqlClient
Public Class TransferProductToShopDAL
    ''' <summary>
    ''' Runs the transactional overload inside a connection and transaction of its own. It commits
    ''' only when every insert and log succeeds, otherwise it rolls everything back. Returns the
    ''' number of inventory rows inserted.
    ''' </summary>
    Public Function Add(ByVal objTPS As Model.TransferProductToShop) As Double
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Dim RowCount As Double = Add(objTPS, trans)
            trans.Commit()
            Return RowCount
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function
    ''' <summary>
    ''' For each product item, looks for the shop's inventory row and inserts one with zero quantity
    ''' and zero closing inventory when none exists. Existing rows are skipped, so repeating a call
    ''' with the same items inserts nothing. The caller owns the transaction and must commit it.
    ''' </summary>
    Public Function Add(ByVal objTPS As Model.TransferProductToShop, ByVal trans As SqlTransaction) As Double
        ' DoEvents lets the form repaint while this loop runs.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        ' The bar's maximum is the item count. Value rises once per item, skipped ones included,
        ' so it ends exactly at the count.
        Dim PB As Utility.frmProgressBar_Dynamic = Utility.ShowProgressBar_Dynamic("frmTransferProudctToShop", objTPS.ProductItems.Count, "Inserting Product in Shop")
        PB.Show()
        Try
            Dim RowCount As Double
            Dim strSql As String
            Dim ShopID As Integer = objTPS.ShopID
            'Check First whether Product already exists or not
            For Each objProductItem As Model.ProductItem In objTPS.ProductItems
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                PB.PB.Value += 1
                strSql = "Select * from tblShopProductInventory Where shop_ID=" & ShopID & " And Product_Item_ID=" & objProductItem.ProductItemID
                ' The lookup runs on the same transaction as the inserts. Nothing means the shop
                ' has no row for this item.
                Dim drProudctItemID As DataRow = New DALReports().ReturnDataRow(strSql, trans)
                'If Not ProductItemID Found then insert
                If drProudctItemID Is Nothing Then
                    strSql = "Insert Into tblShopProductInventory (shop_id,quantity,Product_Item_ID,closing_inv) Values (" & ShopID & ",0," & objProductItem.ProductItemID & ",0)"
                    SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql)
                    ' Only inserts are counted. For example, 10 items of which 4 are already
                    ' stocked return 6.
                    RowCount += 1
                    'Build Log for SQLs
                    objTPS.ActivityLog.SQLType = "INSERT"
                    objTPS.ActivityLog.TableName = "tblShopProductInventory"
                    objTPS.ActivityLog.SQL = strSql
                    DAL.UtilityDAL.BuildSQLLog(objTPS.ActivityLog, trans)
                End If
            Next
            'Save Shop Activity Log
            PB.Dispose()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            ' One activity log row referencing the shop is written per call, even when nothing was
            ' inserted.
            objTPS.ActivityLog.FormAction = "Save"
            objTPS.ActivityLog.LogRef = objTPS.ShopID
            objTPS.ActivityLog.RefType = "Shop ID"
            DAL.UtilityDAL.BuildActivityLog(objTPS.ActivityLog, trans)
            Return RowCount
        Catch ex As SqlException
            PB.Dispose()
            Throw ex
        Catch ex As Exception
            PB.Dispose()
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Counts the shop's inventory rows whose item also has a product row and a price row and
    ''' matches Condition. Condition is raw SQL appended after AND. The inner join on prices leaves
    ''' out unpriced items, and an item with several price rows is counted once per price row.
    ''' </summary>
    Public Function IsValidateForInsert(ByVal ShopID As Integer, ByVal Condition As String) As Double

        Dim trans As New SqlConnection(SQLHelper.CON_STR)
        trans.Open()
        Try
            'Check First whether Product already exists or not
            Dim strSql As String
            strSql = "SELECT tblShopProductInventory.* FROM  tblDefProducts INNER JOIN dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID  INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id WHERE dbo.tblShopProductInventory.shop_id = " & ShopID & " And " & Condition
            Dim dt As DataTable = New DALReports().GetDataTable(strSql)
            Return dt.Rows.Count
        Catch ex As Exception
            Throw ex
        Finally
            trans.Close()
        End Try
    End Function
End Class
