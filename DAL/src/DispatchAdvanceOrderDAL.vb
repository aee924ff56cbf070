Imports Model, System.Data.SqlClient
Imports Utility.Utility
Imports System.Windows.Forms

''' <summary>
''' Records dispatches made against advance orders in SQL Server, keeps each advance order's status
''' in step with what has been dispatched, and builds DataTables of order balances and saved
''' dispatch lines for a grid. Each public write method opens its own connection and transaction and
''' passes that transaction to the private helpers, so header rows, detail rows, order-status
''' changes and log entries commit or roll back together. The helpers share one ActivityLog object
''' on the model and overwrite its SQLType, TableName and SQL before each log call, so those fields
''' must be set right before each BuildSQLLog. Read methods open separate connections from
''' SQLHelper.CON_STR and never see a caller's open transaction. Unsaved grid lines carry
''' DispatchDetailID 0, while lines loaded by RetrieveRecord carry their real id, which is how
''' UpdateDetail chooses between insert and update.
''' </summary>
Public Class DispatchAdvanceOrderDAL

    ''' <summary>
    ''' Transactional body of a new dispatch: it numbers the header, inserts it, inserts its lines,
    ''' writes the logs and then updates order status. It must run inside the transaction given by
    ''' the public Add; any error propagates so that the public Add can roll everything back.
    ''' </summary>
    Private Function Add(ByVal objDispatch As Model.DispatchAdvanceOrder, ByVal trans As SqlClient.SqlTransaction) As Boolean
        Try
            With objDispatch
                ' UPDLOCK with HOLDLOCK keeps the locks until the transaction ends, so a second
                ' save running at the same time waits instead of reading the same maximum. On an
                ' empty table ISNULL turns the NULL maximum into 0, giving number 1; with a
                ' maximum of 41 the next number is 42.
                .DispatchNo = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, "Select (ISNULL(Max(dispatch_no), 0) + 1) As NextNo from tblDispatchOrder WITH (UPDLOCK, HOLDLOCK)"))
                ' The date is written with a 12-hour clock plus an AM/PM marker, and a Status of
                ' True is stored as 1, otherwise 0. RefNo and Comments must not be Nothing because
                ' Trim is called on them. SCOPE_IDENTITY returns the identity created by this
                ' insert in this scope.
                Dim strSql As String = "INSERT INTO tblDispatchOrder (dispatch_no,dispatch_date,shop_id,member_id,order_id,dispatch_ref_no,dispatch_Comment,dispatch_status) Values (" & .DispatchNo & ",'" & Format(.DispatchDate, "yyyy-MM-dd hh:mm:ss tt") & "'," & .ShopID & "," & .MemberID & "," & .orderID & ",N'" & .RefNo.Trim.Replace("'", "''") & "',N'" & .Comments.Trim.Replace("'", "''") & "'," & IIf(.Status = True, 1, 0) & ") Select SCOPE_IDENTITY()"

                ' DispatchID has to be set before AddDetail runs, because every detail row stores
                ' it as dispatch_id.
                objDispatch.DispatchID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql))

                objDispatch.ActivityLog.SQLType = "INSERT"
                objDispatch.ActivityLog.TableName = "tblDispatchOrder"
                objDispatch.ActivityLog.SQL = strSql
                ' The log stores the literal SQL text that was executed, not parameters.
                UtilityDAL.BuildSQLLog(objDispatch.ActivityLog, trans)

                AddDetail(objDispatch, trans)

                objDispatch.ActivityLog.FormAction = "Save"
                objDispatch.ActivityLog.RefType = "Dispatch No."
                objDispatch.ActivityLog.LogRef = objDispatch.DispatchNo
                ' The activity entry is keyed by the user-facing dispatch number, not by the
                ' identity value.
                UtilityDAL.BuildActivityLog(objDispatch.ActivityLog, trans)

                'Update Order Status 
                If objDispatch.orderID <> 0 Then
                    ' With a linked order, the status is recomputed from the quantities, which now
                    ' include the detail rows inserted above in this transaction.
                    ChangeOrderStatus(objDispatch, trans)
                Else
                    ' Without a linked order, every open (status 0) advance order of this shop and
                    ' member is marked 1, whatever quantities have been dispatched.
                    strSql = "UPDATE tblAdvanceOrder Set order_status = 1 Where shop_id=" & objDispatch.ShopID & " And member_id=" & objDispatch.MemberID & " And order_status = 0"
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)

                    objDispatch.ActivityLog.SQLType = "UPDATE"
                    objDispatch.ActivityLog.TableName = "tblAdvanceOrder"
                    objDispatch.ActivityLog.SQL = strSql
                    UtilityDAL.BuildSQLLog(objDispatch.ActivityLog, trans)
                End If

            End With
            ' True is returned only after every statement has succeeded. A failure never returns
            ' False; it leaves through the Catch blocks.
            Return True
        Catch exp As SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try
    End Function

    ''' <summary>
    ''' Inserts one tblDispatchOrderDetail row for each line in the model, using the header's ShopID
    ''' and the DispatchID just assigned. An empty collection inserts nothing. Each line is logged
    ''' through its own ActivityLog object rather than the header's.
    ''' </summary>
    Private Function AddDetail(ByVal objDispatch As Model.DispatchAdvanceOrder, ByVal trans As SqlClient.SqlTransaction) As Boolean
        Try
            For Each ObjDispatchDetail As Model.DispatchAdvanceOrderDetail In objDispatch.DispatchAdvanceOrderDetail
                ' The price is formatted with the invariant culture so that the decimal separator
                ' in the SQL text is always a period; on a machine whose culture uses commas, 12.5
                ' still becomes "12.5".
                Dim strSql As String = "INSERT INTO tblDispatchOrderDetail (shop_id,dispatch_id,product_Item_ID,unit_price,qty) Values (" & objDispatch.ShopID & "," & objDispatch.DispatchID & "," & ObjDispatchDetail.Product_Item_ID & "," & Convert.ToString(ObjDispatchDetail.Price, System.Globalization.CultureInfo.InvariantCulture) & "," & ObjDispatchDetail.Qty & ")"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
                ObjDispatchDetail.ActivityLog.SQLType = "INSERT"
                ObjDispatchDetail.ActivityLog.TableName = "tblDispatchOrderDetail"
                ObjDispatchDetail.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(ObjDispatchDetail.ActivityLog, trans)
            Next
        Catch exp As Exception
            Throw exp
        End Try
    End Function

    ''' <summary>
    ''' Brings stored lines in step with the edited grid. Lines with Dispatch_Detail_ID 0 are
    ''' inserted, lines that have an id get their qty and price updated, and ids listed in DeleteIds
    ''' are then deleted. All of these statements are logged through the header's ActivityLog.
    ''' </summary>
    Private Function UpdateDetail(ByVal objDispatch As Model.DispatchAdvanceOrder, ByVal trans As SqlClient.SqlTransaction) As Boolean
        Try
            Dim strSql As String

            For Each ObjDispatchDetail As Model.DispatchAdvanceOrderDetail In objDispatch.DispatchAdvanceOrderDetail
                If ObjDispatchDetail.Dispatch_Detail_ID = 0 Then
                    ' Ident_Current returns the last identity generated for the table by any
                    ' session, unlike the SCOPE_IDENTITY used in the header insert.
                    strSql = "INSERT INTO tblDispatchOrderDetail (shop_id,dispatch_id,product_Item_ID,unit_price,qty) Values (" & objDispatch.ShopID & "," & objDispatch.DispatchID & "," & ObjDispatchDetail.Product_Item_ID & "," & Convert.ToString(ObjDispatchDetail.Price, System.Globalization.CultureInfo.InvariantCulture) & "," & ObjDispatchDetail.Qty & ") Select Ident_Current('tblDispatchOrderDetail')"
                    Dim DispatchDetailID As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql))
                    objDispatch.ActivityLog.SQLType = "INSERT"
                Else
                    ' The update is restricted by dispatch and shop as well as by the line id, so
                    ' an id from another dispatch matches no row.
                    strSql = "UPDATE tblDispatchOrderDetail Set Qty=" & ObjDispatchDetail.Qty & ",unit_price=" & Convert.ToString(ObjDispatchDetail.Price, System.Globalization.CultureInfo.InvariantCulture) & " Where dispatch_detail_id=" & ObjDispatchDetail.Dispatch_Detail_ID & " And dispatch_id=" & objDispatch.DispatchID & " And shop_id=" & objDispatch.ShopID
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
                    objDispatch.ActivityLog.SQLType = "UPDATE"
                End If

                objDispatch.ActivityLog.TableName = "tblDispatchOrderDetail"
                objDispatch.ActivityLog.SQL = strSql

                UtilityDAL.BuildSQLLog(objDispatch.ActivityLog, trans)
            Next

            ' DeleteIds is placed as-is inside IN ( ... ), so it must be a comma-separated list of
            ' numeric ids; for example "5,7" produces IN ( 5,7).
            If objDispatch.DeleteIds <> String.Empty Then
                strSql = "Delete from tblDispatchOrderDetail Where (dispatch_detail_id in ( " & objDispatch.DeleteIds & ")) and dispatch_id = " & objDispatch.DispatchID & " And shop_id=" & objDispatch.ShopID
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
            End If
        Catch exp As Exception
            Throw exp
        End Try
    End Function

    ''' <summary>
    ''' Sets an advance order's status to 1 when the total dispatched across all of its dispatches
    ''' equals the total ordered, and to 0 otherwise. For example, an order of 10 with dispatches of
    ''' 6 and 4 gets 1, while a total of 6 or 12 gets 0. Both sums run inside the caller's
    ''' transaction, so rows written earlier in the same save are counted.
    ''' </summary>
    Public Sub ChangeOrderStatus(ByVal objPost As Model.DispatchAdvanceOrder, ByVal trans As SqlClient.SqlTransaction)
        Dim strSQL As String, TotOrderQty As Double = 0, TotDispatchQty As Double = 0, NoOfOrderSKU As String = 0
        Try
            'Get Order Qty
            strSQL = "SELECT ISNULL(SUM(Qty),0) FROM tblAdvanceOrderDetail WHERE order_id=" & objPost.orderID & " And shop_id=" & objPost.ShopID
            ' ISNULL makes an order with no detail lines total 0.
            TotOrderQty = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL)
            'Get Dispatch Order Qty

            strSQL = "SELECT  ISNULL(SUM(tblDispatchOrderDetail.qty),0) AS Dispatch FROM  tblDispatchOrder INNER JOIN tblDispatchOrderDetail ON tblDispatchOrder.shop_id = tblDispatchOrderDetail.shop_id And tblDispatchOrder.dispatch_id = dbo.tblDispatchOrderDetail.dispatch_id Where tblDispatchOrder.order_id=" & objPost.orderID & " And tblDispatchOrder.shop_id=" & objPost.ShopID & " GROUP BY dbo.tblDispatchOrder.order_id"
            ' Because of GROUP BY, an order with no dispatch rows yields no result row at all
            ' rather than a row holding 0, so the ISNULL never applies in that case.
            TotDispatchQty = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL)

            If TotDispatchQty = TotOrderQty Then
                strSQL = "UPDATE tblAdvanceOrder Set order_status = 1 Where order_id=" & objPost.orderID & " And shop_id=" & objPost.ShopID
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
                objPost.ActivityLog.SQLType = "UPDATE"
                objPost.ActivityLog.TableName = "tblAdvanceOrder"
                objPost.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objPost.ActivityLog, trans)
            Else
                strSQL = "UPDATE tblAdvanceOrder Set order_status = 0 Where order_id=" & objPost.orderID & " And shop_id=" & objPost.ShopID
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
                objPost.ActivityLog.SQLType = "UPDATE"
                objPost.ActivityLog.TableName = "tblAdvanceOrder"
                objPost.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objPost.ActivityLog, trans)
            End If

        Catch exp As Exception
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Builds the one grid row for a product item. With an order, it takes ordered and
    ''' already-dispatched quantities for that item; without one, the ordered quantity defaults to 1
    ''' and dispatched to 0, giving a balance of 1. A negative balance is clamped to 0. For example,
    ''' 10 ordered and 4 dispatched gives Qty 6, and at a price of 250 a Total Amount of 1500.
    ''' </summary>
    Private Function GetResultRow(ByVal Product_Item_ID As Integer, ByVal order_ID As Integer, ByVal shop_id As Integer) As DataTable
        Dim dtRowRecords, dtTemp As DataTable, da As SqlDataAdapter, strSQL As String, NoOfOrderSKU As Double = 1, BalanceQty As Double, DispatchQty As Double = 0, StrPriceCol As String, TotalAmount As Double
        Try
            If order_ID <> 0 Then
                NoOfOrderSKU = GetOrderQty(Product_Item_ID, order_ID, shop_id)
                DispatchQty = GetDispatchQty(Product_Item_ID, order_ID, shop_id)
            End If

            BalanceQty = NoOfOrderSKU - DispatchQty
            If BalanceQty < 0 Then BalanceQty = 0

            ' The current price is the price row whose end_date is NULL; only the first row
            ' returned is used.
            strSQL = "SELECT  tblDefProductPrice.product_price R_Price FROM  tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id LEFT OUTER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id WHERE tblProductItem.Product_Item_Id = " & Product_Item_ID & " And (tblDefProductPrice.end_date IS NULL)"

            dtTemp = New DataTable()
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(dtTemp)

            If dtTemp.Rows.Count > 0 Then
                ' If no current price row is found, TotalAmount stays 0.
                TotalAmount = BalanceQty * dtTemp.Rows(0).Item(0)
            End If

            ' Only the exact string "True" selects the bare product number. RetrieveRecord
            ' compares the upper-cased value against "FALSE" instead, so a value such as "true"
            ' gives the long code here and the short code there.
            If Utility.GetSystemConfigurationValue("product_code_only") = "True" Then
                StrPriceCol = " tblDefProducts.Product_number "
            Else
                StrPriceCol = " tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code "
            End If

            ' The columns match RetrieveRecord's layout so the same grid can show either result.
            ' DispatchDetailID is 0 to mark a new line for UpdateDetail, and Qty starts at the
            ' balance. Because of the inner joins, an item with no combination, no current price
            ' or a product status other than 1 returns an empty table that still has these
            ' columns.
            strSQL = "SELECT 0 DispatchDetailID,dbo.tblProductItem.Product_Item_ID, dbo.tblDefproducts.product_id, " & StrPriceCol & " AS [Product],  dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_code AS [Size], dbo.tblDefCombinitions.field_name AS [Color], " & _
                     "  dbo.tblDefProductPrice.product_price AS [R Price]," & NoOfOrderSKU & " AS [Order Qty]," & DispatchQty & " AS [Dispatch Qty]," & BalanceQty & " AS [Balance Qty],Convert(Numeric(18, 2), " & BalanceQty & ") AS [Qty],convert( Numeric(18, " & Utility.gintAmountRound & ")," & Convert.ToString(TotalAmount, System.Globalization.CultureInfo.InvariantCulture) & ") AS [Total Amount],'Delete' AS [Delete] FROM dbo.tblProductItem INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id " & _
                     " INNER JOIN dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN  dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                     " WHERE dbo.tblProductItem.Product_Item_Id = " & Product_Item_ID & " AND dbo.tblDefProducts.status = 1 And (dbo.tblDefProductPrice.end_date IS NULL)"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtRowRecords = New DataTable()
            da.Fill(dtRowRecords)
            Return dtRowRecords

        Catch Exp As SqlException
            Throw Exp
        Catch Exp As Exception
            Throw Exp
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Sums the quantity ordered for one product item on one order, on its own connection; ISNULL
    ''' gives 0 when the item has no lines.
    ''' </summary>
    Private Function GetOrderQty(ByVal Product_Item_ID As Integer, ByVal order_ID As Integer, ByVal shop_id As Integer) As Double
        Dim strSQL As String, NoOfOrderSKU As Double = 0
        Try
            strSQL = "SELECT ISNULL(SUM(Qty),0) FROM tblAdvanceOrderDetail WHERE order_id=" & order_ID & " And shop_id=" & shop_id & " And product_item_id=" & Product_Item_ID
            NoOfOrderSKU = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Return NoOfOrderSKU
        Catch Exp As Exception
            Throw Exp
        End Try
    End Function

    ''' <summary>
    ''' Sums the quantity of one product item dispatched across every dispatch of the order, on its
    ''' own connection. As in ChangeOrderStatus, GROUP BY returns no row when nothing has been
    ''' dispatched.
    ''' </summary>
    Private Function GetDispatchQty(ByVal Product_Item_ID As Integer, ByVal order_ID As Integer, ByVal shop_id As Integer) As Double
        Dim strSQL As String, NoOfDispatchSKU As Double = 0
        Try
            strSQL = "SELECT  ISNULL(SUM(tblDispatchOrderDetail.qty),0) AS Dispatch FROM  tblDispatchOrder INNER JOIN tblDispatchOrderDetail ON tblDispatchOrder.shop_id = tblDispatchOrderDetail.shop_id And tblDispatchOrder.dispatch_id = dbo.tblDispatchOrderDetail.dispatch_id Where tblDispatchOrder.order_id=" & order_ID & " And tblDispatchOrder.shop_id=" & shop_id & " And product_item_id=" & Product_Item_ID & " GROUP BY dbo.tblDispatchOrder.order_id"
            NoOfDispatchSKU = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Return NoOfDispatchSKU
        Catch Exp As Exception
            Throw Exp
        End Try
    End Function

    ''' <summary>
    ''' Gives the number the next dispatch would get, for display only. It takes no locks, so if
    ''' another dispatch is saved first, Add assigns a different number when it recalculates under
    ''' lock.
    ''' </summary>
    Public Shared Function GetDispatchNo() As Double
        Try
            Dim intNextNo As Double
            Dim strSQL As String = "Select (ISNULL(Max(dispatch_no), 0) + 1) As NextNo from tblDispatchOrder"
            intNextNo = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Return intNextNo
        Catch Exp As SqlClient.SqlException
            Throw Exp
        Catch Exp As Exception
            Throw Exp
        End Try
    End Function

    ''' <summary>
    ''' Opens a connection and a transaction, runs the private Add with that transaction and
    ''' commits. Any exception rolls back every insert and log entry and is rethrown; the connection
    ''' is closed in every case.
    ''' </summary>
    Public Function Add(ByVal objDispatch As Model.DispatchAdvanceOrder) As Boolean
        Dim objConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objConnection.Open()

        Dim trans As SqlClient.SqlTransaction = objConnection.BeginTransaction()

        Try

            ' Passing the transaction as the second argument selects the private overload.
            Add(objDispatch, trans)
            trans.Commit()
            Return True

        Catch Exp As SqlClient.SqlException
            trans.Rollback()
            Throw Exp

        Catch Exp As Exception
            trans.Rollback()
            Throw Exp
        Finally
            objConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Updates the header's date, member, reference, comment and status, syncs the lines, logs, and
    ''' recomputes order status, all in one transaction that is rolled back on any error. The header
    ''' is matched by dispatch id and shop; the shop and dispatch number are not changed.
    ''' </summary>
    Public Function Update(ByVal objDispatch As Model.DispatchAdvanceOrder) As Boolean
        Dim objConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR), strSql As String
        objConnection.Open()
        Dim trans As SqlClient.SqlTransaction = objConnection.BeginTransaction()

        Try
            With objDispatch
                strSql = "UPDATE tblDispatchOrder Set dispatch_date='" & Format(.DispatchDate, "yyyy-MM-dd hh:mm:ss tt") & "',member_id=" & .MemberID & ",dispatch_ref_no=N'" & .RefNo.Trim.Replace("'", "''") & "',dispatch_comment=N'" & .Comments.Trim.Replace("'", "''") & "',dispatch_status=" & IIf(.Status = True, 1, 0) & " Where dispatch_id=" & .DispatchID & " And shop_id=" & .ShopID
                Dim intStatus As Integer = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
                ' UpdateDetail overwrites the shared ActivityLog fields, so the header's log
                ' fields are set only after it returns.
                UpdateDetail(objDispatch, trans)
                objDispatch.ActivityLog.SQLType = "UPDATE"
                objDispatch.ActivityLog.TableName = "tblDispatchOrder"
                objDispatch.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objDispatch.ActivityLog, trans)

                objDispatch.ActivityLog.FormAction = "Update"
                objDispatch.ActivityLog.RefType = "Dispatach No."
                objDispatch.ActivityLog.LogRef = objDispatch.DispatchNo
                UtilityDAL.BuildActivityLog(objDispatch.ActivityLog, trans)

            End With

            'Update Order Status 
            If objDispatch.orderID <> 0 Then
                ' The same status rule as in Add is applied, now against the edited line
                ' quantities.
                ChangeOrderStatus(objDispatch, trans)
            Else
                ' With no linked order, every open order of this shop and member is closed, as in
                ' Add.
                strSql = "UPDATE tblAdvanceOrder Set order_status = 1 Where shop_id=" & objDispatch.ShopID & " And member_id=" & objDispatch.MemberID & " And order_status = 0"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)

                objDispatch.ActivityLog.SQLType = "UPDATE"
                objDispatch.ActivityLog.TableName = "tblAdvanceOrder"
                objDispatch.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objDispatch.ActivityLog, trans)
            End If

            trans.Commit()
            Return True
        Catch exp As SqlClient.SqlException
            trans.Rollback()
            Throw exp

        Catch exp As Exception
            trans.Rollback()
            Throw exp
        Finally
            objConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes a dispatch's lines and then its header in one transaction, logs both deletes, and
    ''' reopens the linked order. Status 0 is set directly, without checking whether other
    ''' dispatches still cover the order.
    ''' </summary>
    Public Function Deleted(ByVal objDispatch As Model.DispatchAdvanceOrder) As Boolean
        Dim objConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objConnection.Open()

        Dim trans As SqlClient.SqlTransaction = objConnection.BeginTransaction()
        Dim strSql As String
        Try

            'Delete Detail First 
            strSql = "DELETE FROM tblDispatchOrderDetail WHERE dispatch_id=" & objDispatch.DispatchID & " And shop_id=" & objDispatch.ShopID
            ' Lines are removed before the header so that no detail row is left pointing at a
            ' header that no longer exists.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)

            objDispatch.ActivityLog.SQLType = "DELETE"
            objDispatch.ActivityLog.TableName = "tblDispatchOrderDetail"
            objDispatch.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objDispatch.ActivityLog, trans)

            'Delete Master Data 
            strSql = "DELETE FROM tblDispatchOrder WHERE dispatch_id=" & objDispatch.DispatchID & " And shop_id=" & objDispatch.ShopID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)

            objDispatch.ActivityLog.SQLType = "DELETE"
            objDispatch.ActivityLog.TableName = "tblDispatchOrder"
            objDispatch.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objDispatch.ActivityLog, trans)

            objDispatch.ActivityLog.FormAction = "Delete"
            objDispatch.ActivityLog.RefType = "Dispatch No."
            objDispatch.ActivityLog.LogRef = objDispatch.DispatchNo
            UtilityDAL.BuildActivityLog(objDispatch.ActivityLog, trans)

            If objDispatch.orderID <> 0 Then
                'Change the status of Order
                strSql = "UPDATE tblAdvanceOrder Set order_status = 0 WHERE order_id=" & objDispatch.orderID & " And shop_id=" & objDispatch.ShopID
                ' This status change is executed without a BuildSQLLog entry.
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
            End If

            trans.Commit()
            Return True

        Catch exp As SqlClient.SqlException
            trans.Rollback()
            Throw exp

        Catch exp As Exception
            trans.Rollback()
            Throw exp
        Finally
            objConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists dispatch headers with their total quantity and value per dispatch. strCondition is
    ''' inserted as-is between the joins and GROUP BY, so it must be empty or a complete WHERE
    ''' clause, such as "WHERE tblDispatchOrder.shop_id=3". Because of the left joins, a dispatch
    ''' with no lines still appears, with NULL sums; Convert(Numeric, ...) rounds the sums to whole
    ''' numbers. Status 0 is shown as Open and 1 as Close.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT tblDispatchOrder.shop_id,'[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name As Shop,tblDispatchOrder.dispatch_ID AS [Dispatch ID],tblDispatchOrder.dispatch_date As [Dispatch Date],tblDispatchOrder.dispatch_no AS [Dispatch No],tblDispatchOrder.dispatch_ref_no As [Ref No],tblDispatchOrder.Member_id [Member ID],tblMemberInfo.member_name AS [Member Name],tblDispatchOrder.order_id AS [Order ID],Convert(Numeric,SUM(tblDispatchOrderDetail.qty)) AS [Dispatch Qty],Convert(Numeric,SUM(tblDispatchOrderDetail.qty * tblDispatchOrderDetail.Unit_Price)) AS [Dispatch Value],Case dispatch_Status When 0 Then 'Open' When 1 Then 'Close' End AS [Status],dispatch_comment FROM tblDispatchOrder Left JOIN tblMemberInfo ON tblDispatchOrder.Member_id = tblMemberInfo.member_id Left JOIN tblDispatchOrderDetail ON tblDispatchOrder.dispatch_id = tblDispatchOrderDetail.dispatch_id Left JOIN tblDefShops ON tblDispatchOrder.shop_id = tblDefShops.shop_id " & _
                 " " & strCondition & " GROUP BY tblDispatchOrder.shop_id, tblDispatchOrder.dispatch_id, tblDispatchOrder.dispatch_date, tblDispatchOrder.dispatch_no, tblDispatchOrder.dispatch_ref_no, tblDispatchOrder.member_id, tblMemberInfo.member_name , tblDispatchOrder.order_id,tblDispatchOrder.dispatch_Status ,dispatch_comment, '[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name ORDER BY  '[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name  , tblDispatchOrder.dispatch_id , tblDispatchOrder.dispatch_date"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable()
            da.Fill(dt)

            Return dt
        Catch exp As SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns only open (status 0) advance orders, with dates in style 106, which is day, short
    ''' month name and year. The table is named after the Order key of EnumHashTableKeyConstants.
    ''' </summary>
    Public Function GetOrder() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "Select order_id, convert(varchar(10), order_no) order_no, Convert(varchar(11), order_date, 106) order_date, member_id, shop_id  from tblAdvanceOrder Where order_status = 0"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.[Order].ToString())
            da.Fill(dt)
            Return dt
        Catch exp As SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Counts detail lines, not distinct items, of open orders for the shop and member, either for
    ''' one order or, with AllOrders, for all of them. When there is neither an order nor AllOrders,
    ''' it returns 1 without querying, matching the single default row GetResultRow builds with no
    ''' order. GetDetail loops this many times and indexes its own query result, so the count must
    ''' not exceed the rows that query returns.
    ''' </summary>
    Public Function GetOrderSKUs(ByVal shop_id As Integer, ByVal member_id As Integer, Optional ByVal order_ID As Integer = 0, Optional ByVal AllOrders As Boolean = False) As Integer
        Dim NoOfSKU As Integer = 1, strSQL As String
        Try
            If AllOrders = False And order_ID = 0 Then Return NoOfSKU

            strSQL = "Select count(product_item_id) from tblAdvanceOrderDetail Inner Join tblAdvanceOrder On tblAdvanceOrderDetail.order_id = tblAdvanceOrder.order_id Where tblAdvanceOrder.shop_id=" & shop_id & " And member_id=" & member_id & " And order_status = 0"

            If AllOrders = False Then strSQL = strSQL & " And tblAdvanceOrder.order_id=" & order_ID

            NoOfSKU = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL)

            Return NoOfSKU
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds grid rows for one order's product items and shows a progress bar of NoOfSKU steps.
    ''' With order_ID 0, dtSO is never indexed and Product_Item_ID stays at its default 0.
    ''' </summary>
    Public Function GetDetail(ByVal shop_id As Integer, ByVal NoOfSKU As Integer, ByVal order_ID As Integer, Optional ByVal strCondition As String = "") As DataTable
        Dim dtSO As New DataTable(), dtRowRecords As New DataTable(), dtTemp As New DataTable(), Product_Item_ID As Integer
        Dim objSPI As Utility.frmProgressBar_Dynamic = Nothing
        Try
            Dim i As Integer, da As SqlDataAdapter, strSql As String, tmpRowRecords As DataRow

            strSql = "SELECT Product_item_id FROM tblAdvanceOrderDetail Where order_id=" & order_ID & " And shop_id=" & shop_id
            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            da.Fill(dtSO)

            ' The bar's range is NoOfSKU and it advances once per loop; the Finally block disposes
            ' it even when an error occurs.
            objSPI = Utility.ShowProgressBar_Dynamic("frmDispatchAdvanceOrder", NoOfSKU, "Loading Record")

            For i = 0 To (NoOfSKU - 1)
                If order_ID <> 0 Then Product_Item_ID = dtSO.Rows(i)!product_item_id
                ' The loop runs on the UI thread, so DoEvents lets the progress bar repaint
                ' between the database calls.
                Application.DoEvents()
                Application.DoEvents()
                objSPI.PB.Value += 1

                dtTemp = GetResultRow(Product_Item_ID, order_ID, shop_id)

                If dtTemp.Rows.Count = 0 Then
                    ' When a row is skipped, the schema is still copied, so the caller gets the
                    ' expected columns even if no row qualifies.
                    If dtRowRecords.Columns.Count = 0 Then dtRowRecords = dtTemp.Clone()
                    Continue For
                End If

                If dtRowRecords.Rows.Count = 0 Then
                    ' The schema is copied from the first non-empty result. It is copied again
                    ' while no rows have been kept, which is harmless because every result has the
                    ' same columns.
                    dtRowRecords = dtTemp.Clone()
                End If
                Application.DoEvents()
                Application.DoEvents()

                ' Only items with a remaining balance are kept; 10 ordered and 10 dispatched gives
                ' Qty 0, so that item is left out.
                If dtTemp.Rows(0).Item("Qty") > 0 Then
                    tmpRowRecords = dtRowRecords.NewRow()
                    ' The values are copied into a new row because a DataRow that belongs to one
                    ' DataTable cannot be added to another.
                    tmpRowRecords.ItemArray = dtTemp.Rows(0).ItemArray
                    dtRowRecords.Rows.Add(tmpRowRecords)
                End If

            Next
            Return dtRowRecords
        Catch Exp As SqlClient.SqlException
            Throw Exp
        Catch Exp As Exception
            Throw Exp
        Finally
            If objSPI IsNot Nothing Then objSPI.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds grid rows for every open order of the member in the shop, one for each order and
    ''' product item pair. Balances are computed per order. Unlike the single-order overload, it has
    ''' no Qty filter and no progress bar, so lines that are fully dispatched appear with Qty 0.
    ''' </summary>
    Public Function GetDetail(ByVal shop_id As Integer, ByVal NoOfSKU As Integer, ByVal Member_ID As Integer, ByVal GetAllOrder As Boolean, Optional ByVal strCondition As String = "") As DataTable
        Dim dtSO As New DataTable(), dtRowRecords As New DataTable(), dtTemp As New DataTable()
        Try
            Dim j As Integer, da As SqlDataAdapter, strSql As String, tmpRowRecords As DataRow

            strSql = "SELECT tblAdvanceOrder.order_id,Product_item_id FROM tblAdvanceOrderDetail,tblAdvanceOrder Where tblAdvanceOrder.order_id = tblAdvanceOrderDetail.order_id And tblAdvanceOrder.shop_id = tblAdvanceOrderDetail.shop_id And member_id=" & Member_ID & " And tblAdvanceOrder.shop_id=" & shop_id & " And order_status = 0"
            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            da.Fill(dtSO)

            For j = 0 To (NoOfSKU - 1)
                ' order_id comes from each detail row, so the same item on two orders yields two
                ' rows, each with its own balance.
                dtTemp = GetResultRow(dtSO.Rows(j)!product_item_id, dtSO.Rows(j)!order_id, shop_id)
                If dtTemp.Rows.Count = 0 Then
                    If dtRowRecords.Columns.Count = 0 Then dtRowRecords = dtTemp.Clone()
                    Continue For
                End If

                If dtRowRecords.Rows.Count = 0 Then
                    dtRowRecords = dtTemp.Clone()
                End If

                tmpRowRecords = dtRowRecords.NewRow()
                tmpRowRecords.ItemArray = dtTemp.Rows(0).ItemArray
                dtRowRecords.Rows.Add(tmpRowRecords)
            Next
            Return dtRowRecords
        Catch Exp As SqlClient.SqlException
            Throw Exp
        Catch Exp As Exception
            Throw Exp
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns False when the dispatch is closed (status 1) and True otherwise. Any failure,
    ''' including a query error, also ends in the Catch block and returns False.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objDispatch As Model.DispatchAdvanceOrder) As Boolean
        Dim objConnection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objConnection.Open()

        Try
            Dim strSQL As String = "Select dispatch_Status from tblDispatchOrder Where dispatch_id=" & objDispatch.DispatchID & " And shop_id=" & objDispatch.ShopID & " And dispatch_status = 1"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If dr.HasRows Then
                    ' This exception only routes control to the Catch below, which turns it into
                    ' False; the message goes nowhere.
                    Throw New Exception("Dispatch Status has been closed, Can't be deleted")
                End If
            End Using
            Return True
        Catch exp As Exception
            Return False
        Finally
            objConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Loads a saved dispatch's lines in the same column layout as GetResultRow. Order, dispatch
    ''' and balance quantities are 0, and DispatchDetailID holds the real line id so that
    ''' UpdateDetail updates these lines instead of inserting them. Quantities and amounts are
    ''' rounded by gintQtyRound and gintAmountRound, rows are ordered by color, and the total column
    ''' is named [Total] here but [Total Amount] in GetResultRow.
    ''' </summary>
    Public Function RetrieveRecord(ByVal DispatchID As Integer, ByVal ShopID As Integer) As DataTable
        Dim da As SqlDataAdapter
        Try

            Dim strSQL As String = "SELECT     TOP 100 PERCENT tblValues.dispatch_detail_id [DispatchDetailID],tblDetail.Product_Item_ID [Product_Item_ID],tblDetail.product_id,tblDetail.ProductCode [Product Code],tblDetail.ProductName [Product Name],tblDetail.ProductSize [Size],tblDetail.Combinition [Color],Convert(Numeric(18," & gintAmountRound & "),tblValues.unit_price) [R Price],0 [Order Qty],0 [Dispatch Qty],0 [Balance Qty],Convert(Numeric(18," & gintQtyRound & "), tblValues.Qty) [Qty],Convert(Numeric(18," & gintAmountRound & "),tblValues.unit_price*tblValues.qty) [Total],'Delete' [Delete] FROM (SELECT tblProductItem.Product_Item_ID,dbo.tblDefproducts.product_id,"

            ' Anything other than "false" in any letter case selects the bare product number.
            If Utility.GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                strSQL = strSQL & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS ProductCode,"
            Else
                strSQL = strSQL & " dbo.tblDefProducts.Product_number AS ProductCode,"
            End If
            ' In the inner query, an item with no price row comes back from the left join with a
            ' NULL end_date, so it passes the end_date filter and keeps a NULL price.
            strSQL = strSQL & " dbo.tblDefProducts.item_name AS ProductName, dbo.tblDefSizes.field_name AS ProductSize,dbo.tblDefCombinitions.field_name AS Combinition, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.Other_Code,dbo.tblDefProductPrice.product_price " & _
            "FROM dbo.tblDefProducts LEFT JOIN dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID LEFT JOIN dbo.tblDefSizes " & _
            "ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id LEFT JOIN dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id LEFT JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
            "WHERE (dbo.tblDefProductPrice.end_date IS NULL)) tblDetail INNER JOIN (SELECT  tblDispatchOrderDetail.dispatch_detail_id, product_item_id, tblDispatchOrderDetail.Unit_Price, qty, member_id FROM tblDispatchOrder,tblDispatchOrderDetail  " & _
             "WHERE tblDispatchOrder.dispatch_id = tblDispatchOrderDetail.dispatch_id And tblDispatchOrder.shop_id = tblDispatchOrderDetail.shop_id And (tblDispatchOrder.dispatch_id=" & DispatchID & " And tblDispatchOrder.shop_id=" & ShopID & ")) tblValues ON tblDetail.Product_Item_ID = tblValues.product_item_id ORDER BY tblDetail.Combinition"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable
            da.Fill(dt)

            Return dt
        Catch exp As SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
        End Try
    End Function

End Class
