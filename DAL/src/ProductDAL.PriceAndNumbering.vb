' Prices, numbers and deletes product data in SQL Server through SQLHelper and inline SQL. The
' writing methods (DeleteAssembly, ModifyPrice, DeleteDefaultValues) each open their own
' connection and transaction. Every statement they run is recorded through UtilityDAL.BuildSQLLog
' inside that transaction, so data and logs are committed or rolled back together. ModifyPrice
' keeps a price history per product item: one open row (end_date NULL) is the current price, and
' closed rows hold earlier periods. GetNextProductNo and GetNextProductNoByLineItemID build the
' next product code from a template code plus a zero-padded running number.
Imports Model
Imports System.Data.SqlClient
Imports Utility

Partial Public Class ProductDAL

    ''' <summary>
    ''' Builds a one-column DataTable of product ids, with one row per list entry whose
    ''' Product.ProductID is nonzero.
    ''' </summary>
    Private Function Make_DataTable_FromList(ByVal lst As List(Of ProductAssembly)) As DataTable
        Dim dc As DataColumn
        Dim dt As New DataTable

        dc = New DataColumn("Product_Item_ID", GetType(System.Int32))
        dt.Columns.Add(dc)
        Dim i As Integer = 0
        For Each objProductAssembly As Model.ProductAssembly In lst
            Dim objRow As DataRow
            objRow = dt.NewRow
            ' A row made by NewRow but not added is simply dropped, so zero ids never reach the
            ' table.
            If objProductAssembly.Product.ProductID <> 0 Then
                objRow.Item(0) = objProductAssembly.Product.ProductID
                dt.Rows.Add(objRow)
            End If
        Next
        Return dt
    End Function
    ''' <summary>
    ''' Removes every assembly row that has this ProductIDAssembly. The SQL log and the activity log
    ''' are written in the same transaction, and the method returns True only after the commit.
    ''' </summary>
    Public Function DeleteAssembly(ByVal objProductAssembly As ProductAssembly) As Boolean
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tran As SqlTransaction = con.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM tblDefProductAssembly " & _
                    " WHERE Product_Item_ID_Assembly=" & objProductAssembly.ProductIDAssembly
            Dim affectedRows As Integer = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)

            ' A fresh ActivityLog replaces whatever the caller attached, so no earlier log fields
            ' leak into this entry.
            objProductAssembly.ActivityLog = New ActivityLog
            objProductAssembly.ActivityLog.SQLType = "DELETE"
            objProductAssembly.ActivityLog.TableName = "tblDefProductAssembly"
            objProductAssembly.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductAssembly.ActivityLog, tran)

            'building activity log
            objProductAssembly.ActivityLog.FormAction = "Delete"
            UtilityDAL.BuildActivityLog(objProductAssembly.ActivityLog, tran)
            ' The commit comes after both log writes, so a failed log write rolls back the delete
            ' as well.
            tran.Commit()
            Return True
        Catch sqlex As SqlClient.SqlException
            tran.Rollback()
            Throw sqlex

        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Applies objProductPrice.Action ("Save", "Update" or "Delete") to each ProductItem. All items
    ''' share one transaction, so a failure on any item also undoes the changes already made for
    ''' earlier items.
    ''' </summary>
    Public Function ModifyPrice(ByVal objProductPrice As ProductPrice) As Boolean
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tran As SqlTransaction = con.BeginTransaction
        Dim intNewPriceID As Integer
        intNewPriceID = 0
        Try
            Dim strSQL As String
            Dim rslt As Object
            ' The same ActivityLog object is reused for every step and every item. Its fields are
            ' overwritten before each BuildSQLLog call, so each log entry reflects only the
            ' statement just run.
            For Each objProductItem As ProductItem In objProductPrice.ProductItems
                strSQL = "SELECT product_item_id FROM tblProductItem " & _
                                " WHERE size_id = " & objProductItem.SizeID & " AND combinition_id = " & objProductItem.CombinitionID & " AND product_id = " & objProductPrice.ProductID

                ' Resolves the item id from size, combination and product. Val turns the scalar
                ' into a number, and the ProductItemID > 0 test further down relies on a not-found
                ' item ending up as 0.
                objProductItem.ProductItemID = Val(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing))
                ' Looks up the item's open price row, the one with no end_date, which is the
                ' current price.
                strSQL = " SELECT product_Price_Id FROM tblDefProductPrice " & _
                                " WHERE product_item_id =  " & objProductItem.ProductItemID & _
                                " AND end_date IS NULL"
                rslt = SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing)

                ' An open price exists, so the Action decides how it changes. With no open price,
                ' only a first insert is possible (see the Else branch).
                If Not rslt Is Nothing Then
                    If objProductPrice.Action = "Save" Then
                        intNewPriceID = rslt
                        ' Save closes the current price the day before the new one starts. For
                        ' example, a StartDate of day N gives the old row an end_date of day N-1,
                        ' so periods never overlap.
                        strSQL = "UPDATE tblDefProductPrice SET " & _
                               " end_date = CONVERT(DATETIME, '" & Format(objProductPrice.StartDate.AddDays(-1), "dd-MMM-yyyy hh:m tt") & "', 108) WHERE end_date IS NULL " & _
                               " AND product_item_id = " & objProductItem.ProductItemID


                        Dim affectedRows As Integer = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)
                        'adding log
                        objProductPrice.ActivityLog.SQLType = "UPDATE"
                        objProductPrice.ActivityLog.TableName = "TblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)

                        strSQL = "INSERT INTO tblDefProductPrice (Product_item_ID, Product_Price, Start_Date, readonly) " & _
                             " VALUES(" & objProductItem.ProductItemID & ", " & Convert.ToString(objProductPrice.ProductPrice, System.Globalization.CultureInfo.InvariantCulture) & ", CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108), '" & objProductPrice.IsReadonly & "')" & _
                             " SELECT SCOPE_IDENTITY()"
                        ' The trailing SELECT SCOPE_IDENTITY() makes the insert return the new
                        ' product_price_id in the same batch.
                        intNewPriceID = SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing)
                        strSQL = "INSERT INTO tblDefProductPrice (product_price_id,Product_item_ID, Product_Price, Start_Date, readonly) " & _
                   " VALUES(" & intNewPriceID & "," & objProductItem.ProductItemID & ", " & objProductPrice.ProductPrice & ", CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108), '" & objProductPrice.IsReadonly & "') "
                        'adding log
                        objProductPrice.ActivityLog.SQLType = "INSERT"
                        objProductPrice.ActivityLog.TableName = "TblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)

                        ' Each new price id gets a matching tblConflictPrevention row. The Delete
                        ' branch removes these rows by price id again.
                        strSQL = "INSERT INTO tblConflictPrevention (product_price_id) VALUES (" & intNewPriceID & ")"
                        Dim intSelectedLineItem As Integer = SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing)

                        'building activity log
                        objProductPrice.ActivityLog.FormAction = "Save"
                        ' LogRef takes ProductPriceID from the caller's object, not the id that
                        ' was just generated.
                        objProductPrice.ActivityLog.LogRef = objProductPrice.ProductPriceID
                        objProductPrice.ActivityLog.RefType = "Product Price ID"
                        UtilityDAL.BuildActivityLog(objProductPrice.ActivityLog, tran)

                    ElseIf objProductPrice.Action = "Update" Then
                        intNewPriceID = rslt
                        ' Update first re-dates the most recent closed row (highest id with an
                        ' end_date) to end the day before the new start. This keeps the previous
                        ' period adjacent to the edited one.
                        strSQL = "UPDATE tblDefProductPrice SET " & _
                               " end_date = CONVERT(DATETIME, '" & Format(objProductPrice.StartDate.AddDays(-1), "dd-MMM-yyyy hh:mm tt") & "', 108) WHERE product_price_id = " & _
                               "(SELECT MAX(product_price_id) FROM tblDefProductPrice " & _
                               " WHERE product_item_id = " & objProductItem.ProductItemID & " AND end_date IS NOT NULL) "

                        Dim affectedRows As Integer = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)

                        'adding log
                        objProductPrice.ActivityLog.SQLType = "UPDATE"
                        objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)

                        ' Then the open row found earlier (intNewPriceID = rslt) is edited in
                        ' place. No new history row is created.
                        strSQL = "UPDATE tblDefProductPrice SET " & _
                                 " product_price = " & Convert.ToString(objProductPrice.ProductPrice, System.Globalization.CultureInfo.InvariantCulture) & ", " & _
                                 " start_date = CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108) WHERE product_price_id = " & intNewPriceID & " AND end_date IS NULL"

                        Dim affectedRows2 As Integer = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)
                        'adding log
                        objProductPrice.ActivityLog.SQLType = "UPDATE"
                        objProductPrice.ActivityLog.TableName = "TblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = strSQL

                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)

                        'building activity log
                        objProductPrice.ActivityLog.FormAction = "Update"
                        objProductPrice.ActivityLog.LogRef = objProductPrice.ProductPriceID
                        objProductPrice.ActivityLog.RefType = "Product Price ID"
                        UtilityDAL.BuildActivityLog(objProductPrice.ActivityLog, tran)
                    ElseIf objProductPrice.Action = "Delete" Then
                        ' Delete clears the item's inventory-level/block rows and blocked-product
                        ' rows before touching its prices.
                        strSQL = "Delete from tblDefProductInvLevelNBlock" & _
                               " where product_item_id in (" & objProductItem.ProductItemID & ")"
                        SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing)
                        'adding log
                        objProductPrice.ActivityLog.SQLType = "DELETE"
                        objProductPrice.ActivityLog.TableName = "tblDefProductInvLevelNBlock"
                        objProductPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)

                        strSQL = "Delete from tblProductsBlocked" & _
                                " where product_item_id in (" & objProductItem.ProductItemID & ")"
                        SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing)

                        'adding log
                        objProductPrice.ActivityLog.SQLType = "DELETE"
                        objProductPrice.ActivityLog.TableName = "tblProductsBlocked"
                        objProductPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)

                        ' This must run before the price rows are deleted, because its subquery
                        ' finds the price ids in tblDefProductPrice. Deleting prices first would
                        ' leave the open row's conflict-prevention entry unmatched.
                        strSQL = "DELETE FROM tblConflictPrevention WHERE (product_price_id IN (SELECT product_price_id From tblDefProductPrice WHERE " & _
      "(product_item_id IN (" & objProductItem.ProductItemID & "))))"
                        SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)

                        ' Only the open price row is removed, and the closed history rows stay.
                        strSQL = "delete from tblDefProductPrice " & _
                                      " where product_item_id = " & objProductItem.ProductItemID & "  AND end_date is NULL"
                        SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)
                        'adding log
                        objProductPrice.ActivityLog.SQLType = "DELETE"
                        objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = strSQL

                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)
                        ' Reopens the highest remaining price id by clearing its end_date, so the
                        ' previous price becomes current again. If no rows remain, the subquery
                        ' yields NULL and nothing is updated.
                        strSQL = "UPDATE tblDefProductPrice SET " & _
                               " end_date = NULL  WHERE product_price_id = " & _
                               "(SELECT MAX(product_price_id) FROM tblDefProductPrice " & _
                               " WHERE product_item_id = " & objProductItem.ProductItemID & ")"
                        SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)
                        'adding log
                        objProductPrice.ActivityLog.SQLType = "Update"
                        objProductPrice.ActivityLog.TableName = "tblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)

                        'building activity log
                        objProductPrice.ActivityLog.FormAction = "Delete"
                        objProductPrice.ActivityLog.LogRef = objProductPrice.ProductPriceID
                        objProductPrice.ActivityLog.RefType = "Product Price ID"
                        UtilityDAL.BuildActivityLog(objProductPrice.ActivityLog, tran)
                    End If
                Else
                    ' There is no open price. A first price row is inserted only when the item
                    ' lookup found a real item id.
                    If objProductItem.ProductItemID > 0 Then
                        strSQL = "INSERT INTO tblDefProductPrice (Product_item_ID, Product_Price, Start_Date, readonly) " & _
                                 " VALUES(" & objProductItem.ProductItemID & ", " & Convert.ToString(objProductPrice.ProductPrice, System.Globalization.CultureInfo.InvariantCulture) & ", CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108), '" & objProductPrice.IsReadonly & "')" & _
                                 " SELECT SCOPE_IDENTITY()"
                        intNewPriceID = SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing)

                        strSQL = "INSERT INTO tblDefProductPrice (Product_Price_id,Product_item_ID, Product_Price, Start_Date, readonly) " & _
                                 " VALUES(" & intNewPriceID & "," & objProductItem.ProductItemID & ", " & objProductPrice.ProductPrice & ", CONVERT(DATETIME, '" & Format(objProductPrice.StartDate, "dd-MMM-yyyy hh:m tt") & "', 108), '" & objProductPrice.IsReadonly & "')"


                        'adding log
                        objProductPrice.ActivityLog.SQLType = "INSERT"
                        objProductPrice.ActivityLog.TableName = "TblDefProductPrice"
                        objProductPrice.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)

                        'adding conflictprevetion
                        strSQL = "INSERT INTO tblConflictPrevention (product_price_id) VALUES (" & intNewPriceID & ") "
                        Dim intSelectedLineItem As Integer = SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing)

                        'building activity log
                        objProductPrice.ActivityLog.FormAction = "Save"
                        objProductPrice.ActivityLog.LogRef = objProductPrice.ProductPriceID
                        objProductPrice.ActivityLog.RefType = "Product Price ID"
                        UtilityDAL.BuildActivityLog(objProductPrice.ActivityLog, tran)

                    End If
                End If
            Next
            ' The commit happens once, after every item has been processed.
            tran.Commit()
            Return True
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns the next product code for a template: the template code, then zeros, then the next
    ''' running number. Throws "Template Range Expired" when template code and number together
    ''' exceed the configured length.
    ''' </summary>
    Public Function GetNextProductNo(ByVal strTemplateCode As String) As String

        Try

            ' Takes the numeric suffix after the template code from products whose code starts
            ' with that template and has exactly variable_product_code_length characters, then
            ' adds 1 to the highest (1 if none). The fixed length means every suffix is equally
            ' long, so the string MAX matches the numeric maximum. For example, "AB0041" and
            ' "AB0042" give 43.
            Dim strSQL As String = "SELECT (isNull(Max(RIGHT(product_code, len(product_code)- len(field_code))), 0) +1) NextNo " & _
                                    "FROM tblDefProducts " & _
                                    "   INNER JOIN tbldefTemplate ON " & _
                                    "   tbldefTemplate.field_code = LEFT(product_code, LEN(field_code)) " & _
                                    "   and field_code = @TemplateCode " & _
                                    " WHERE len(product_code) = " & Utility.Utility.GetSystemConfigurationValue("variable_product_code_length") & _
                                    "   and ISNUMERIC(RIGHT(product_code, LEN(product_code)- LEN(field_code))) = 1"
            Dim strProductNoNext As String = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@TemplateCode", strTemplateCode)})

            strSQL = "SELECT IsAssortmentEnabled FROM tblDefLineItems " & _
                                 "LEFT OUTER JOIN tblDefTemplate ON tblDefLineItems.line_item_id = tblDefTemplate.line_item_id " & _
                                 " WHERE tblDefTemplate.field_code = @TemplateCode"
            ' The template's line item assortment flag decides which configured code length is
            ' used below.
            Dim blnLineItemAssortment As Boolean = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@TemplateCode", strTemplateCode)})


            ' Assortment line items use product_code_length. Otherwise the variable_length_code
            ' setting chooses between variable_product_code_length and product_code_length.
            If blnLineItemAssortment Then
                Dim intCodeLength As Integer = Utility.Utility.GetSystemConfigurationValue("product_code_length")


                ' Zeros fill the gap. With length 6, template "AB" and next number "43", 6 - (2 +
                ' 2) = 2 zeros gives "AB0043".
                Dim intNewLength As Integer = intCodeLength - (strTemplateCode.Length + strProductNoNext.Length)

                ' A negative gap means the number no longer fits after the template code.
                If intNewLength < 0 Then
                    Throw New Exception("Template Range Expired")
                End If
                Dim strZero As String = New String("0", intCodeLength - (strTemplateCode.Length + strProductNoNext.Length))
                Return strTemplateCode & strZero & strProductNoNext
            ElseIf Utility.Utility.GetSystemConfigurationValue("variable_length_code") Then
                Dim intCodeLength As Integer = Utility.Utility.GetSystemConfigurationValue("variable_product_code_length")
                Dim strZero As String = ""
                Dim intNewLength As Integer = intCodeLength - (strTemplateCode.Length + strProductNoNext.Length)

                If intNewLength < 0 Then
                    Throw New Exception("Template Range Expired")
                End If
                strZero = New String("0", intCodeLength - (strTemplateCode.Length + strProductNoNext.Length))

                Return strTemplateCode & strZero & strProductNoNext
            Else

                Dim intCodeLength As Integer = Utility.Utility.GetSystemConfigurationValue("product_code_length")

                Dim intNewLength As Integer = intCodeLength - (strTemplateCode.Length + strProductNoNext.Length)

                If intNewLength < 0 Then
                    Throw New Exception("Template Range Expired")
                End If
                Dim strZero As String = New String("0", intCodeLength - (strTemplateCode.Length + strProductNoNext.Length))
                Return strTemplateCode & strZero & strProductNoNext
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Same numbering as GetNextProductNo, but the template code is looked up from the line item
    ''' id.
    ''' </summary>
    Public Function GetNextProductNoByLineItemID(ByVal intLineItemID As Integer) As String
        Try
            ' Reads the line item's template code, which is used both as the prefix and to find
            ' the assortment flag.
            Dim strSQL As String = "SELECT field_code FROM tblDefTemplate WHERE line_item_id = " & intLineItemID
            Dim strTemplateCode As String = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)


            ' Same suffix maximum as GetNextProductNo, except that the template is matched by
            ' line_item_id instead of by field code.
            strSQL = "SELECT (isNull(Max(RIGHT(product_code, len(product_code)- len(field_code))), 0) +1) NextNo " & _
                                   "FROM tblDefProducts " & _
                                   "   INNER JOIN tbldefTemplate ON " & _
                                   "   tbldefTemplate.field_code = LEFT(product_code, LEN(field_code)) " & _
                                   "   and ISNUMERIC(RIGHT(product_code, LEN(product_code)- LEN(field_code))) = 1 AND tbldefTemplate.line_item_id = " & intLineItemID & " and len(product_code) = " & Utility.Utility.GetSystemConfigurationValue("variable_product_code_length") & ""
            Dim strProductNoNext As String = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

            strSQL = "SELECT IsAssortmentEnabled FROM tblDefLineItems " & _
                                 "LEFT OUTER JOIN tblDefTemplate ON tblDefLineItems.line_item_id = tblDefTemplate.line_item_id " & _
                                 " WHERE tblDefTemplate.field_code = @TemplateCode"
            ' A missing template code is sent as DBNull.Value, because a parameter value of
            ' Nothing would not be treated as SQL NULL.
            Dim blnLineItemAssortment As Boolean = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@TemplateCode", If(strTemplateCode, CObj(DBNull.Value)))})

            ' The length is chosen by the same rules as in GetNextProductNo.
            Dim intCodeLength As Integer
            If blnLineItemAssortment Then
                intCodeLength = Utility.Utility.GetSystemConfigurationValue("product_code_length")
            ElseIf Utility.Utility.GetSystemConfigurationValue("variable_length_code") Then
                intCodeLength = Utility.Utility.GetSystemConfigurationValue("variable_product_code_length")
            Else
                intCodeLength = Utility.Utility.GetSystemConfigurationValue("product_code_length")
            End If

            ' There is no range check here. If the template code and number exceed intCodeLength,
            ' the negative count makes the String constructor throw instead of raising "Template
            ' Range Expired".
            Dim strZero As String = New String("0", intCodeLength - (strTemplateCode.Length + strProductNoNext.Length))
            Return strTemplateCode & strZero & strProductNoNext

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the current (open) price of the product's item. The = subquery expects exactly one
    ''' item row per product, and SQL Server raises an error if it returns more.
    ''' </summary>
    Public Function GetProductPrice(ByVal intProductId As Integer) As Double
        Dim strSQL As String

        Try
            strSQL = "SELECT product_price FROM tblDefProductPrice " & _
                    "WHERE product_item_id = " & _
                    "      (SELECT product_item_id FROM tblProductItem " & _
                    "       WHERE product_id = " & intProductId & ") and end_date is Null "

            ' With no open price the scalar is Nothing, and converting Nothing to Double gives 0.
            Dim dblPrice As Double = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

            Return dblPrice
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the start date of the product's current open price, looked up the same way as
    ''' GetProductPrice.
    ''' </summary>
    Public Function GetPriceStartDate(ByVal intProductId As Integer) As Date
        Dim strSQL As String

        Try
            strSQL = "SELECT start_date FROM tblDefProductPrice " & _
                    "WHERE product_item_id = " & _
                    "      (SELECT product_item_id FROM tblProductItem " & _
                    "       WHERE product_id = " & intProductId & ") AND end_date IS NULL"

            ' When no row is found, Nothing converts to Date's default value rather than raising
            ' an error.
            Dim mstartdate As Date = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

            Return mstartdate
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes a line item's default values in its own transaction and logs the SQL. Returns True
    ''' only if at least one row was removed.
    ''' </summary>
    Public Function DeleteDefaultValues(ByVal intLineItemId As Integer) As Boolean
        Dim con As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tran As SqlTransaction = con.BeginTransaction
        Dim objProductPrice As New ProductPrice

        Try
            Dim strSQL As String
            strSQL = "DELETE FROM tblDefProductsDefaultValues " & _
                     "WHERE line_item_id = " & intLineItemId

            Dim affectedRows As Integer = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)

            'adding log
            objProductPrice.ActivityLog.SQLType = "DELETE"
            objProductPrice.ActivityLog.TableName = "tblDefProductsDefaultValues"
            objProductPrice.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductPrice.ActivityLog, tran)


            ' The transaction is committed even when nothing matched. The False result only
            ' reports that no rows existed.
            tran.Commit()
            If affectedRows > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            tran.Rollback()
            ' Any failure is rolled back and replaced by a generic message, so callers cannot see
            ' the underlying exception.
            Throw New Exception("Default values could not be deleted")
        Finally
            con.Close()
        End Try

    End Function
    ''' <summary>
    ''' Returns all templates with display-friendly column names, ordered by sort order and then by
    ''' template code.
    ''' </summary>
    Public Function GetProductTemplates(Optional ByVal Condition As String = "") As DataTable
        Dim adpt As SqlDataAdapter
        Try

            Dim strSql As String = "SELECT " & _
                "    Template_id AS [Template ID], line_item_id AS [Line Item ID], field_code AS [Template Code], field_name AS [Template Name], sort_order AS [Sort Order] " & _
                " FROM         TblDefTemplate  ORDER BY [Sort Order], [Template Code]"
            adpt = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim dt As New DataTable
            adpt.Fill(dt)
            Return dt

        Catch sqlex As SqlException

            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            adpt = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Returns the product's Cost_type as an integer.
    ''' </summary>
    Public Shared Function GetProductCostingMethod(ByVal product_id As Integer) As Integer
        Try
            Dim strSQL As String = "SELECT     Cost_type " & _
                                    " FROM         tblDefProducts " & _
                                    " WHERE     (Product_ID = " & product_id & ") " & _
                                    " "
            ' Concatenating with "" turns a missing row or a NULL value into an empty string, and
            ' Val("") gives 0.
            Return Val("" & SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns the product's Average_Cost, converted in the same way, so a missing product or NULL
    ''' value yields 0.
    ''' </summary>
    Public Shared Function GetProductCostPercentage(ByVal product_id As Integer) As Double
        Try
            Dim strSQL As String = "SELECT     Average_Cost " & _
                                    " FROM         tblDefProducts " & _
                                    " WHERE     (Product_ID = " & product_id & ") " & _
                                    " "
            Return Val("" & SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing))

        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
