#Region " imports "


Imports System.Data.SqlClient
Imports System.Text

Imports Model.ProductInventoryLevelAndBlock

#End Region

Public Class ProductInventoryLevelAndBlockDAL

#Region " Check Dependancies functions (Delete, Withdraw)  "
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' functions for checking dependancies before Save, Delete, Withdraw
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function IsValidateForSave(ByVal objProductInventoryLevelAndBlock As Model.ProductInventoryLevelAndBlock) As Boolean
    End Function

    Public Function IsValidateForDelete(ByVal objProductInventoryLevelAndBlock As Model.ProductInventoryLevelAndBlock) As Boolean

    End Function

#End Region

    ''' <summary>
    ''' MakeSpreadSheet turns objDt, which has one row per shop, product, color and size, into one
    ''' row per shop, product code, product name and color, with four numeric columns per size
    ''' label. Grouping compares each source row only with the row filled most recently. objDt must
    ''' therefore have each group's rows next to each other. If a group shows up again after another
    ''' group, it gets a second result row.
    ''' </summary>
    Public Function MakeSpreadSheet(ByVal objDt As DataTable, ByVal LineItemId As Integer) As DataTable
        Dim objCol As DataColumn

        Dim objResultDt As New DataTable
        Dim objFilteredMinOptMaxQtyTbl As DataView
        Dim ColorName As String

        Try

            'contains Data of Product inventory level & block sheet =[Min, Opt, Max] for Every Combinition with sizes
            objFilteredMinOptMaxQtyTbl = Utility.Utility.GetFilterDataFromDataTable(CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ProductLevelsData.ToString), System.Data.DataTable).Copy, "[Line Item Id]=" & LineItemId, "")

            'Now making spreadsheet by adding columns shop Product code,name, Color, Sizes, Min, Opt, Max Inventory level of each compination ... etc  and Rows (Shop, Product)
            objCol = New DataColumn
            ' The four String key columns take indexes 0 to 3. The size loop further down starts
            ' at index 4, so any new key column must keep that offset in step.
            objCol.DataType = GetType(String)
            objCol.ColumnName = "Shop"
            objResultDt.Columns.Add(objCol)

            objCol = New DataColumn
            objCol.DataType = GetType(String)
            objCol.ColumnName = "Product Code"
            objResultDt.Columns.Add(objCol)

            objCol = New DataColumn
            objCol.DataType = GetType(String)
            objCol.ColumnName = "Product Name"
            objResultDt.Columns.Add(objCol)

            objCol = New DataColumn
            objCol.DataType = GetType(String)
            objCol.ColumnName = "Color"
            objResultDt.Columns.Add(objCol)
            ' Each label in the view adds four Double columns with the suffixes -Min, -Opt, -Max
            ' and -ROP. For example, the label M gives M-Min, M-Opt, M-Max and M-ROP. Column names
            ' in a DataTable must be unique, so a label that repeats in the view makes Columns.Add
            ' throw.
            For Each objIvBSheetPRow As DataRowView In objFilteredMinOptMaxQtyTbl
                objCol = New DataColumn
                objCol.DataType = GetType(Double)
                objCol.ColumnName = objIvBSheetPRow(3).ToString & "-Min"
                objResultDt.Columns.Add(objCol)

                objCol = New DataColumn
                objCol.DataType = GetType(Double)
                objCol.ColumnName = objIvBSheetPRow(3).ToString & "-Opt"
                objResultDt.Columns.Add(objCol)

                objCol = New DataColumn
                objCol.DataType = GetType(Double)
                objCol.ColumnName = objIvBSheetPRow(3).ToString & "-Max"
                objResultDt.Columns.Add(objCol)

                objCol = New DataColumn
                objCol.DataType = GetType(Double)
                objCol.ColumnName = objIvBSheetPRow(3).ToString & "-ROP"
                objResultDt.Columns.Add(objCol)
            Next

            ' Every source row is added into the result row at index 0, which is always the group
            ' currently being filled.
            For intRowCount As Integer = 0 To objDt.Rows.Count - 1 Step 1
                Dim ShopName As String = objDt.Rows(intRowCount).Item("Shop")
                Dim ProductCode As String = objDt.Rows(intRowCount).Item("Product_Code")
                Dim ProductName As String = objDt.Rows(intRowCount).Item("Item_Name")
                ColorName = objDt.Rows(intRowCount).Item("ColorName")
                Dim NewRow As DataRow
                ' The first source row always opens a result row, because there is nothing yet to
                ' compare it with.
                If intRowCount = 0 Then
                    NewRow = objResultDt.NewRow
                    NewRow(0) = objDt.Rows(intRowCount).Item("Shop")
                    NewRow(1) = objDt.Rows(intRowCount).Item("Product_Code")
                    NewRow(2) = objDt.Rows(intRowCount).Item("Item_Name")
                    NewRow(3) = objDt.Rows(intRowCount).Item("ColorName")
                    ' InsertAt with index 0 puts the newest group first, so the finished table
                    ' lists groups in the reverse of their order in objDt.
                    objResultDt.Rows.InsertAt(NewRow, 0)
                End If
                If intRowCount > 0 Then
                    ' Any one of the four key values that differs from the current row opens a new
                    ' row. For example, (ShopA, P1, Shirt, Red) followed by (ShopA, P1, Shirt,
                    ' Blue) gives two rows.
                    If Not ShopName = objResultDt.Rows(0).Item(0) Or Not ProductCode = objResultDt.Rows(0).Item(1) Or Not ProductName = objResultDt.Rows(0).Item(2) Or Not ColorName = objResultDt.Rows(0).Item(3) Then
                        NewRow = objResultDt.NewRow
                        NewRow(0) = objDt.Rows(intRowCount).Item("Shop")
                        NewRow(1) = objDt.Rows(intRowCount).Item("Product_Code")
                        NewRow(2) = objDt.Rows(intRowCount).Item("Item_Name")
                        NewRow(3) = objDt.Rows(intRowCount).Item("ColorName")
                        objResultDt.Rows.InsertAt(NewRow, 0)
                    End If
                End If

                For intColCount As Integer = 4 To objResultDt.Columns.Count - 1 Step 1
                    ' Val reads an empty or DBNull cell as 0. Setting such a cell to 0 before
                    ' adding means a size that no source row fills ends as 0, not as DBNull.
                    If Val(objResultDt.Rows(0).Item(intColCount).ToString) = 0.0 Then objResultDt.Rows(0).Item(intColCount) = 0
                    ' The source SizeName plus a suffix is matched against each column name.
                    ' Matching values are added, not replaced. For example, two rows for size M
                    ' with Min 5 and 3 leave 8 in M-Min. A SizeName with no matching column adds
                    ' nothing.
                    If objDt.Rows(intRowCount).Item("SizeName") & "-Min" = objResultDt.Columns(intColCount).ColumnName Then
                        objResultDt.Rows(0).Item(intColCount) = Val(objResultDt.Rows(0).Item(intColCount).ToString) + Val(objDt.Rows(intRowCount).Item("Min").ToString)
                    End If
                    If objDt.Rows(intRowCount).Item("SizeName") & "-Opt" = objResultDt.Columns(intColCount).ColumnName Then
                        objResultDt.Rows(0).Item(intColCount) = Val(objResultDt.Rows(0).Item(intColCount).ToString) + Val(objDt.Rows(intRowCount).Item("Opt").ToString)
                    End If
                    If objDt.Rows(intRowCount).Item("SizeName") & "-Max" = objResultDt.Columns(intColCount).ColumnName Then
                        objResultDt.Rows(0).Item(intColCount) = Val(objResultDt.Rows(0).Item(intColCount).ToString) + Val(objDt.Rows(intRowCount).Item("Max").ToString)
                    End If

                    ' The ROP columns are filled from the source ReorderPoint field.
                    If objDt.Rows(intRowCount).Item("SizeName") & "-ROP" = objResultDt.Columns(intColCount).ColumnName Then
                        objResultDt.Rows(0).Item(intColCount) = Val(objResultDt.Rows(0).Item(intColCount).ToString) + Val(objDt.Rows(intRowCount).Item("ReorderPoint").ToString)
                    End If
                Next intColCount
            Next intRowCount

            Return objResultDt

        Catch ex As Exception
            ' The exception goes to the caller. This method writes nothing, so there is nothing to
            ' undo.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Add applies each list item's Min, Opt, Max and reorder point to every product item that
    ''' matches its product, size and combination id lists, in every shop listed in ShopID. All of
    ''' this runs in one transaction. strProducts, strSizes, strCombinations and ShopID are placed
    ''' inside IN (...) lists, so each must hold comma-separated ids.
    ''' </summary>
    Public Function Add(ByVal objLists As List(Of Model.ProductInventoryLevelAndBlock)) As Boolean
        Dim objTrans As SqlTransaction
        Dim objCnn As New SqlConnection(SQLHelper.CON_STR)
        objCnn.Open()
        objTrans = objCnn.BeginTransaction
        Try
            Dim intResult As Integer
            Dim intCount As Integer = 0
            For Each objProductInvLevelNBlock As Model.ProductInventoryLevelAndBlock In objLists
                intCount += 1
                Dim strSql As String

                ' Val turns each level into a number by reading up to the first character that
                ' isn't numeric. Text that isn't numeric gives 0.
                strSql = " update tblDefProductInvLevelNBlock set min_level=" & Val(objProductInvLevelNBlock.Min) & ", opt_level=" & Val(objProductInvLevelNBlock.Opt) & ", max_level=" & Val(objProductInvLevelNBlock.Max) & ", Reorder_Point = " & Val(objProductInvLevelNBlock.Reorderpoint) & ""
                strSql &= " where  product_item_id in (select product_item_id from tblProductItem where Product_ID in(" & objProductInvLevelNBlock.strProducts & ") and Size_ID in (" & objProductInvLevelNBlock.strSizes & ") and Combinition_id in (" & objProductInvLevelNBlock.strCombinations & "))"
                strSql &= " and  shop_id in(" & objProductInvLevelNBlock.ShopID & ")"

                ' The statement runs on objTrans, so a failure in any later item or log write
                ' rolls this update back too.
                intResult = SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSql, Nothing, 0)

                objProductInvLevelNBlock.ActivityLog.SQLType = "UPDATE"
                objProductInvLevelNBlock.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
                objProductInvLevelNBlock.ActivityLog.SQL = strSql
                ' The same ActivityLog object is reused. Its SQLType, TableName and SQL are
                ' overwritten before each BuildSQLLog call, which also runs inside the
                ' transaction.
                UtilityDAL.BuildSQLLog(objProductInvLevelNBlock.ActivityLog, objTrans)

                ' This statement cross joins the shops and product items that match the lists. NOT
                ' EXISTS skips pairs that already have a level row, including the rows just
                ' updated. Together the UPDATE and this INSERT leave every matching shop and item
                ' pair holding the new levels.
                strSql = "insert into tblDefProductInvLevelNBlock (shop_id, min_level, opt_level, max_level, Reorder_Point, product_item_id) " & _
                         " select tblDefShops.shop_id," & Val(objProductInvLevelNBlock.Min) & "," & Val(objProductInvLevelNBlock.Opt) & "," & Val(objProductInvLevelNBlock.Max) & "," & Val(objProductInvLevelNBlock.Reorderpoint) & " ,tblproductitem.product_item_id" & _
                         " from tbldefshops, tblproductitem" & _
                         " where not exists (" & _
                         " select 1 from  tblDefProductInvLevelNBlock " & _
                         " where  tblDefProductInvLevelNBlock.product_item_id = tblproductitem.product_item_id" & _
                         " and  tblDefProductInvLevelNBlock.shop_id = tbldefshops.shop_id)" & _
                         " and Product_ID in(" & objProductInvLevelNBlock.strProducts & ") and Size_ID in (" & objProductInvLevelNBlock.strSizes & ") and Combinition_id in (" & objProductInvLevelNBlock.strCombinations & ") and tbldefshops.shop_id in (" & objProductInvLevelNBlock.ShopID & ") "

                intResult = SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSql, Nothing, 0)

                objProductInvLevelNBlock.ActivityLog.SQLType = "INSERT"
                objProductInvLevelNBlock.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
                objProductInvLevelNBlock.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objProductInvLevelNBlock.ActivityLog, objTrans)

                ' Activity Log will be placed after save all rows
                If intCount = objLists.Count Then
                    objProductInvLevelNBlock.ActivityLog.FormAction = "Save"
                    UtilityDAL.BuildActivityLog(objProductInvLevelNBlock.ActivityLog, objTrans)
                End If
            Next

            ' The commit runs only after every item succeeds. Either catch block rolls back the
            ' whole batch before rethrowing.
            objTrans.Commit()
            Return True

        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            ' The connection is closed here whether the batch committed or rolled back.
            objCnn.Close()
        End Try      '// Always be on finally to close connection
    End Function
    ''' <summary>
    ''' Update writes the levels of each list item onto the single row with its
    ''' product_inventory_id, quoted as a string literal. All rows go in one transaction, with a
    ''' progress bar whose maximum is the list count.
    ''' </summary>
    Public Function Update(ByVal objLists As List(Of Model.ProductInventoryLevelAndBlock)) As Boolean
        Dim objTrans As SqlTransaction
        Dim objCnn As New SqlConnection(SQLHelper.CON_STR)
        objCnn.Open()
        objTrans = objCnn.BeginTransaction
        Dim objProgressDialog As Utility.frmProgressBar_Dynamic = Nothing

        Try
            objProgressDialog = CType(Utility.Utility.ShowProgressBar_Dynamic("frmProductInventoryLevelAndBlock", objLists.Count, "Updating Modified Rows"), Utility.frmProgressBar_Dynamic)
            Dim intCount As Integer = 0
            For Each objProductInvLevelNBlock As Model.ProductInventoryLevelAndBlock In objLists
                intCount += 1
                ' DoEvents processes pending window messages, so the progress form repaints while
                ' this loop holds the UI thread.
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                ' The bar moves up by one per item, so it reaches its maximum only when the last
                ' row is sent.
                objProgressDialog.PB.Value += 1
                Dim strSql As String
                Dim intResult As Integer

                strSql = " update tblDefProductInvLevelNBlock set min_level=" & Val(objProductInvLevelNBlock.Min) & ", opt_level=" & Val(objProductInvLevelNBlock.Opt) & ", max_level=" & Val(objProductInvLevelNBlock.Max) & " , Reorder_point = " & Val(objProductInvLevelNBlock.Reorderpoint) & ""
                strSql &= " where  product_inventory_id = '" & objProductInvLevelNBlock.ProductInventoryId & "'"

                intResult = SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSql, Nothing, 0)

                objProductInvLevelNBlock.ActivityLog.SQLType = "Update"
                objProductInvLevelNBlock.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
                objProductInvLevelNBlock.ActivityLog.SQL = strSql
                ' Each update is written to the SQL log inside the same transaction. No activity
                ' log entry is written by this method.
                UtilityDAL.BuildSQLLog(objProductInvLevelNBlock.ActivityLog, objTrans)

            Next
            ' The commit runs before the progress form is closed, so the form stays visible until
            ' every row is saved.
            objTrans.Commit()

            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            objProgressDialog.Dispose()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

            Return True
        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            ' On the failure paths this is what closes the progress form, after the transaction
            ' has been rolled back.
            If objProgressDialog IsNot Nothing Then objProgressDialog.Dispose()
            objCnn.Close()
        End Try      '// Always be on finally to close connection
    End Function

    Public Function Deleted(ByVal objProductInventoryLevelAndBlock As Model.ProductInventoryLevelAndBlock) As Boolean
    End Function

    ''' <summary>
    ''' GetRecords runs the given SQL text and returns the result as a table named GetRecords. Fill
    ''' opens the closed connection and closes it again. The 500-second timeout allows long-running
    ''' queries.
    ''' </summary>
    Function GetRecords(ByVal Sql As String) As DataTable
        Dim sda As SqlDataAdapter
        Try
            Dim buffer As New Text.StringBuilder
            Dim objCnn As New SqlConnection(SQLHelper.CON_STR)
            Dim objCmd As New SqlCommand
            objCmd.CommandType = CommandType.Text
            objCmd.CommandText = Sql
            objCmd.Connection = objCnn
            objCmd.CommandTimeout = 500
            sda = New SqlDataAdapter(objCmd)
            Dim dt As New DataTable("GetRecords")
            sda.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            sda = Nothing
        End Try
    End Function
End Class
