Imports Model
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Globalization
Imports Utility
''' <summary>
''' Each public write method opens its own connection and transaction and passes that transaction to
''' the private helpers. Header rows, detail rows and both logs therefore commit or roll back
''' together, and the connection is closed in Finally. The read methods fill DataTables through
''' their own adapters on the shared connection string.
''' </summary>
Public Class AdvanceOrderingDAL

#Region "Advance Order Declaration"
    ''' <summary>
    ''' Runs inside the caller's transaction and never commits. The one-argument public Add overload
    ''' owns the transaction and calls this method.
    ''' </summary>
    Private Function Add(ByVal objOrder As Model.AdvanceOrdering, ByVal trans As SqlTransaction) As Boolean
        Try
            ' The order date is written as the date plus 12-hour time with AM/PM, so 2 PM becomes
            ' "02:00:00 PM". transaction_time takes the current clock, and order_status starts at
            ' 0, which GetAll shows as Open. Single quotes in the reference and comment are
            ' doubled so the text stays inside its N'' literal.
            Dim strSQL As String = "INSERT INTO tblAdvanceOrder (order_no,order_date,shop_id,member_id,order_ref_no,due_date,order_Comment,transaction_time,order_status) VALUES (" + CType(objOrder.OrderNo, String) + ",'" + Format(objOrder.OrderDate, "yyyy-MM-dd") + " " & Format(objOrder.OrderDate, "hh:mm:ss tt") & "'," + CType(objOrder.ShopID, String) + "," + CType(objOrder.MemberID, String) + ",N'" + objOrder.RefNo.Trim.Replace("'", "''") + "','" + Format(objOrder.DueDate, "yyyy-MM-dd") + "',N'" + objOrder.Comments.Trim.Replace("'", "''") + "','" & Format(Now, "yyyy-MM-dd hh:mm:ss tt") & "',0)  Select SCOPE_IDENTITY()"
            ' SCOPE_IDENTITY returns the identity generated by the INSERT in the same batch. It is
            ' stored on the order before AddDetail runs because every detail row is inserted with
            ' objOrder.OrderID.
            objOrder.OrderID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))

            objOrder.ActivityLog.SQLType = "INSERT"
            objOrder.ActivityLog.TableName = "tblAdvanceOrder"
            objOrder.ActivityLog.SQL = strSQL
            ' The same ActivityLog object is filled and logged twice: here for the header SQL,
            ' then again after the details with the form action and order number.
            UtilityDAL.BuildSQLLog(objOrder.ActivityLog, trans)

            AddDetail(objOrder, trans)

            objOrder.ActivityLog.FormAction = "Save"
            objOrder.ActivityLog.RefType = "Order No."
            objOrder.ActivityLog.LogRef = objOrder.OrderNo
            UtilityDAL.BuildActivityLog(objOrder.ActivityLog, trans)

            Return True
        Catch ex As System.Data.SqlClient.SqlException
            Throw (ex)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Inserts one row per detail line, in list order, each tagged with the header's shop and the
    ''' OrderID set by Add, so it must run after the header insert. An empty detail list inserts
    ''' nothing.
    ''' </summary>
    Private Function AddDetail(ByVal objOrder As Model.AdvanceOrdering, ByVal trans As SqlTransaction) As Boolean
        Try
            For Each OrderItem As Model.AdvanceOrderingDetail In objOrder.AdvanceOrderDetail
                ' Price and quantity are formatted with the invariant culture so a decimal point,
                ' never a locale comma, reaches the SQL; 12.5 stays "12.5" even where the UI shows
                ' "12,5".
                Dim strSQL As String = "INSERT INTO tblAdvanceOrderDetail (shop_id,order_id,product_Item_ID,unit_price,qty) Values (" + CType(objOrder.ShopID, String) + "," + CType(objOrder.OrderID, String) + "," + CType(OrderItem.Product_Item_ID, String) + "" + "," & Convert.ToString(OrderItem.Product_Unit_Price, CultureInfo.InvariantCulture) & "," & Convert.ToString(OrderItem.order_Qty, CultureInfo.InvariantCulture) & ")"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

                ' Each detail line logs through its own ActivityLog rather than the order's.
                OrderItem.ActivityLog.SQLType = "INSERT"
                OrderItem.ActivityLog.TableName = "tblAdvanceOrderDetail"
                OrderItem.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(OrderItem.ActivityLog, trans)
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Reconciles the stored detail lines with the edited list. Rows with Order_Detail_ID 0 are new
    ''' and are inserted, any other id is updated in place, and ids listed in DeletedIDs are removed
    ''' last. Lines built by GetDetail carry id 0 and lines loaded by RetrieveRecord carry their
    ''' stored id, which is how this method tells them apart.
    ''' </summary>
    Private Function UpdateDetail(ByVal objOrder As Model.AdvanceOrdering, ByVal trans As SqlTransaction) As Boolean
        Dim strSQL As String
        Try
            Dim id As Integer
            For Each Detail As Model.AdvanceOrderingDetail In objOrder.AdvanceOrderDetail
                If Detail.Order_Detail_ID = 0 Then
                    strSQL = "INSERT INTO tblAdvanceOrderDetail (shop_id,order_id,product_Item_ID,unit_price,qty) Values (" + CType(objOrder.ShopID, String) + "," + CType(objOrder.OrderID, String) + "," + CType(Detail.Product_Item_ID, String) + "" + "," & Convert.ToString(Detail.Product_Unit_Price, CultureInfo.InvariantCulture) & "," & Convert.ToString(Detail.order_Qty, CultureInfo.InvariantCulture) & ") Select Ident_Current('tblAdvanceOrderDetail')"
                    id = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))
                    ' Unlike AddDetail, the SQL log here goes through the order's ActivityLog,
                    ' whose SQLType is switched per row.
                    objOrder.ActivityLog.SQLType = "INSERT"
                Else
                    ' The update is limited by detail id, order id and shop, so an id belonging to
                    ' another order changes no row.
                    strSQL = "Update tblAdvanceOrderDetail set qty=" + Convert.ToString(Detail.order_Qty, CultureInfo.InvariantCulture) + ",unit_price=" + Convert.ToString(Detail.Product_Unit_Price, CultureInfo.InvariantCulture) + " Where order_detail_id=" + CType(Detail.Order_Detail_ID, String) + " And order_id=" + CType(objOrder.OrderID, String) + " And shop_id=" + CType(objOrder.ShopID, String)
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
                    objOrder.ActivityLog.SQLType = "UPDATE"
                End If
                objOrder.ActivityLog.TableName = "tblAdvanceOrderDetail"
                objOrder.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objOrder.ActivityLog, trans)
            Next
            ' DeletedIDs is a comma-separated id list; when it is empty no delete is issued.
            If objOrder.DeletedIDs <> String.Empty Then
                ' The delete is also limited to this order and shop, so listed ids belonging to
                ' another order are left untouched.
                strSQL = "Delete from tblAdvanceOrderDetail Where (order_detail_id in ( " + ToIdList(objOrder.DeletedIDs) + ")) and order_id = " & objOrder.OrderID & " And shop_id=" + CType(objOrder.ShopID, String)
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Normalizes a comma-separated id list. Blank pieces are dropped, and each remaining piece
    ''' must parse as a whole number or Long.Parse throws, which rolls back the enclosing
    ''' transaction. For example, " 12, ,7" gives "12,7", while "12,a" throws FormatException.
    ''' </summary>
    Private Shared Function ToIdList(ByVal ids As String) As String
        Dim values As New List(Of String)
        For Each part As String In ids.Split(","c)
            If part.Trim() <> String.Empty Then
                values.Add(Long.Parse(part.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", values)
    End Function
    ''' <summary>
    ''' Returns the largest order_no plus 1, so a maximum of 41 gives 42. When the table is empty,
    ''' ISNULL turns the NULL MAX into 0 and the result is 1. It runs on its own connection, outside
    ''' any save transaction.
    ''' </summary>
    Public Shared Function GetOrderNo() As Double
        Try
            Dim strSQL As String = "Select (ISNULL(Max(order_no), 0) + 1) As NextNo from tblAdvanceOrder"
            Dim iResult As Double
            iResult = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL), Double)
            Return iResult
        Catch ex As System.Data.SqlClient.SqlException
            Throw (ex)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Public entry for saving a new order. The private Add, AddDetail and the logging run in one
    ''' transaction, committed only if every step succeeds. Any exception rolls back and is
    ''' rethrown, and Finally closes the connection either way.
    ''' </summary>
    Public Function Add(ByVal objOrder As Model.AdvanceOrdering) As Boolean
        Dim dbConnection As New SqlConnection(SQLHelper.CON_STR)
        dbConnection.Open()
        Dim trans As SqlTransaction = dbConnection.BeginTransaction
        Try
            Add(objOrder, trans)
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw (ex)
        Catch ex As Exception
            trans.Rollback()
            Throw (ex)
        Finally
            dbConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the header, reconciles the detail lines through UpdateDetail, then logs, all in one
    ''' transaction with the same rollback-and-rethrow pattern as Add.
    ''' </summary>
    Public Function Update(ByVal objOrder As Model.AdvanceOrdering) As Boolean
        Dim dbConnection As New SqlConnection(SQLHelper.CON_STR)
        dbConnection.Open()
        Dim trans As SqlTransaction = dbConnection.BeginTransaction
        Try
            ' Status True is stored as 1 (Close in GetAll) and False as 0 (Open). Here both dates
            ' are written with slashes and a 12-hour time, unlike the insert in Add. The Where
            ' clause matches both order id and shop id.
            Dim strSQL As String = "UPDATE tblAdvanceOrder Set order_date='" + Format(objOrder.OrderDate, "yyyy/MM/dd hh:mm:ss tt") + "',member_id=" + CType(objOrder.MemberID, String) + ",order_ref_no=N'" + objOrder.RefNo.Trim.Replace("'", "''") + "',due_date='" + Format(objOrder.DueDate, "yyyy/MM/dd hh:mm:ss tt") + "',order_status=" & IIf(objOrder.Status, 1, 0) & ",order_Comment=N'" & objOrder.Comments.Trim.Replace("'", "''") & "' Where order_id=" & objOrder.OrderID & " And shop_id=" & objOrder.ShopID
            Dim id As Integer = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
            UpdateDetail(objOrder, trans)
            ' UpdateDetail has already reused this ActivityLog for the detail rows, so SQLType,
            ' TableName and SQL must be set again before the header is logged.
            objOrder.ActivityLog.SQLType = "UPDATE"
            objOrder.ActivityLog.TableName = "tblAdvanceOrder"
            objOrder.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objOrder.ActivityLog, trans)
            objOrder.ActivityLog.FormAction = "Update"
            objOrder.ActivityLog.RefType = "Order No."
            objOrder.ActivityLog.LogRef = objOrder.OrderNo
            UtilityDAL.BuildActivityLog(objOrder.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw (ex)
        Catch ex As Exception
            trans.Rollback()
            Throw (ex)
        Finally
            dbConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Removes an order's detail rows and header inside one transaction. It does not check status
    ''' or dispatches; those checks live in IsValidateForDelete, which this method does not call.
    ''' </summary>
    Public Function Deleted(ByVal objOrder As Model.AdvanceOrdering) As Boolean
        Dim dbConnection As New SqlConnection(SQLHelper.CON_STR)
        dbConnection.Open()
        Dim trans As SqlTransaction = dbConnection.BeginTransaction
        Try
            ' Detail rows are deleted before the header, and both deletes match the same order id
            ' and shop id.
            Dim strSQL As String = "DELETE FROM tblAdvanceOrderDetail WHERE order_id=" + CType(objOrder.OrderID, String) + " And shop_id=" + CType(objOrder.ShopID, String)
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
            objOrder.ActivityLog.SQLType = "DELETE"
            objOrder.ActivityLog.TableName = "tblAdvanceOrderDetail"
            objOrder.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objOrder.ActivityLog, trans)

            strSQL = "DELETE FROM tblAdvanceOrder WHERE order_id=" + CType(objOrder.OrderID, String) + " And shop_id=" + CType(objOrder.ShopID, String)
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
            objOrder.ActivityLog.SQLType = "DELETE"
            objOrder.ActivityLog.TableName = "tblAdvanceOrder"
            objOrder.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objOrder.ActivityLog, trans)

            objOrder.ActivityLog.FormAction = "Delete"
            objOrder.ActivityLog.RefType = "Order No."
            objOrder.ActivityLog.LogRef = objOrder.OrderNo
            UtilityDAL.BuildActivityLog(objOrder.ActivityLog, trans)
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw (ex)
        Catch ex As Exception
            trans.Rollback()
            Throw (ex)
        Finally
            dbConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Never returns False: it either returns True or throws an Exception whose message gives the
    ''' reason. Callers must catch the exception to learn why a delete is refused.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objOrder As Model.AdvanceOrdering) As Boolean
        Dim dbConnection As New SqlConnection(SQLHelper.CON_STR)
        dbConnection.Open()
        Try
            Dim sqlRead As SqlDataReader
            ' A row with order_status 1 means the order is closed, which blocks deletion.
            Dim strSQL As String = "Select order_Status from tblAdvanceOrder Where order_id=" & objOrder.OrderID & " And shop_id=" + CType(objOrder.ShopID, String) + "  And order_status = 1"
            sqlRead = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            ' Using disposes each reader before the next query replaces it.
            Using sqlRead
                If sqlRead.HasRows Then
                    Throw New Exception("Order Status has been closed, Can't be deleted")
                End If
            End Using
            ' Any dispatch recorded for this order and shop blocks deletion, whatever items it
            ' holds.
            strSQL = "Select tblDispatchOrder.order_id from tblDispatchOrder where tblDispatchOrder.order_id=" + CType(objOrder.OrderID, String) + " And shop_id=" + CType(objOrder.ShopID, String)
            sqlRead = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Using sqlRead
                If sqlRead.HasRows Then
                    Throw New Exception("Dispatch Exist against this Order, can't be deleted")
                End If
                Return True
            End Using
        Catch ex As Exception
            Throw (ex)
        Finally
            dbConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Item-level counterpart of IsValidateForDelete: a closed order blocks removing any line.
    ''' Otherwise, only a dispatch that includes this product item blocks it, and the method returns
    ''' True or throws.
    ''' </summary>
    Public Function IsValidateForDeleteItem(ByVal orderID As Double, ByVal ShopID As Integer, ByVal ProductID As Double) As Boolean
        Dim dbConnection As New SqlConnection(SQLHelper.CON_STR)
        dbConnection.Open()
        Try
            Dim sqlRead As SqlDataReader
            Dim strSQL As String = "Select order_Status from tblAdvanceOrder Where order_id=" & orderID & " And shop_id=" + CType(ShopID, String) + "  And order_status = 1"
            sqlRead = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Using sqlRead
                If sqlRead.HasRows Then
                    Throw New Exception("Order Status has been closed, Can't be deleted")
                End If
            End Using
            ' Dispatch header and detail are joined on both dispatch_id and shop_id, so a detail
            ' row from another shop with the same dispatch id does not match.
            strSQL = "Select product_item_id from tblDispatchOrderDetail,tblDispatchOrder where tblDispatchOrder.dispatch_id = tblDispatchOrderDetail.dispatch_id And tblDispatchOrder.shop_id = tblDispatchOrderDetail.shop_id And tblDispatchOrder.order_id=" + CType(orderID, String) + " And tblDispatchOrder.shop_id=" + CType(ShopID, String) + " And product_item_id=" + CType(ProductID, String)
            sqlRead = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Using sqlRead
                If sqlRead.HasRows Then
                    Throw New Exception("Item Exist in dispatch against this Order, can't be deleted")
                End If
                Return True
            End Using
        Catch ex As Exception
            Throw (ex)
        Finally
            dbConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns a blank grid line for one product item at its current price, meaning the price row
    ''' whose end_date is NULL. The detail id is 0, so UpdateDetail will insert the line, and
    ''' quantity and total start at 0.
    ''' </summary>
    Public Function GetDetail(ByVal ShopID As Integer, ByVal Product_Item_ID As Integer, Optional ByVal strCondition As String = "") As Data.DataTable
        Dim MyAdapter As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "Select TOP 100 PERCENT 0 As OrderDetailID, tblProductItem.Product_Item_ID AS [Product Item ID],"
            ' When the product_code_only setting reads FALSE in any letter case, product number,
            ' size code and color code are joined with hyphens, e.g. P100-M-RD. Any other value
            ' gives the product number alone. The other GetDetail overload and RetrieveRecord use
            ' the same switch.
            If Utility.GetSystemConfigurationValue("product_code_only").ToUpper() = "FALSE" Then
                strSQL = strSQL & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS [Product Code],"
            Else
                strSQL = strSQL & " dbo.tblDefProducts.Product_number AS [Product Code],"
            End If
            strSQL = strSQL & "tblDefProducts.item_name AS [Product Name],tblDefSizes.field_name AS Size,tblDefCombinitions.field_name AS Color,tblDefProductPrice.product_price AS [Product Rate],0 As [Order Qty],Convert(numeric(18,4),0) As [Total],0 AS [Product Type] FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id Where tblProductItem.Product_Item_ID = " + CType(Product_Item_ID, String) + " AND (tblDefProductPrice.end_date IS NULL) ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_code, tblDefSizes.field_code"
            MyAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable
            MyAdapter.Fill(dt)
            Return dt
        Catch ex As System.Data.SqlClient.SqlException
            Throw (ex)
        Catch ex As Exception
            Throw (ex)
        Finally
            MyAdapter = Nothing

        End Try
    End Function
    ''' <summary>
    ''' Returns lines for every product item matching strCondition, which is pasted verbatim after
    ''' WHERE and so must be a complete SQL predicate over the joined tables. Each line starts with
    ''' quantity 1 and a total equal to the current price, so a price of 250 gives Order Qty 1 and
    ''' Total 250.
    ''' </summary>
    Public Function GetDetail(ByVal ShopID As Integer, ByVal strCondition As String) As Data.DataTable
        Dim MyAdapter As SqlDataAdapter
        Try
            Dim strSQL As String

            strSQL = "Select 0 As OrderDetailID,tblProductItem.Product_Item_ID AS [Product Item ID],"
            If Utility.GetSystemConfigurationValue("product_code_only").ToUpper() = "FALSE" Then
                strSQL = strSQL & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS [Product Code],"
            Else
                strSQL = strSQL & " dbo.tblDefProducts.Product_number AS [Product Code],"
            End If
            strSQL = strSQL & "tblDefProducts.item_name AS [Product Name],tblDefSizes.field_name AS Size,tblDefCombinitions.field_name AS Color,tblDefProductPrice.product_price AS [Product Rate],1 As [Order Qty],tblDefProductPrice.product_price As [Total],0 AS [Product Type] FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id Where " + strCondition + " AND (tblDefProductPrice.end_date IS NULL) ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_code, tblDefSizes.field_code"
            MyAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable
            MyAdapter.Fill(dt)
            Return dt
        Catch ex As System.Data.SqlClient.SqlException
            Throw (ex)
        Catch ex As Exception
            Throw (ex)
        Finally
            MyAdapter = Nothing

        End Try
    End Function
    ''' <summary>
    ''' Loads an order's saved lines for editing. tblDetail lists product items with their open
    ''' price and display fields, tblValues lists this order's detail rows, and the inner join keeps
    ''' only items present on the order. Rows carry their real order_detail_id, so UpdateDetail
    ''' updates them rather than inserting them again.
    ''' </summary>
    Public Function RetrieveRecord(ByVal orderID As Integer, ByVal ShopID As Integer) As Data.DataTable
        Dim MyAdapter As SqlDataAdapter
        Try
            ' Rate and total are rounded in SQL to gintAmountRound decimals and quantity to
            ' gintQtyRound. With 2 amount decimals, a stored price of 12.345 and quantity 3 give
            ' Rate 12.35 and Total 37.04 (37.035 rounded). The rate shown is the unit price stored
            ' on the order line, not the current product price.
            Dim strSQL As String = "SELECT     TOP 100 PERCENT tblValues.order_detail_id [OrderDetailID],tblDetail.Product_Item_ID [Product Item ID],tblDetail.ProductCode [Product Code],tblDetail.ProductName [Product Name],tblDetail.ProductSize [Size],tblDetail.Combinition [Color],Convert(Numeric(18," + CType(Utility.gintAmountRound, String) + "),tblValues.unit_price) [Product Rate],Convert(Numeric(18," & Utility.gintQtyRound & "), tblValues.Qty) [Order Qty],Convert(Numeric(18," + CType(Utility.gintAmountRound, String) + "),tblValues.unit_price*tblValues.qty) [Total],0 [Product Type] FROM (SELECT .tblProductItem.Product_Item_ID,"

            If Utility.GetSystemConfigurationValue("product_code_only").ToUpper() = "FALSE" Then
                strSQL = strSQL & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS ProductCode,"
            Else
                strSQL = strSQL & " dbo.tblDefProducts.Product_number AS ProductCode,"
            End If

            ' Rows are sorted by color name only, so lines of the same color have no guaranteed
            ' order among themselves.
            strSQL = strSQL & " dbo.tblDefProducts.item_name AS ProductName, dbo.tblDefSizes.field_name AS ProductSize,dbo.tblDefCombinitions.field_name AS Combinition, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.Other_Code,dbo.tblDefProductPrice.product_price FROM dbo.tblDefProducts LEFT JOIN dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID LEFT JOIN dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id LEFT JOIN dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id LEFT JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id WHERE (dbo.tblDefProductPrice.end_date IS NULL)) tblDetail INNER JOIN (SELECT  tblAdvanceOrderDetail.order_detail_id, product_item_id, tblAdvanceOrderDetail.Unit_Price, qty, member_id FROM tblAdvanceOrder,tblAdvanceOrderDetail WHERE (tblAdvanceOrder.order_id = " + CType(orderID, String) + " And tblAdvanceOrder.shop_id=" + CType(ShopID, String) + ") AND tblAdvanceOrder.order_id = tblAdvanceOrderDetail.order_id And tblAdvanceOrder.shop_id = tblAdvanceOrderDetail.shop_id) tblValues ON tblDetail.Product_Item_ID = tblValues.product_item_id ORDER BY tblDetail.Combinition"
            MyAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable
            MyAdapter.Fill(dt)
            Return dt
        Catch ex As System.Data.SqlClient.SqlException
            Throw (ex)
        Catch ex As Exception
            Throw (ex)
        Finally
            MyAdapter = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists orders, one row per order. strCondition is inserted before GROUP BY, so it must be
    ''' empty or begin with WHERE. The LEFT JOINs keep orders that have no detail lines, and their
    ''' quantity and value sums come back NULL.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As Data.DataTable
        Dim MyAdapter As SqlDataAdapter
        Try
            ' Convert(Numeric, ...) has scale 0, so summed quantity and value are rounded to whole
            ' numbers; quantities 1.5 and 2 show as 4. order_status 0 shows Open, 1 shows Close,
            ' and any other value shows NULL.
            Dim strSQL As String = "SELECT '[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name As Shop,tblAdvanceOrder.order_ID AS [Order ID],tblAdvanceOrder.order_date As [Order Date],tblAdvanceOrder.order_no AS [Order No],tblAdvanceOrder.order_ref_no As [Ref No],tblAdvanceOrder.Member_id [Member ID],tblMemberInfo.member_name AS [Member Name],tblAdvanceOrder.due_Date AS Delivery,Convert(Numeric,SUM(tblAdvanceOrderDetail.qty)) AS [Order Qty],Convert(Numeric,SUM(tblAdvanceOrderDetail.qty * tblAdvanceOrderDetail.Unit_Price)) AS [Order Value],Case order_Status When 0 Then 'Open' When 1 Then 'Close' End AS [Status],order_comment [Comments] FROM tblAdvanceOrder Left JOIN tblMemberInfo ON tblAdvanceOrder.Member_id = tblMemberInfo.member_id Left JOIN tblAdvanceOrderDetail ON tblAdvanceOrder.order_id = tblAdvanceOrderDetail.order_id Left JOIN tblDefShops ON tblAdvanceOrder.shop_id = tblDefShops.shop_id  " + strCondition + " GROUP BY tblAdvanceOrder.order_id, tblAdvanceOrder.order_date, tblAdvanceOrder.order_no, tblAdvanceOrder.order_ref_no, tblAdvanceOrder.member_id, tblMemberInfo.member_name , tblAdvanceOrder.due_Date,tblAdvanceOrder.order_Status , '[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name,tblAdvanceOrder.order_comment ORDER BY  '[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name  , tblAdvanceOrder.order_id , tblAdvanceOrder.order_date"
            MyAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable
            MyAdapter.Fill(dt)
            Return dt
        Catch ex As System.Data.SqlClient.SqlException
            Throw (ex)
        Catch ex As Exception
            Throw (ex)
        Finally
            MyAdapter = Nothing

        End Try
    End Function
#End Region

End Class
