Imports Utility
Imports System.Data.SqlClient
Imports Model


''' <summary>
''' Reads and writes product cost data, chiefly average cost prices of product items. Update
''' rewrites Avg_Cost_Price for each given item in one transaction and logs each statement through
''' UtilityDAL. It then builds a one-column table of the item IDs so GRNDAL can recalculate assembly
''' costs in that same transaction before commit. GetLineItems supplies line items, GetProducts
''' turns chosen line item IDs into products, and GenerateReport fills the cost report; these three
''' each fill a DataTable without a transaction. Add and Deleted follow the same open, transact,
''' log, then commit-or-rollback pattern as Update, but act on an Area.
''' </summary>
Public Class ChangeProductCostPriceDAL


    ''' <summary>
    ''' Returns False for any Area; the argument is never read.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objArea As Area) As Boolean


        Dim boolSuccess As Boolean = False
        Return boolSuccess

    End Function

    ''' <summary>
    ''' Returns False for any Area; the argument is never read.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objArea As Area) As Boolean
        Dim boolSuccess As Boolean = False
        Return boolSuccess
    End Function

    ''' <summary>
    ''' Runs a scalar statement in a new transaction and stores its result, converted to Int32, as
    ''' the area's CityAreaID. It then writes the SQL log and activity log in the same transaction,
    ''' so the statement and its logs commit or roll back together.
    ''' </summary>
    Public Function Add(ByVal objArea As Area) As Boolean
        Dim myConnection As New SqlConnection(SQLHelper.CON_STR)
        myConnection.Open()
        Dim myTrans As SqlTransaction = myConnection.BeginTransaction
        Try
            Dim strSQL As String = ""
            objArea.CityAreaID = Convert.ToInt32(SQLHelper.ExecuteScaler(myTrans, CommandType.Text, strSQL, Nothing))
            ' Storing Information for Activity log 
            objArea.ActivityLog.SQLType = "INSERT"
            objArea.ActivityLog.TableName = "TblDefCities"
            objArea.ActivityLog.SQL = strSQL

            ' FormAction is set only after BuildSQLLog, so only BuildActivityLog receives the
            ' "Save" action.
            UtilityDAL.BuildSQLLog(objArea.ActivityLog, myTrans)
            objArea.ActivityLog.FormAction = "Save"
            UtilityDAL.BuildActivityLog(objArea.ActivityLog, myTrans)

            myTrans.Commit()
            Return True
        Catch exp As SqlException
            ' Rollback runs before the rethrow, and the Finally block closes the connection on
            ' both the success and failure paths.
            myTrans.Rollback()
            Throw exp
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally

            myConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Saves new average cost prices for every item in the list as one unit of work: price updates,
    ''' their logs and the assembly cost recalculation all commit together or all roll back.
    ''' </summary>
    Public Function Update(ByVal lstProductItems As List(Of Model.ProductItem)) As Boolean


        Dim myConnection As New SqlConnection(SQLHelper.CON_STR)
        myConnection.Open()
        ' A single transaction spans all items, so a failure on any one item undoes the updates
        ' already made for earlier items.
        Dim myTrans As SqlTransaction = myConnection.BeginTransaction()

        Dim strSQL As String
        Try
            For Each objProductItem As Model.ProductItem In lstProductItems
                ' The statement is built from the item's values; for example, AvgCostPrice 12.5
                ' and ProductItemID 40 give "UPDATE tblProductItem SET Avg_Cost_Price = 12.5 WHERE
                ' Product_Item_ID = 40".
                strSQL = "UPDATE tblProductItem SET Avg_Cost_Price = " & objProductItem.AvgCostPrice & " WHERE Product_Item_ID = " & objProductItem.ProductItemID
                Call SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strSQL, Nothing, 0)
                objProductItem.ActivityLog.SQLType = "UPDATE"
                objProductItem.ActivityLog.TableName = "tblProductItem"
                objProductItem.ActivityLog.SQL = strSQL
                ' The SQL log is written per item inside the loop, so each item gets its own log
                ' entry carrying its own statement.
                UtilityDAL.BuildSQLLog(objProductItem.ActivityLog, myTrans)
                objProductItem.ActivityLog.FormAction = "Update"
                ' LogRef and RefType tie the activity log entry to the specific product item that
                ' was changed.
                objProductItem.ActivityLog.LogRef = objProductItem.ProductItemID
                objProductItem.ActivityLog.RefType = "Product Item ID"
                UtilityDAL.BuildActivityLog(objProductItem.ActivityLog, myTrans)
            Next

            'Automatic Update of Avg Cost if Assembly Cost Type.

            Dim objDT As DataTable = Make_DataTable_FromList(lstProductItems)
            ' The recalculation receives the same transaction, so an exception thrown there also
            ' rolls back every price update above. With an empty list the loop is skipped and an
            ' empty table is passed on before commit.
            Dim obgGRNDal As New DAL.GRNDAL
            obgGRNDal.AutoUpdate_AssemblyCost(objDT, myTrans, False)

            myTrans.Commit()
            Return True
        Catch ex As SqlException
            myTrans.Rollback()
            Throw ex
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            myConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds one Int32 column named Product_Item_ID with one row per list entry, in list order,
    ''' keeping duplicates. For example, items with IDs 40, 41 and 40 give three rows.
    ''' </summary>
    Private Function Make_DataTable_FromList(ByVal lst As List(Of Model.ProductItem)) As DataTable
        Dim objDT As New DataTable
        Dim MyCl As New DataColumn("Product_Item_ID", GetType(System.Int32))
        objDT.Columns.Add(MyCl)
        Dim objDR As DataRow
        For Each objProductItem As Model.ProductItem In lst
            objDR = objDT.NewRow

            objDR(0) = objProductItem.ProductItemID
            objDT.Rows.Add(objDR)
        Next
        Return objDT
    End Function
    ''' <summary>
    ''' Runs a delete statement keyed on the area's CityAreaID. It logs it with the DELETE type and
    ''' "Delete" action in the same transaction, using the same rollback and close handling as Add.
    ''' </summary>
    Public Function Deleted(ByVal objArea As Area) As Boolean

        Dim myConnection As New SqlConnection(SQLHelper.CON_STR)
        myConnection.Open()
        Dim myTrans As SqlTransaction = myConnection.BeginTransaction()
        Try
            Dim strSQL As String = "" & objArea.CityAreaID.ToString()

            Call SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, strSQL, Nothing, 0)
            objArea.ActivityLog.SQLType = "DELETE"
            objArea.ActivityLog.TableName = "TblDefCityAreas"
            objArea.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objArea.ActivityLog, myTrans)
            objArea.ActivityLog.FormAction = "Delete"
            UtilityDAL.BuildActivityLog(objArea.ActivityLog, myTrans)

            myTrans.Commit()
            Return True
        Catch exp As SqlException
            myTrans.Rollback()
            Throw exp
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            myConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' The result table is named after the DTProductItems key so callers can identify it by that
    ''' name.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim objAdp As SqlDataAdapter
        Try

            Dim strSQL As String = ""
            objAdp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim objDT As New DataTable(Utility.Utility.EnumHashTableKeyConstants.DTProductItems.ToString())
            objAdp.Fill(objDT)
            Return objDT
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Clearing the variable only drops the reference; Fill opens and closes its own
            ' connection when given a connection string.
            objAdp = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Picks one of four report queries: whether strSelectedProductIds is empty selects the outer
    ''' branch, and the product_code_only setting selects the inner one. Every variant returns
    ''' Product_Item_ID, Product, Name, Sizes, Color, RPrice and CPrice, with missing prices shown
    ''' as 0.
    ''' </summary>
    Public Function GenerateReport(ByVal strSelectedLineItemIds As String, ByVal strSelectedProductIds As String) As DataTable
        Dim objSQLAdp As SqlDataAdapter
        Try
            Dim objDT As New DataTable
            Dim strSQLQuery As String = ""
            ' The inner joins keep only items that have a size, a combination and a price row. The
            ' filters keep only active products whose Cost_Type is 1 or null and whose price row
            ' has no end date.
            If strSelectedProductIds = "" Then
                ' UCase makes the comparison case-insensitive, so "true" and "True" both match.
                ' Any other value takes the Else branch.
                If UCase(Utility.Utility.GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                    ' strSelectedLineItemIds is inserted as raw SQL between two WHERE conditions,
                    ' so it must be a complete fragment starting with a connective such as AND.
                    strSQLQuery = " SELECT     tblProductItem.Product_Item_ID, tblDefProducts.Product_code AS Product, tblDefProducts.item_name AS Name, tblDefSizes.field_name AS Sizes, " _
                 & " tblDefCombinitions.field_code AS Color,isnull(tblDefProductPrice.product_price,0) as RPrice, ISNULL(tblProductItem.Avg_Cost_Price, 0) AS CPrice " _
                 & " FROM tblDefProducts " _
                 & " INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID " _
                 & " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                 & " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
                 & " INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
                 & " WHERE (tblDefProducts.Cost_Type = 1 OR tblDefProducts.Cost_Type IS NULL) " & IIf(strSelectedLineItemIds.Length > 0, " " + strSelectedLineItemIds, "") & " AND (tblDefProducts.status = 1) " + " And (dbo.tblDefProductPrice.end_date IS  NULL) " _
                 & " ORDER BY Product, tblDefCombinitions.sort_order, Color DESC"

                Else
                    ' The Product column joins product number, size code and color code with
                    ' dashes; for example, "P100", "M" and "RED" give "P100-M-RED". Rows are still
                    ' sorted by Product_code rather than by this composite.
                    strSQLQuery = " SELECT     tblProductItem.Product_Item_ID, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product, " _
                  & " tblDefProducts.item_name AS Name, tblDefSizes.field_name AS Sizes, tblDefCombinitions.field_code AS Color, Isnull(tblDefProductPrice.product_price,0) as RPrice,ISNULL(tblProductItem.Avg_Cost_Price, " _
                  & " 0) AS CPrice FROM tblDefProducts " _
                  & " INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID " _
                  & " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                  & " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
                  & " INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
                  & " WHERE     (tblDefProducts.Cost_Type = 1 OR tblDefProducts.Cost_Type IS NULL) " & IIf(strSelectedLineItemIds.Length > 0, " " + strSelectedLineItemIds, "") & " AND (tblDefProducts.status = 1) " + " And (dbo.tblDefProductPrice.end_date IS NULL) " _
                  & " ORDER BY tblDefProducts.Product_code, tblDefCombinitions.sort_order, Color DESC"

                End If
                ' if no specific product have been selected to generate the report

            Else
                ' if any product or products are selected to generate the report
                If UCase(Utility.Utility.GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                    ' Same columns, joins and filters as the first branch, but the inserted
                    ' fragment comes after the status condition instead of before it.
                    strSQLQuery = " SELECT tblProductItem.Product_Item_ID, tblDefProducts.Product_code AS Product, tblDefProducts.item_name AS Name, tblDefSizes.field_name AS Sizes, " _
                 & " tblDefCombinitions.field_code AS Color,Isnull(tblDefProductPrice.product_price,0) as RPrice, ISNULL(tblProductItem.Avg_Cost_Price, 0) AS CPrice" _
                 & " FROM         tblDefProducts " _
                 & " INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID " _
                 & " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                 & " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
                 & " INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
                 & " WHERE     (tblDefProducts.Cost_Type = 1 OR tblDefProducts.Cost_Type IS NULL) AND (tblDefProducts.status = 1) " & IIf(strSelectedProductIds.Length > 0, " " + strSelectedLineItemIds, "") & "" + " And (dbo.tblDefProductPrice.end_date IS  NULL) " _
                 & " ORDER BY Product, tblDefCombinitions.sort_order, Color DESC"

                Else
                    strSQLQuery = " SELECT     tblProductItem.Product_Item_ID, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product, " _
                  & " tblDefProducts.item_name AS Name, tblDefSizes.field_name AS Sizes, tblDefCombinitions.field_code AS Color,isnull(tblDefProductPrice.product_price,0) as RPrice, ISNULL(tblProductItem.Avg_Cost_Price, " _
                  & " 0) AS CPrice FROM         tblDefProducts " _
                  & " INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID " _
                  & " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id" _
                  & " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
                  & " INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
                  & " WHERE     (tblDefProducts.Cost_Type = 1 OR tblDefProducts.Cost_Type IS NULL) AND (tblDefProducts.status = 1) " & IIf(strSelectedProductIds.Length > 0, " " + strSelectedLineItemIds, "") & "" + " And (dbo.tblDefProductPrice.end_date IS  NULL) " _
                  & " ORDER BY tblDefProducts.Product_code, tblDefCombinitions.sort_order, Color DESC"
                End If
            End If

            ' Fill opens the connection, runs the chosen query and closes the connection again.
            objSQLAdp = New SqlDataAdapter(strSQLQuery, SQLHelper.CON_STR)
            objSQLAdp.Fill(objDT)
            Return objDT
        Catch ex As Exception
            Throw ex
        Finally
            objSQLAdp = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists line items for selection, sorted by Sort_Order and then name.
    ''' </summary>
    Public Function GetLineItems() As DataTable
        Dim objSQLAdp As SqlDataAdapter
        Try
            Dim objDT As New DataTable
            ' The display text puts the code in parentheses before the name; for example, code
            ' "SH" and name "Shirts" give "(SH)   Shirts".
            Dim strSQLQuery As String = "SELECT Line_Item_ID, '(' + product_code + ')   ' + Field_Name as Field_Name " _
                                 & " FROM tblDefLineItems ORDER BY Sort_Order, Field_Name"


            objSQLAdp = New SqlDataAdapter(strSQLQuery, SQLHelper.CON_STR)
            objSQLAdp.Fill(objDT)
            Return objDT
        Catch ex As Exception
            Throw ex
        Finally
            objSQLAdp = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns active products with Cost_Type 1 under the given comma-separated line item IDs, each
    ''' with a "(number)   name" label. DISTINCT removes duplicate rows.
    ''' </summary>
    Public Function GetProducts(ByVal strLineItemIds As String) As DataTable
        Dim objSQLAdp As SqlDataAdapter
        Try
            Dim objDT As New DataTable
            Dim lstIds As New List(Of String)
            ' Each piece is trimmed and kept only if it parses as an integer, then written back
            ' from the parsed value. For example, "3, x,5" becomes "3,5", and an empty input
            ' yields one empty piece that is dropped.
            For Each strId As String In strLineItemIds.Split(","c)
                Dim intId As Integer
                If Integer.TryParse(strId.Trim(), intId) Then lstIds.Add(intId.ToString())
            Next
            ' With no valid IDs the list becomes IN (NULL), which keeps the SQL valid but matches
            ' no rows, so an empty table is returned.
            If lstIds.Count = 0 Then lstIds.Add("NULL")
            Dim strSQLQuery As String = "SELECT DISTINCT tblDefProducts.product_id ,  '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name " _
                                  & "AS Product_number " _
                                  & " FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id" _
                                  & " WHERE (tblDefProducts.status=1 AND tblDefLineItems.line_item_id IN (" & String.Join(",", lstIds) & "))  AND   (Cost_Type = 1) AND  (tblDefProducts.Status =1)   " _
                                  & "ORDER BY '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

            ' Fill opens and closes the connection itself; the adapter reference is cleared in
            ' Finally.
            objSQLAdp = New SqlDataAdapter(strSQLQuery, SQLHelper.CON_STR)
            objSQLAdp.Fill(objDT)
            Return objDT
        Catch ex As Exception
            Throw ex
        Finally
            objSQLAdp = Nothing
        End Try
    End Function

End Class
