Imports System.Data.SqlClient
Imports System.Globalization
Imports Utility.Utility
Imports Utility
Imports Model
Imports DAL.SQLHelper

Public Class ProductShiftingDAL
    ''' <summary>
    ''' Moves the listed products from one line item to another in one transaction. It also
    ''' reassigns the size and combination of those products' items.
    ''' </summary>
    Public Function Update(ByVal SELECTEDLINEITEMS As String, ByVal SOURCE_LINEITEM As Integer, ByVal TARGET_LINEITEM As Integer) As Boolean

        Dim sqlConnection1 As New SqlConnection(CON_STR)
        sqlConnection1.Open()
        Dim sqltrans As SqlTransaction = sqlConnection1.BeginTransaction
        Dim objProdItem As New Product
        Try
            Dim strSql As String = String.Empty
            ' Normalizes the id list by parsing each comma-separated entry as a Long and joining
            ' them back, so " 12, 7 ,30" becomes "12,7,30". An empty list or any non-numeric entry
            ' throws FormatException, which rolls back before any update runs.
            SELECTEDLINEITEMS = String.Join(",", Array.ConvertAll(SELECTEDLINEITEMS.Split(","c), Function(s) Long.Parse(s.Trim(), CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)))

            ' Only products currently under SOURCE_LINEITEM move. Their category, subcategory,
            ' group, age group and packaging links are cleared.
            strSql = "update tblDefProducts Set line_item_Id=" & TARGET_LINEITEM & ",  " & _
                "Category_Id=Null, subcategory_Id=Null,  Product_group_id=Null, Age_groups_id =Null,  " & _
                "Packaging_code_id = Null Where product_id in (" & SELECTEDLINEITEMS & ") and  Line_item_id = " & SOURCE_LINEITEM & ""
            Dim NoOfRowsEffected As Integer = ExecuteNonQuery(sqltrans, CommandType.Text, strSql)
            objProdItem.ActivityLog.SQLType = "UPDATE"
            objProdItem.ActivityLog.TableName = "tblDefProducts"
            objProdItem.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objProdItem.ActivityLog, sqltrans)


            '**Sizes Shifting***************************
            strSql = "update tblProductItem set size_id=(Select Size_Id from tblDefSizes where line_item_id=" & TARGET_LINEITEM & ")  " & _
                  " where product_id in ( " & SELECTEDLINEITEMS & " )"
            ' The subquery must yield at most one size for the target line item. None sets size_id
            ' to NULL, while several raise an SQL error that rolls back all three updates. This
            ' statement filters on product id only, not on the source line item.
            NoOfRowsEffected = ExecuteNonQuery(sqltrans, CommandType.Text, strSql)
            objProdItem.ActivityLog.SQLType = "UPDATE"
            objProdItem.ActivityLog.TableName = "tblProductItem"
            objProdItem.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objProdItem.ActivityLog, sqltrans)
            '*******************************************

            '**Combinitions Shifting***************************
            strSql = "update tblProductItem set combinition_id=(Select combinition_Id from  tblDefCombinitions where line_item_id= " & TARGET_LINEITEM & ") " & _
                " where product_id in (" & SELECTEDLINEITEMS & ")"
            ' The same single-row rule as for sizes applies to combinitions, again filtered on
            ' product id only.
            NoOfRowsEffected = ExecuteNonQuery(sqltrans, CommandType.Text, strSql)
            objProdItem.ActivityLog.SQLType = "UPDATE"
            objProdItem.ActivityLog.TableName = "tblProductItem"
            objProdItem.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objProdItem.ActivityLog, sqltrans)
            '*******************************************


            objProdItem.ActivityLog.FormAction = "Update"
            objProdItem.ActivityLog.RefType = "Product Item ID"

            ' One activity log entry covers the whole shift. Each SQL log above was written with
            ' the statement current at that point, because the same ActivityLog object is reused.
            UtilityDAL.BuildActivityLog(objProdItem.ActivityLog, sqltrans)

            ' Commit follows all three updates, so the shift applies fully or not at all.
            sqltrans.Commit()

            Return True
        Catch ex As SqlException
            sqltrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqltrans.Rollback()
            Throw ex
        Finally
            sqlConnection1.Close()
        End Try
    End Function

End Class
