Imports System.Data.SqlClient
Imports Model
Imports Utility
''' <summary>
''' Data access for tblDefProductGroups. Save and delete checks return True or throw; they never
''' return False. Add, Update and Deleted each open their own connection and transaction, so the
''' data change and both log entries commit or roll back together.
''' </summary>
Public Class ProductGroupDAL
    ''' <summary>
    ''' Runs the name check first and the code check second, so a group that duplicates both is
    ''' reported only with gstrMsgDuplicateName. Both checks are limited to the same LineItemID and
    ''' skip the row with the group's own ID, so re-saving an existing group unchanged does not
    ''' count as a duplicate. Quotes are doubled before the values are embedded, e.g. Kid's becomes
    ''' N'Kid''s'.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objProductGroup As Model.ProductGroup) As Boolean
        Try

            'Check duplicate Product Group Name
            Dim strSQL As String = "SELECT     product_group_id AS [Product Group ID], line_item_id AS [Line Item ID], field_name AS [Product Group Name], field_code AS [Product Group Code], sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                                   " FROM         tblDefProductGroups  " & _
                                   " WHERE field_name = N'" & objProductGroup.ProductGroupName.Replace("'", "''") & "' AND product_group_id <> '" & CStr(objProductGroup.ProductGroupID) & "' AND line_item_id = " & objProductGroup.LineItemID
            Using reader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If reader.HasRows Then
                    ' Throwing inside the Using block still disposes the reader. The message
                    ' carries the validation failure to the caller.
                    Throw New Exception(gstrMsgDuplicateName)
                End If

                'Check duplicate Product Group Code
                strSQL = "SELECT     product_group_id AS [Product Group ID], line_item_id AS [Line Item ID], field_name AS [Product Group Name], field_code AS [Product Group Code], sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                                       " FROM         tblDefProductGroups  " & _
                                       " WHERE field_Code = N'" & objProductGroup.ProductGroupCode.Replace("'", "''") & "' AND product_group_id <> '" & CStr(objProductGroup.ProductGroupID) & "' AND line_item_id = " & objProductGroup.LineItemID
                Using readerCode As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                    If readerCode.HasRows Then
                        Throw New Exception(gstrMsgDuplicateCode)
                    End If
                End Using

                ' Reached only when neither query returned a row.
                Return True
            End Using
        Catch ex As Exception
            Throw ex
        End Try


    End Function
    ''' <summary>
    ''' Rejects the delete if any row in tblDefProducts references the group. The thrown message has
    ''' the table name appended so the user can see which dependency blocked it. Deleted does not
    ''' repeat this check itself.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objProductGroup As Model.ProductGroup) As Boolean
        Try
            Dim strSQL As String

            'Check if Product Group exist in tblDefProducts table. If exist then not allow to delete
            strSQL = "SELECT     Product_group_id  " & _
                     " FROM         tblDefProducts  " & _
                     " WHERE  product_group_id = '" & CStr(objProductGroup.ProductGroupID) & "'"
            Using reader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If reader.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblDefProducts)")
                End If
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts the group, reads back its new identity, then writes the SQL log and the activity log
    ''' on the same transaction. A failure at any step rolls back the insert as well, so a group is
    ''' never left without its log entries. Name, code and comments are trimmed here but not in
    ''' IsValidateForSave. A Nothing value in any of them makes Trim throw, which the general
    ''' handler rolls back and rethrows.
    ''' </summary>
    Public Function Add(ByVal objProductGroup As Model.ProductGroup) As Boolean
        Dim ConMain As New SqlConnection(SQLHelper.CON_STR)
        ConMain.Open()
        Dim Trans As SqlTransaction = ConMain.BeginTransaction
        Try
            Dim strSQL As String

            ' Example: LineItemID 3, name Gift's, code GF, SortOrder 2, empty comments, not
            ' read-only gives VALUES ( 3,N'Gift''s', N'GF', '2', N'', '') followed by Select
            ' SCOPE_IDENTITY(). The read-only flag is stored as the text ReadOnly or as an empty
            ' string, not as a bit.
            strSQL = "INSERT INTO tblDefProductGroups (line_item_id, field_name, field_code, sort_order, comments, readonly) " & _
                    "VALUES (  " & CStr(objProductGroup.LineItemID) & ",N'" & objProductGroup.ProductGroupName.Trim.Replace("'", "''") & "', N'" & objProductGroup.ProductGroupCode.Trim.Replace("'", "''") & "', '" & CStr(objProductGroup.SortOrder) & "', N'" & objProductGroup.Comments.Trim.Replace("'", "''") & "', '" & IIf(objProductGroup.IsReadOnly, "ReadOnly", "") & "') " & _
                     " Select SCOPE_IDENTITY()"
            ' The INSERT and the SCOPE_IDENTITY read run as one batch inside the transaction. The
            ' value read back becomes ProductGroupID, so it must be set before LogRef is assigned
            ' below.
            objProductGroup.ProductGroupID = Convert.ToInt32(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing))


            'insert into activity log sql table
            objProductGroup.ActivityLog.SQLType = "INSERT"
            objProductGroup.ActivityLog.TableName = "tblDefProductGroups"
            ' The exact statement text is logged. In Add this includes the trailing SCOPE_IDENTITY
            ' select.
            objProductGroup.ActivityLog.SQL = strSQL

            ' Trans is passed in so the log rows are written inside the same transaction as the
            ' insert.
            UtilityDAL.BuildSQLLog(objProductGroup.ActivityLog, Trans)

            'insert into activity log table
            objProductGroup.ActivityLog.FormAction = "Save"
            ' Uses the identity that was just read back, so this must stay after the ExecuteScaler
            ' call.
            objProductGroup.ActivityLog.LogRef = objProductGroup.ProductGroupID
            objProductGroup.ActivityLog.RefType = "Product Group ID"

            UtilityDAL.BuildActivityLog(objProductGroup.ActivityLog, Trans)
            ' Commit happens only after both log calls have succeeded.
            Trans.Commit()

            Return True
        Catch ex As SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            ' Runs after Commit or Rollback has already happened, so closing the connection never
            ' discards a pending commit.
            ConMain.Close()
        End Try
    End Function

    ''' <summary>
    ''' Follows the same transaction and logging sequence as Add. line_item_id is not in the SET
    ''' list, so a group's line item cannot change through this method. The affected-row count is
    ''' not checked, so an ID that matches no row is still logged and returns True.
    ''' </summary>
    Public Function Update(ByVal objProductGroup As Model.ProductGroup) As Boolean
        Dim ConMain As New SqlConnection(SQLHelper.CON_STR)
        ConMain.Open()
        Dim Trans As SqlTransaction = ConMain.BeginTransaction
        Try
            Dim strSQL As String

            strSQL = "UPDATE tblDefProductGroups SET " & _
                     " field_name = N'" & objProductGroup.ProductGroupName.Trim.Replace("'", "''") & "', " & _
                     " field_code = N'" & objProductGroup.ProductGroupCode.Trim.Replace("'", "''") & "', " & _
                     " sort_order = '" & CStr(objProductGroup.SortOrder) & "',  " & _
                    " comments = N'" & objProductGroup.Comments.Trim.Replace("'", "''") & "',  " & _
                     " readonly = '" & IIf(objProductGroup.IsReadOnly, "ReadOnly", "") & "' " & _
                     " WHERE product_group_id = " & objProductGroup.ProductGroupID

            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL, Nothing, 0)

            'insert into activity log sql table
            objProductGroup.ActivityLog.SQLType = "UPDATE"
            objProductGroup.ActivityLog.TableName = "tblDefProductGroups"
            objProductGroup.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(objProductGroup.ActivityLog, Trans)

            'insert into activity log table
            objProductGroup.ActivityLog.FormAction = "Update"
            objProductGroup.ActivityLog.LogRef = objProductGroup.ProductGroupID
            objProductGroup.ActivityLog.RefType = "Product Group ID"

            UtilityDAL.BuildActivityLog(objProductGroup.ActivityLog, Trans)


            Trans.Commit()
            Return True
        Catch ex As SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            ConMain.Close()
        End Try
    End Function
    ''' <summary>
    ''' Removes the row by ID and logs the exact DELETE text with the group ID as LogRef. Dependent
    ''' products are not checked here; callers rely on IsValidateForDelete for that.
    ''' </summary>
    Public Function Deleted(ByVal objProductGroup As Model.ProductGroup) As Boolean
        Dim ConMain As New SqlConnection(SQLHelper.CON_STR)
        ConMain.Open()
        Dim Trans As SqlTransaction = ConMain.BeginTransaction
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM tblDefProductGroups " & _
                     " WHERE product_group_id = " & CStr(objProductGroup.ProductGroupID)

            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL, Nothing, 0)

            'insert into activity log sql table
            objProductGroup.ActivityLog.SQLType = "DELETE"
            objProductGroup.ActivityLog.TableName = "tblDefProductGroups"
            objProductGroup.ActivityLog.SQL = strSQL

            UtilityDAL.BuildSQLLog(objProductGroup.ActivityLog, Trans)

            'insert into activity log table
            objProductGroup.ActivityLog.FormAction = "Delete"
            objProductGroup.ActivityLog.LogRef = objProductGroup.ProductGroupID
            objProductGroup.ActivityLog.RefType = "Product Group ID"

            UtilityDAL.BuildActivityLog(objProductGroup.ActivityLog, Trans)

            Trans.Commit()

            Return True
        Catch ex As SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            ConMain.Close()
        End Try
    End Function

    ''' <summary>
    ''' Loads every group with display-friendly column aliases, ordered by sort order and then name.
    ''' Fill opens and closes the adapter's connection itself, so no connection is left open.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim m_Da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT     product_group_id AS [Product Group ID], line_item_id AS [Line Item ID], field_name AS [Product Group Name], field_code AS [Product Group Code], sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                              " FROM         tblDefProductGroups  " & _
                              " ORDER BY [Sort Order], [Product Group Name]"

            m_Da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The table is named with the ProductGroups hash-table key string.
            Dim tblData As New DataTable(EnumHashTableKeyConstants.ProductGroups.ToString)
            m_Da.Fill(tblData)
            Return tblData
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            m_Da = Nothing
        End Try
    End Function


