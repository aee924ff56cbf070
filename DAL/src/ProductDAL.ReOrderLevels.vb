' Reads and writes per-shop reorder levels (minimum, optimum and maximum stock) for product items,
' and runs single-value lookups for prices, template codes and average cost. ModifyReOrderLevel
' first resolves the product item id from product, size and combination, then saves, updates or
' deletes the level row and writes an activity log entry, all on the caller's transaction.
' CalculatePrice also uses that transaction. The other lookups open their own connection from
' SQLHelper.CON_STR, so they do not see uncommitted work in a caller's transaction.
Imports System.Data.SqlClient
Imports Model
Imports Utility

Partial Public Class ProductDAL


    ''' <summary>
    ''' Reads the price row still in force, the one with no end_date, and reduces it by the margin
    ''' percentage.
    ''' </summary>
    Public Function CalculatePrice(ByVal trans As SqlTransaction, ByVal dblProfitMargin As Double, ByVal intProductItemId As Integer) As Double
        Try
            Dim strSQL2 As String

            strSQL2 = "SELECT product_price FROM tblDefProductPrice " & _
                " WHERE product_item_id = " & intProductItemId & _
                " AND end_date IS NULL"

            ' Get current price and calculate new price
            Dim dblPrice As Double
            dblPrice = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL2, Nothing)

            ' For example, a price of 200 with a margin of 25 gives 200 * 75 / 100 = 150. A margin
            ' of 0 leaves the price unchanged.
            dblPrice *= (100 - dblProfitMargin) / 100

            Return dblPrice

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs the action named by strAction ("Save", "Update" or "Delete") and then logs the executed
    ''' statement through UtilityDAL.BuildSQLLog, both on the same transaction.
    ''' </summary>
    Public Function ModifyReOrderLevel(ByVal trans As SqlTransaction, ByVal objReOrderLevel As Model.ProductInventoryLevelAndBlock, ByVal strAction As String) As Boolean
        Try
            Dim strSQL As String

            '***** Get product_item_id 
            strSQL = "SELECT product_item_id" & _
                " FROM tblProductItem " & _
                " WHERE product_id = " & CInt(objReOrderLevel.strProducts) & _
                " AND size_id = " & CInt(objReOrderLevel.strSizes) & _
                " AND combinition_id = " & CInt(objReOrderLevel.strCombinations)

            Dim intId As Integer
            ' strProducts, strSizes and strCombinations go through CInt, so each must hold an
            ' integer or the conversion throws before any write.
            intId = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)

            ' Save and Update bind these min and max parameters. Delete passes Nothing.
            Dim arrParams As SqlParameter() = {New SqlParameter("@min_level", objReOrderLevel.Min), New SqlParameter("@max_level", objReOrderLevel.Max)}

            '***** Now perform the action
            If strAction = "Save" Then
                ' Save only builds the statement here and runs it further down, so the
                ' trailing Scope_Identity can return the identity value of the row this
                ' statement inserted as ProductInventoryId.
                strSQL = "INSERT INTO tblDefProductInvLevelNBlock" & _
                    "(shop_id, min_level, opt_level, max_level, Product_Item_ID)" & _
                    "   VALUES(" & _
                    objReOrderLevel.ShopID & ", @min_level, " & _
                    objReOrderLevel.Opt & ", @max_level, " & _
                    intId & ")" & _
                    " Select Scope_Identity()"

            ElseIf strAction = "Update" Then
                ' Updates every level row for this item and shop, which is normally the single row
                ' that Save created.
                strSQL = "UPDATE tblDefProductInvLevelNBlock " & _
                    " SET min_level = @min_level, " & _
                    " opt_level = " & objReOrderLevel.Opt & ", " & _
                    " max_level = @max_level" & _
                    " WHERE Product_Item_ID = " & intId & _
                    " AND shop_id = " & objReOrderLevel.ShopID
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, arrParams, 0)

            ElseIf strAction = "Delete" Then
                strSQL = "DELETE FROM tblDefProductInvLevelNBlock " & _
                    " WHERE Product_Item_ID = " & intId & _
                    " AND shop_id = " & objReOrderLevel.ShopID
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            End If

            ' This second branch runs after the action, so the logged SQL reflects what was
            ' executed.
            If strAction = "Save" Then
                ' The batch inserts the row and returns Scope_Identity, a SQL numeric, which
                ' Convert.ToInt32 turns into the new id.
                objReOrderLevel.ProductInventoryId = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, arrParams))
                ' Rebuilds the insert with the new id and the min and max values written inline,
                ' so the log holds a complete, readable row.
                strSQL = "INSERT INTO tblDefProductInvLevelNBlock" & _
                     "(product_inventory_id,shop_id, min_level, opt_level, max_level, Product_Item_ID)" & _
                     "   VALUES(" & _
                     objReOrderLevel.ProductInventoryId & "," & objReOrderLevel.ShopID & ", " & objReOrderLevel.Min & ", " & _
                     objReOrderLevel.Opt & ", " & objReOrderLevel.Max & ", " & _
                     intId & ") "
                objReOrderLevel.ActivityLog.SQLType = "Insert"
                objReOrderLevel.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
                objReOrderLevel.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objReOrderLevel.ActivityLog, trans)
            ElseIf strAction = "Update" Then
                objReOrderLevel.ActivityLog.SQLType = "Update"
                objReOrderLevel.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
                ' Swaps the parameter names for their values, so the logged statement reads as
                ' literal SQL.
                objReOrderLevel.ActivityLog.SQL = strSQL.Replace("@min_level", objReOrderLevel.Min).Replace("@max_level", objReOrderLevel.Max)
                UtilityDAL.BuildSQLLog(objReOrderLevel.ActivityLog, trans)
            ElseIf strAction = "Delete" Then
                objReOrderLevel.ActivityLog.SQLType = "DELETE"
                objReOrderLevel.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
                objReOrderLevel.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objReOrderLevel.ActivityLog, trans)
            End If
            ' Returns True whenever nothing throws. An action name other than the three above
            ' writes nothing and still returns True.
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetReOrderLevels(ByVal intProductId As Integer) As String
        Try
            Dim strSQL As String
            Dim adp As SqlDataAdapter
            Dim dt As DataTable

            ' Matches item rows by product_id alone, with no size or combination filter.
            strSQL = "SELECT min_level, opt_level, max_level" & _
                " FROM tblDefProductInvLevelNBlock " & _
                " WHERE product_item_id = " & _
                "(SELECT product_item_id" & _
                " FROM tblProductItem " & _
                " WHERE product_id = " & intProductId & ")"

            ' The adapter opens and closes its own connection around Fill.
            adp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dt = New DataTable
            adp.Fill(dt)

            ' Returns "min,opt,max" taken from the first row, for example "5,10,20". When no row
            ' exists, the result is "0,0,0".
            If dt.Rows.Count = 0 Then
                Return "0,0,0"
            Else
                Return dt.Rows(0).Item("min_level") & "," & _
                    dt.Rows(0).Item("opt_level") & "," & _
                    dt.Rows(0).Item("max_level")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counts the template rows for a line item, using its own connection.
    ''' </summary>
    Public Function GetProductCodeTemplateCount(ByVal intLineItemId As Integer) As Integer
        Try
            Dim strSQL As String
            strSQL = "SELECT COUNT(*)" & _
                " FROM TblDefTemplate " & _
                " WHERE line_item_id = " & intLineItemId

            Dim intCount As Integer
            intCount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Return intCount

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetProductCodeTemplateCode(ByVal intLineItemId As Integer) As String
        Try
            Dim strSQL As String
            strSQL = "SELECT Field_Code" & _
                " FROM TblDefTemplate " & _
                " WHERE line_item_id = " & intLineItemId

            Dim strCode As String
            ' Prefixing an empty string makes the scalar result come back as a String.
            strCode = "" & SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Return strCode

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the average cost price of one item row of the product.
    ''' </summary>
    Public Function GetAverageCost(ByVal product_id As Integer) As Double
        Try
            Dim dblAverageCost As Double
            Dim sSQLstring1 As String

            ' Without an ORDER BY, TOP 1 picks whichever item row the server returns first when a
            ' product has several. ISNULL turns a missing cost into 0.
            sSQLstring1 = "SELECT top 1    isnull(tblProductItem.Avg_Cost_Price,0)" & _
                        " FROM tblProductItem  " & _
                        " WHERE     (Product_ID = " & product_id & ") "

            dblAverageCost = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sSQLstring1, Nothing)
            Return dblAverageCost

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