End Class
''' <summary>
''' Shared, read-only lookups of cost, supplier price, shop stock and cached SKU values. Each lookup
''' returns a single Double.
''' </summary>
Public Class ProductItemDAL
    ''' <summary>
    ''' This function reterives the average cost price of the given product item
    ''' </summary>
    ''' <param name="product_item_id"></param>
    ''' <returns>Average cost price in the form of double</returns>
    ''' <remarks></remarks>
    Public Shared Function GetProductAvgCostPrice(ByVal product_item_id As Integer) As Double
        Try
            Dim strSQL As String

            strSQL = "SELECT     Avg_Cost_Price " & _
                      " FROM         tblProductItem" & _
                      " WHERE     (Product_Item_ID = " & product_item_id & ")  "
            Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Each production_inventory_id forms its own group, and ISNULL turns missing prices into 0.
    ''' Sorting descending makes the scalar the price from the highest inventory id among Purchase
    ''' and Return rows, not the highest price. Example: id 10 priced 9 and id 12 priced 7 returns
    ''' 7.
    ''' </summary>
    Public Shared Function GetProductPriceAgainstSupplier(ByVal product_item_id As Integer) As Double
        Try
            Dim strSQL As String
            GetProductPriceAgainstSupplier = 0
            strSQL = "SELECT     MAX(ISNULL(Product_Unit_Price, 0)) AS Product_Unit_Price  " & _
                     " FROM         tblProductionInventory" & _
                     " WHERE     (Product_Item_ID = " & product_item_id & ") AND (batch_type IN ('Purchase', 'Return')) GROUP BY production_inventory_id ORDER BY production_inventory_id DESC"
            Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' This function reterives the given SKU current stock in given warehouse
    ''' </summary>
    ''' <param name="intShopID"></param>
    ''' <param name="lngSKUID"></param>
    ''' <returns>Stock in the form of double</returns>
    Public Shared Function GetCurrentSKUStock(ByVal intShopID As Integer, ByVal lngSKUID As Long) As Double
        Try
            Dim strSQL As String
            Dim sngCurrentSKUStock As Double

            strSQL = "SELECT     quantity " & _
                     " FROM tblShopProductInventory " & _
                     " WHERE     (shop_id = " & intShopID & "  AND Product_item_Id = " & lngSKUID & ")"


            sngCurrentSKUStock = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing), Double)
            Return sngCurrentSKUStock

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' This function reterives the given SKU Price from application hash table
    ''' </summary>
    ''' <param name="lngSKUID"></param>
    ''' <returns>Price in the form of double</returns>
    Public Shared Function GetSKUPrice(ByVal lngSKUID As Long) As Double
        Try
            Dim tblServices As DataTable
            Dim dvwServices As DataView
            Dim sngRetailPriceMarkUpPercent As Double

            ' The view is built over a copy, so the cached table shared by other callers is not
            ' touched.
            tblServices = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductItems.ToString), DataTable).Copy
            ' Example: lngSKUID 42 gives the filter [Product Item ID] = 42.
            dvwServices = GetFilterDataFromDataTable(tblServices, "[Product Item ID] = " & lngSKUID, "")
            tblServices = Nothing
            If dvwServices.Count > 0 Then
                ' Takes column index 13, the fourteenth column, of the first match and converts
                ' its string form to Double. An empty cell cannot convert, and the resulting
                ' exception is rethrown.
                sngRetailPriceMarkUpPercent = CType(dvwServices.Item(0).Item(13).ToString, Double)
            Else
                sngRetailPriceMarkUpPercent = 0
            End If

            Return sngRetailPriceMarkUpPercent

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
