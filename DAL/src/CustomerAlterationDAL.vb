Imports Model
Imports Utility
Imports System.Data
Imports System.Data.SqlClient
Public Class CustomerAlterationDAL
    ''' <summary>
    ''' Action codes for the account routine. Callers pass the member name as a string ("SAVE",
    ''' "UPDATE" or "DELETE"), and the routine compares it with EnumACTION.X.ToString, so only the
    ''' names matter here, not the numbers 0 to 2.
    ''' </summary>
    Private Enum EnumACTION As Integer
        SAVE = 0
        UPDATE = 1
        DELETE = 2
    End Enum
    ''' <summary>
    ''' Doubles every single quote so a text value can sit inside a quoted SQL literal. For example,
    ''' O'Brien becomes O''Brien, which SQL Server reads back as O'Brien. Every free-text field
    ''' written by this class goes through it.
    ''' </summary>
    Private Shared Function EscapeSQL(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function
    ''' <summary>
    ''' Returns the alteration headers joined to their shop name, with display captions as column
    ''' aliases. WhereClause is appended unchanged after the JOIN, so callers must supply the full
    ''' clause themselves, for example " WHERE tblShopOrderAlteration.shop_id = 3".
    ''' </summary>
    Public Function GetAll(Optional ByVal WhereClause As String = "") As DataTable
        Dim SQL As String
        Dim Adapter As SqlDataAdapter
        Dim DT As DataTable
        Try
            ' The INNER JOIN on tblDefShops drops any alteration whose shop_id has no shop row.
            ' The base text ends with a space, so a WhereClause starting with WHERE or ORDER BY
            ' joins onto it cleanly.
            SQL = "SELECT     tblShopOrderAlteration.order_altration_id, tblDefShops.shop_name [Shop], tblShopOrderAlteration.ref_no [Ref No], " & "tblShopOrderAlteration.order_no [Order No], tblShopOrderAlteration.order_date [Order Date], tblShopOrderAlteration.Try_date [Try Date], tblShopOrderAlteration.delivery_date [Delivery Date], tblShopOrderAlteration.customer_name [Customer], " & "tblShopOrderAlteration.customer_address [Customer Address], tblShopOrderAlteration.customer_contact_no [Customer Contact], tblShopOrderAlteration.total_amount [Total Amount], " & "tblShopOrderAlteration.advance_received [Advance Received], tblShopOrderAlteration.ref_type [Ref Type], tblShopOrderAlteration.status [Status], " & "tblShopOrderAlteration.comments [Technical Detail] , tblShopOrderAlteration.balance_amount [Balance Amount], PaymentMode_forAdvance [Payment Mode for Advance], " & "Credit_Card_id_forAdvance ," & " tblShopOrderAlteration.PaymentMode_forBalance [Payment Mode for Balance], " & "tblShopOrderAlteration.Credit_Card_id_forBalance,clear_at_shop_date, clear_at_shop_comments, time_barred_date, time_barred_comments " & "    FROM         tblShopOrderAlteration INNER JOIN    tblDefShops ON tblShopOrderAlteration.shop_id = tblDefShops.shop_id "
            SQL = SQL & WhereClause
            Adapter = New SqlDataAdapter(SQL, SQLHelper.CON_STR)
            ' The table is named after the List member of the shared key enum, so code that looks
            ' tables up by that name finds this result.
            DT = New DataTable(Utility.Utility.EnumHashTableKeyConstants.List.ToString())
            Adapter.Fill(DT)
            Return DT
        Catch SQLExcp As SqlException
            Throw SQLExcp
        Catch ex As Exception
            Throw ex
        Finally
            Adapter = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the detail lines of one alteration (PKID) for a shop, each paired with the sale line
    ''' for the same product in sale SaleId if there is one. The sale id usually comes from
    ''' GetSaleID.
    ''' </summary>
    Public Function GetDetail(ByVal PKID As Integer, ByVal SaleId As Integer, ByVal Shopid As Integer) As DataTable
        Dim SQL As String
        Dim Adapter As SqlDataAdapter
        Dim DT As DataTable
        Try

            ' The RIGHT OUTER JOIN keeps every detail line even when no sale line matches its
            ' garment. In that case the sale columns are NULL, except sale_line_item_id and Unit
            ' Disc, which ISNULL turns into 0. Total Price counts NULL qty or price as 0, so a qty
            ' of 3 at 450 gives 1350 and a missing price gives 0. Every row carries the constant
            ' text 'Delete' in the Delete column.
            SQL = "SELECT isnull(SaleDetail.sale_line_item_id,0) as sale_line_item_id, AlterationDetail.order_altration_detail_id as   order_altration_detail_id,  AlterationDetail.shop_id AS shop_id, AlterationDetail.order_altration_id as  order_altration_id,  " & _
                    " AlterationDetail.[Item Name] as [Item Name], AlterationDetail.Qty as [Qty], AlterationDetail.[Unit Price] as [Unit Price],  AlterationDetail.garment as garment, AlterationDetail.fabric  as fabric,AlterationDetail.occasion as occasion,  " & _
                    " AlterationDetail.embroidery as embroidery,  AlterationDetail.instructions as [instructions], AlterationDetail.[Total Price] as [Total Price],   SaleDetail.Product_Item_ID as SaleItemID,SaleDetail.discount_id as  SaleDiscID,isnull(SaleDetail.product_discount_amount,0) as [Unit Disc],AlterationDetail.[Delete] as [Delete] " & _
                    " FROM (SELECT sale_line_item_id, Product_Item_ID, " & _
                    " shop_id, sale_id, discount_id,product_discount_amount FROM tblSalesLineItems  WHERE (shop_id =" & Shopid & ") AND   (sale_id =  " & SaleId & ")) AS SaleDetail RIGHT OUTER JOIN " & _
                    " (SELECT order_altration_detail_id, shop_id, order_altration_id,  item_name AS [Item Name], qty AS Qty, " & _
                    " unit_price AS [Unit Price], garment, fabric, occasion,embroidery, " & _
                    " instructions, ISNULL(qty, 0) * ISNULL(unit_price, 0) AS [Total Price],'Delete' AS [Delete]  FROM tblShopOrderDetail  WHERE   (order_altration_id = " & PKID & ") and shop_id=" & Shopid & ") AS AlterationDetail ON  SaleDetail.Product_Item_ID = AlterationDetail.garment"

            Adapter = New SqlDataAdapter(SQL, SQLHelper.CON_STR)
            DT = New DataTable(Utility.Utility.EnumHashTableKeyConstants.List.ToString())
            Adapter.Fill(DT)
            Return DT
        Catch SQLExcp As SqlException
            Throw SQLExcp
        Catch ex As Exception
            Throw ex
        Finally
            Adapter = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Finds the sale linked to an alteration. It looks for a tblsales row whose external_ref_type
    ''' is 'order' or 'Alteration' and whose external_ref_id is "shop-PKID"; shop 4 with PKID 17
    ''' looks for '4-17'.
    ''' </summary>
    Public Function GetSaleID(ByVal PKID As Integer, ByVal Shopid As Integer) As Integer
        Dim SQL As String
        Dim reader As SqlDataReader
        Dim SaleId As Integer
        Try
            SQL = "Select Sale_Id from tblsales where  external_ref_type in ('order','Alteration') and external_ref_id='" & Shopid & "-" & PKID & "'"
            reader = SqlHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL)
            Using (reader)
                ' If several sales match, the loop overwrites SaleId each time, so the last row
                ' read wins. With no match the result is 0.
                If reader.HasRows Then
                    While reader.Read()
                        SaleId = Convert.ToInt32(reader("Sale_Id"))
                    End While
                Else
                    SaleId = 0
                End If
            End Using
            Return SaleId
        Catch SQLExcp As SqlException
            Throw SQLExcp
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as GetSaleID, but it returns every matching Sale_Id joined by commas. For
    ''' example, sales 5 and 9 give "5,9", and no match gives an empty string.
    ''' </summary>
    Public Function GetSaleIDsString(ByVal PKID As Integer, ByVal Shopid As Integer) As String
        Dim SQL As String
        Dim reader As SqlDataReader
        Dim SaleId As String
        Try
            SQL = ""
            SQL = "Select Sale_Id from tblsales where  external_ref_type in ('order','Alteration') and external_ref_id='" & Shopid & "-" & PKID & "'"
            reader = SqlHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL)
            Using (reader)
                If reader.HasRows Then
                    While reader.Read()
                        ' SaleId starts as Nothing, which VB's string comparison treats as equal
                        ' to "", so the first id is stored without a leading comma.
                        If SaleId = "" Then
                            SaleId = Convert.ToInt32(reader("Sale_Id"))
                        Else
                            SaleId = SaleId & "," & Convert.ToInt32(reader("Sale_Id"))
                        End If
                    End While
                Else
                    SaleId = ""
                End If
            End Using
            Return SaleId
        Catch SQLExcp As SqlException
            Throw SQLExcp
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Proposes the next per-shop reference number as one more than the shop's highest ref_no.
    ''' </summary>
    Public Function GetNextRefNo(ByVal ShopID As Integer) As Integer
        Try
            Dim strSQL As String
            Dim drNewRefNo As SqlDataReader
            Dim intNewRefNo As Integer
            ' An aggregate without GROUP BY always returns one row, so a shop whose highest ref_no
            ' is 41 gets 42, and a shop with no alterations gets ISNULL(NULL,0)+1 = 1. The number
            ' is only read, not reserved, so two callers reading before either saves get the same
            ' value.
            strSQL = "SELECT ISNULL(MAX(ref_no), 0) + 1 AS NewRefNo " & _
                    " FROM  tblShopOrderAlteration" & _
                    " WHERE shop_id = " & ShopID & ""
            drNewRefNo = SQLHelper.ExecuteReader(SQLHelper.CON_STR, Data.CommandType.Text, strSQL)
            Using (drNewRefNo)
                If drNewRefNo.HasRows Then
                    While drNewRefNo.Read
                        intNewRefNo = Convert.ToInt32(drNewRefNo("NewRefNo"))
                    End While
                Else
                    intNewRefNo = 1
                End If
            End Using
            Return intNewRefNo
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the highest order_altration_id already stored for the shop, not a value one higher.
    ''' </summary>
    Public Function funGetNewAlterationID(ByVal ShopID As Integer) As Integer
        Try
            Dim strSQL As String
            Dim drNewID As SqlDataReader
            Dim intNewID As Integer
            ' MAX has no ISNULL here, so for a shop with no rows the single returned row holds
            ' NULL and reaches Convert.ToInt32 as DBNull. The fallback of 1 applies only when no
            ' row comes back at all.
            strSQL = "SELECT     max(order_altration_id) as AlterationID " & _
                    " FROM  tblShopOrderAlteration " & _
                    " WHERE (shop_id = " & ShopID & ")"
            drNewID = SQLHelper.ExecuteReader(SQLHelper.CON_STR, Data.CommandType.Text, strSQL)
            Using (drNewID)
                If drNewID.HasRows Then
                    While drNewID.Read
                        intNewID = Convert.ToInt32(drNewID("AlterationID"))
                    End While
                Else
                    intNewID = 1
                End If
            End Using
            Return intNewID
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Saves a new alteration header and all its detail lines in one transaction, logging each
    ''' statement. On success it stores the new identity in objAlteration.OrderAltrationID and
    ''' returns True; any failure rolls everything back and rethrows.
    ''' </summary>
    Public Function Add(ByRef objAlteration As Model.CustomerAlteration) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        ' One connection and transaction carry the header insert, every detail insert and all log
        ' writes, so a failure at any step undoes all of them together.
        Dim TRANS As SqlTransaction = conn.BeginTransaction()
        Dim SQL As String
        Dim ALTERATIONID As Integer
        Try
            ' Dates are written as text in "dd/MMM/yyyy hh:mm:ss tt" form. CreditCardIDForAdvance
            ' below 0 means no card and is stored as NULL. A TryDate more than 200 years before
            ' today, such as the default Date value, is stored as NULL. The trailing SELECT
            ' SCOPE_IDENTITY() makes the statement return the new header key.
            SQL = "INSERT INTO tblShopOrderAlteration " & _
                    " (shop_id, ref_no, order_no, order_date, delivery_date, customer_name, customer_address, customer_contact_no, total_amount," & _
                    " advance_received, ref_type, status, employee_id, comments, PaymentMode_forAdvance, Credit_Card_id_forAdvance , disp_to_ho_date, recv_at_ho_date, send_to_shop_date, recv_at_shop_from_ho_date, Try_Date  )  VALUES    " & _
                    " (" & objAlteration.ShopID & "," & objAlteration.RefNo & "," & objAlteration.OrderNo & ",'" & Format(objAlteration.OrderDate, "dd/MMM/yyyy hh:mm:ss tt") & "', '" & Format(objAlteration.DeliveryDate, "dd/MMM/yyyy hh:mm:ss tt") & "',N'" & EscapeSQL(objAlteration.CustomerName) & "',N'" & EscapeSQL(objAlteration.CustomerAddress) & "',N'" & EscapeSQL(objAlteration.CustomerContactNo) & "','" & objAlteration.TotalAmount & "','" & objAlteration.AdvanceReceived & "',N'" & EscapeSQL(objAlteration.RefType) & "',N'" & EscapeSQL(objAlteration.Status) & "','" & objAlteration.EmployeeID & "',N'" & EscapeSQL(objAlteration.Comments) & "','" & EscapeSQL(objAlteration.PaymentModeforAdvance) & "'," & IIf(objAlteration.CreditCardIDForAdvance < 0, "NULL", objAlteration.CreditCardIDForAdvance) & ", " & "'" & Format(objAlteration.DispToHoDate, "dd/MMM/yyyy hh:mm:ss tt") & "','" & Format(objAlteration.RecvAtHoDate, "dd/MMM/yyyy hh:mm:ss tt") & "','" & Format(objAlteration.SendToShopDate, "dd/MMM/yyyy hh:mm:ss tt") & "','" & Format(objAlteration.RecvAtShopFromHoDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & IIf(objAlteration.TryDate < DateAndTime.Now.Date.AddYears(-200), "NULL", "'" & Format(objAlteration.TryDate, "dd/MMM/yyyy hh:mm:ss tt") & "'") & ")" & " Select SCOPE_IDENTITY()"
            ' The identity returned by ExecuteScaler is stored as an Integer and becomes the
            ' foreign key for every detail line below.
            ALTERATIONID = SQLHelper.ExecuteScaler(TRANS, Data.CommandType.Text, SQL)
            ' The header's ActivityLog object is reused. SQLType, TableName and SQL are
            ' overwritten before each log call, so BuildSQLLog must run before the next statement
            ' changes them.
            objAlteration.ActivityLog.SQLType = "INSERT"
            objAlteration.ActivityLog.TableName = "tblShopOrderAlteration"
            objAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objAlteration.ActivityLog, TRANS)
            ' Each detail line logs through its own ActivityLog, so the header's log keeps the
            ' header INSERT text for the final activity entry.
            For Each c As CustomerAlterationDtlItems In objAlteration.ListofAlterations
                ' Garment is passed through CLng, so it must hold a whole number. A non-numeric
                ' value throws before the insert and rolls back the whole save.
                SQL = "INSERT INTO tblShopOrderDetail " & _
                 " (shop_id, order_altration_id, item_name, qty, unit_price,garment)   VALUES    " & _
                 " ('" & c.ShopID & "','" & ALTERATIONID & "','" & EscapeSQL(c.ItemName) & "','" & c.Qty & "'," & c.UnitPrice & "," & CLng(c.Garment) & ")"
                SQLHelper.ExecuteScaler(TRANS, CommandType.Text, SQL)
                c.ActivityLog.SQLType = "INSERT"
                c.ActivityLog.TableName = "tblShopOrderDetail"
                c.ActivityLog.SQL = SQL
                UtilityDAL.BuildSQLLog(c.ActivityLog, TRANS)
            Next
            ' These three fields are set only after the detail loop, so the activity entry records
            ' the new key as its reference.
            objAlteration.ActivityLog.FormAction = "Save"
            objAlteration.ActivityLog.LogRef = ALTERATIONID
            objAlteration.ActivityLog.RefType = "Order Alteration ID"
            UtilityDAL.BuildActivityLog(objAlteration.ActivityLog, TRANS)
            ' The key is stored on the caller's object just before Commit, so the caller can read
            ' it once True is returned.
            objAlteration.OrderAltrationID = ALTERATIONID
            TRANS.Commit()
            Return True
        Catch SQLExcp As SqlException
            ' Both catch blocks roll back before rethrowing, so no partial header or detail rows
            ' remain. Finally then closes the connection either way.
            TRANS.Rollback()
            Throw SQLExcp
        Catch ex As Exception
            TRANS.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Rewrites an existing header, then brings its detail lines in line with the object. It
    ''' removes the lines listed in ListOfDeletedIDs, updates lines that already have an id and
    ''' inserts the rest, all in one logged transaction.
    ''' </summary>
    Public Function Update(ByVal objAlteration As Model.CustomerAlteration) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim TRANS As SqlTransaction = conn.BeginTransaction()
        Try
            Dim SQL As String
            ' The row is found by both shop_id and order_altration_id. ref_type is always written
            ' as 'Order', whatever RefType the object holds. TryDate and CreditCardIDForAdvance
            ' get the same NULL rules as in Add.
            SQL = "Update tblShopOrderAlteration  SET " & _
                    " order_no = " & objAlteration.OrderNo & ", " & _
                    " order_date ='" & Format(objAlteration.OrderDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                     " delivery_date ='" & Format(objAlteration.DeliveryDate, "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                    " try_date =" & IIf(objAlteration.TryDate < DateAndTime.Now.Date.AddYears(-200), "NULL", " '" & Format(objAlteration.TryDate, "dd/MMM/yyyy hh:mm:ss tt") & "'") & ", " & _
                   " customer_name =N'" & EscapeSQL(objAlteration.CustomerName) & "', " & _
                    " customer_address =N'" & EscapeSQL(objAlteration.CustomerAddress) & "', " & _
                   " customer_contact_no =N'" & EscapeSQL(objAlteration.CustomerContactNo) & "', " & _
                    " total_amount =" & objAlteration.TotalAmount & ", " & _
                   " advance_received =" & objAlteration.AdvanceReceived & ", " & _
                   " ref_type ='Order', " & _
                    " employee_id =" & objAlteration.EmployeeID & " , " & _
                   " comments = N'" & EscapeSQL(objAlteration.Comments) & "'," & _
                    " PaymentMode_forAdvance = '" & EscapeSQL(objAlteration.PaymentModeforAdvance) & "', " & _
                    " Credit_Card_id_forAdvance = " & IIf(objAlteration.CreditCardIDForAdvance < 0, "NULL", objAlteration.CreditCardIDForAdvance) & " " & _
                    " WHERE shop_id = " & objAlteration.ShopID & " AND order_altration_id =  " & objAlteration.OrderAltrationID & ""
            SQLHelper.ExecuteScaler(TRANS, Data.CommandType.Text, SQL)
            objAlteration.ActivityLog.SQLType = "UPDATE"
            objAlteration.ActivityLog.TableName = "tblShopOrderAlteration"
            objAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objAlteration.ActivityLog, TRANS)
            'delete the deleted IDs
            If objAlteration.ListOfDeletedIDs.Length > 0 Then
                Dim DeletedIDsArr() As String
                DeletedIDsArr = Split(objAlteration.ListOfDeletedIDs, ",")
                ' The shop and alteration ids in the WHERE clause limit each delete to lines of
                ' this alteration, even when an id in the list belongs to another one.
                For i As Integer = 1 To DeletedIDsArr.Length - 1
                    SQL = "Delete from tblShopOrderDetail  WHERE shop_id = '" & objAlteration.ShopID & "' AND " & _
                          " order_altration_detail_id=" & CLng(DeletedIDsArr(i)) & " and Order_Altration_id=" & objAlteration.OrderAltrationID & ""
                    SQLHelper.ExecuteScaler(TRANS, Data.CommandType.Text, SQL)
                    objAlteration.ActivityLog.SQLType = "DELETE"
                    objAlteration.ActivityLog.TableName = "tblShopOrderDetail"
                    objAlteration.ActivityLog.SQL = SQL
                    UtilityDAL.BuildSQLLog(objAlteration.ActivityLog, TRANS)
                Next
            End If
            ' A detail id above 0 marks a line already in the table, which is updated in place.
            ' Zero or less marks a new line, which is inserted under the header's existing
            ' OrderAltrationID.
            For Each c As CustomerAlterationDtlItems In objAlteration.ListofAlterations
                ' In this branch garment is written as quoted, escaped text, while the insert
                ' branch converts it with CLng.
                If c.OrderAltrationDtlID > 0 Then
                    SQL = "UPDATE tblShopOrderDetail  SET " & _
                       " item_name ='" & EscapeSQL(c.ItemName) & "' , " & _
                       " qty = '" & c.Qty & "' , " & _
                       " unit_price = '" & c.UnitPrice & "' , " & _
                       " garment= '" & EscapeSQL(c.Garment) & "'  WHERE shop_id =" & _
                       " '" & c.ShopID & "' AND order_altration_detail_id =  '" & c.OrderAltrationDtlID & "' and Order_Altration_id=" & objAlteration.OrderAltrationID & ""
                    SQLHelper.ExecuteScaler(TRANS, CommandType.Text, SQL)
                    c.ActivityLog.SQLType = "UPDATE"
                    c.ActivityLog.TableName = "tblShopOrderDetail"
                    c.ActivityLog.SQL = SQL
                    UtilityDAL.BuildSQLLog(c.ActivityLog, TRANS)
                Else
                    ' The new line takes objAlteration.OrderAltrationID, so the header id must
                    ' already be set on the object before Update is called.
                    SQL = "INSERT INTO tblShopOrderDetail " & _
                     " (shop_id, order_altration_id, item_name, qty, unit_price,garment)   VALUES (" & _
                     c.ShopID & "," & objAlteration.OrderAltrationID & ",'" & EscapeSQL(c.ItemName) & "'," & c.Qty & "," & c.UnitPrice & "," & CLng(c.Garment) & ")"
                    SQLHelper.ExecuteScaler(TRANS, CommandType.Text, SQL)
                    c.ActivityLog.SQLType = "INSERT"
                    c.ActivityLog.TableName = "tblShopOrderDetail"
                    c.ActivityLog.SQL = SQL
                    UtilityDAL.BuildSQLLog(c.ActivityLog, TRANS)
                End If
            Next
            ' LogRef points the activity entry at the edited alteration. The header log's SQL
            ' still holds the last statement logged through it, which is the last DELETE if any
            ' lines were removed.
            objAlteration.ActivityLog.FormAction = "UPDATE"
            objAlteration.ActivityLog.LogRef = objAlteration.OrderAltrationID
            objAlteration.ActivityLog.RefType = "Order Alteration ID"
            UtilityDAL.BuildActivityLog(objAlteration.ActivityLog, TRANS)
            TRANS.Commit()
            Return True
        Catch SQLExcp As SqlException
            TRANS.Rollback()
            Throw SQLExcp
        Catch ex As Exception
            TRANS.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Removes an alteration and all its detail lines in one transaction, logging both deletes and
    ''' a final activity entry.
    ''' </summary>
    Public Function Delete(ByVal objAlteration As Model.CustomerAlteration) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim TRANS As SqlTransaction = conn.BeginTransaction()
        Try
            Dim SQL As String
            ' The detail lines go first, so no detail row is left pointing at a header that no
            ' longer exists. The numeric ids are quoted here, and SQL Server converts them back
            ' for the comparison.
            SQL = "Delete From tblShopOrderDetail   WHERE shop_id = '" & objAlteration.ShopID & "' AND" & _
                  " order_altration_id =  '" & objAlteration.OrderAltrationID & "'"

            SQLHelper.ExecuteScaler(TRANS, Data.CommandType.Text, SQL)
            objAlteration.ActivityLog.SQLType = "DELETE"
            objAlteration.ActivityLog.TableName = "tblShopOrderDetail"
            objAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objAlteration.ActivityLog, TRANS)

            ' The header delete runs after the detail delete and inside the same transaction, so a
            ' failure here also restores the detail lines.
            SQL = "Delete From tblShopOrderAlteration   WHERE shop_id = '" & objAlteration.ShopID & "' AND" & _
                  " order_altration_id =  '" & objAlteration.OrderAltrationID & "'"
            SQLHelper.ExecuteScaler(TRANS, Data.CommandType.Text, SQL)
            objAlteration.ActivityLog.SQLType = "DELETE"
            objAlteration.ActivityLog.TableName = "tblShopOrderAlteration"
            objAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objAlteration.ActivityLog, TRANS)
            objAlteration.ActivityLog.FormAction = "Delete"
            objAlteration.ActivityLog.LogRef = objAlteration.OrderAltrationID
            objAlteration.ActivityLog.RefType = "Order Alteration ID"
            UtilityDAL.BuildActivityLog(objAlteration.ActivityLog, TRANS)
            TRANS.Commit()
            Return True
        Catch SQLExcp As SqlException
            TRANS.Rollback()
            Throw SQLExcp
        Catch ex As Exception
            TRANS.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Records a payment against the outstanding balance. It stores the payment mode and card for
    ''' the balance and adds BalanceAmount to whatever balance_amount already holds.
    ''' </summary>
    Public Function UpdateBalance(ByVal objAlteration As Model.CustomerAlteration) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim TRANS As SqlTransaction = conn.BeginTransaction()
        Try
            Dim SQL As String
            ' balance_amount is accumulated, not replaced: 500 already stored plus 300 gives 800,
            ' and NULL plus 300 gives 300. The brackets keep a negative amount valid, since -200
            ' becomes + (-200). Credit_Card_id_forBalance is written as given, with no NULL
            ' mapping for negative ids.
            SQL = "Update tblShopOrderAlteration Set  PaymentMode_forBalance ='" & EscapeSQL(objAlteration.PaymentModeForBalance) & "'," & _
                  " Credit_Card_id_forBalance =" & objAlteration.CreditCardIDforBalance & ", balance_amount =  ISNULL(balance_amount,0) + (" & objAlteration.BalanceAmount & ")" & _
                  " WHERE order_altration_id = " & objAlteration.OrderAltrationID & " AND shop_id = " & objAlteration.ShopID & " "
            SQLHelper.ExecuteScaler(TRANS, Data.CommandType.Text, SQL)
            objAlteration.ActivityLog.SQLType = "UPDATE"
            objAlteration.ActivityLog.TableName = "tblShopOrderAlteration"
            objAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objAlteration.ActivityLog, TRANS)
            objAlteration.ActivityLog.FormAction = "UPDATE"
            objAlteration.ActivityLog.LogRef = objAlteration.OrderAltrationID
            objAlteration.ActivityLog.RefType = "Order Alteration ID"
            UtilityDAL.BuildActivityLog(objAlteration.ActivityLog, TRANS)
            TRANS.Commit()
            Return True
        Catch SQLExcp As SqlException
            TRANS.Rollback()
            Throw SQLExcp
        Catch ex As Exception
            TRANS.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Closes an alteration at the shop. It sets Status, the clear-at-shop date and the
    ''' clear-at-shop comments on one header, in a logged transaction.
    ''' </summary>
    Public Function CloseOrder(ByVal objAlteration As Model.CustomerAlteration) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim TRANS As SqlTransaction = conn.BeginTransaction()
        Try
            Dim SQL As String
            ' The date is sent as "dd-MMM-yyyy hh:m tt", with minutes not padded (9:05 PM gives
            ' "09:5 PM"), and parsed with CONVERT style 108.
            SQL = "Update tblShopOrderAlteration Set  Status ='" & EscapeSQL(objAlteration.Status) & "' , clear_at_shop_date =Convert(datetime,'" & Format(objAlteration.ClearAtShopDate, "dd-MMM-yyyy hh:m tt") & "',108), clear_at_shop_comments=N'" & EscapeSQL(objAlteration.ClearAtShopComments) & "'" & _
                  "  WHERE order_altration_id = '" & objAlteration.OrderAltrationID & "' AND shop_id = " & objAlteration.ShopID & " "
            SQLHelper.ExecuteScaler(TRANS, Data.CommandType.Text, SQL)
            objAlteration.ActivityLog.SQLType = "UPDATE"
            objAlteration.ActivityLog.TableName = "tblShopOrderAlteration"
            objAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objAlteration.ActivityLog, TRANS)
            objAlteration.ActivityLog.FormAction = "UPDATE"
            objAlteration.ActivityLog.LogRef = objAlteration.OrderAltrationID
            objAlteration.ActivityLog.RefType = "Order Alteration ID"
            UtilityDAL.BuildActivityLog(objAlteration.ActivityLog, TRANS)
            TRANS.Commit()
            Return True
        Catch SQLExcp As SqlException
            TRANS.Rollback()
            Throw SQLExcp
        Catch ex As Exception
            TRANS.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Marks an alteration as time-barred. It sets Status, time_barred_date and
    ''' time_barred_comments in a logged transaction, the same way CloseOrder sets the clear-at-shop
    ''' fields.
    ''' </summary>
    Public Function TimeBarred(ByVal objAlteration As Model.CustomerAlteration) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim TRANS As SqlTransaction = conn.BeginTransaction()
        Try
            Dim SQL As String
            ' Uses the same unpadded "hh:m tt" date text and CONVERT style 108 as CloseOrder.
            SQL = "Update tblShopOrderAlteration Set  Status ='" & EscapeSQL(objAlteration.Status) & "', time_barred_date =Convert(datetime,'" & Format(objAlteration.TimeBarredDate, "dd-MMM-yyyy hh:m tt") & "',108), time_barred_comments =N'" & EscapeSQL(objAlteration.TimeBarredComments) & "'" & _
                  "  WHERE order_altration_id = '" & objAlteration.OrderAltrationID & "' AND shop_id = " & objAlteration.ShopID & " "
            SQLHelper.ExecuteScaler(TRANS, Data.CommandType.Text, SQL)
            objAlteration.ActivityLog.SQLType = "UPDATE"
            objAlteration.ActivityLog.TableName = "tblShopOrderAlteration"
            objAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objAlteration.ActivityLog, TRANS)
            ' Unlike the other writers, this one does not set LogRef or RefType, so the activity
            ' entry carries whatever values the log object already held.
            objAlteration.ActivityLog.FormAction = "UPDATE"
            UtilityDAL.BuildActivityLog(objAlteration.ActivityLog, TRANS)
            TRANS.Commit()
            Return True
        Catch SQLExcp As SqlException
            TRANS.Rollback()
            Throw SQLExcp
        Catch ex As Exception
            TRANS.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
#Region " Maintain Account Transaction"
    ''' <summary>
    ''' Keeps the advance payment of an alteration in step with the account tables. It works out any
    ''' card commission, picks the account head, then inserts or updates the tblAccountTransactions
    ''' row and adjusts shop balances through MaintainShopAccountBalanceForCustomerOrders. ACTION
    ''' must be one of the EnumACTION names. All writes use Trans, but the lookups open their own
    ''' connections.
    ''' </summary>
    Private Function funcSaveMemberAccountInfo(ByRef ObjAlteration As Model.CustomerAlteration, ByVal AlterationID As Integer, ByVal Trans As SqlTransaction, ByVal ACTION As String, Optional ByVal strTransactionEntity As String = "") As Boolean
        Dim Success As Boolean = False
        Dim AccountID As Long
        Dim ac_cc_amount As Double
        Dim SQL, transaction_for As String
        Dim actionDate As Date
        Dim ReasonToCreditCustomerOrder As String = String.Empty

        Dim oCommon As New CommonDAL

        transaction_for = ("Customer Order")
        Try

            ' RefType is placed in both the credit_for label and the comment text. For example,
            ' RefType "Alteration" with RefNo 12 gives "Customer Alteration" and "Advance received
            ' for customer Alteration,Ref No:12".
            transaction_for = ("Customer " & EscapeSQL(ObjAlteration.RefType))
            ReasonToCreditCustomerOrder = ("Advance received for customer " & EscapeSQL(ObjAlteration.RefType) & ",Ref No:" & ObjAlteration.RefNo)

            ' A card id of 0 or more means the advance was paid by card. Its commission rate for
            ' this shop comes from tblDefShopCreditCards; with no matching row the commission is
            ' 0.
            If ObjAlteration.CreditCardIDForAdvance >= 0 Then
                SQL = "SELECT ISNULL(sc.credit_card_commission,0) as credit_card_commission FROM tblDefCreditCards cc, tblDefShopCreditCards sc " & _
                      " WHERE cc.credit_card_id = sc.credit_card_id AND    sc.credit_card_id = '" & ObjAlteration.CreditCardIDForAdvance & "' AND sc.shop_id = '" & ObjAlteration.ShopID & "'"
                Dim ReaderCreditCard As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL)
                Using (ReaderCreditCard)
                    If ReaderCreditCard.HasRows Then
                        While ReaderCreditCard.Read
                            'Credit card commission
                            ac_cc_amount = Convert.ToInt32(ReaderCreditCard("credit_card_commission"))
                            ac_cc_amount = Val(ObjAlteration.AdvanceReceived) * (ac_cc_amount / 100)
                        End While
                    Else
                        ac_cc_amount = 0
                    End If
                End Using
            End If

            ' Plain string comparison against "SAVE", "UPDATE" and "DELETE", so any other ACTION
            ' text matches none of the branches.
            If ACTION = EnumACTION.SAVE.ToString Then
                actionDate = ObjAlteration.OrderDate
            ElseIf ACTION = EnumACTION.UPDATE.ToString Or ACTION = EnumACTION.DELETE.ToString Then
                actionDate = ObjAlteration.DBDateForUpdate
            End If

            ' On UPDATE, the balance routine gets the alteration id. It reverses the amount of the
            ' existing account row and adds the new advance, to the "Customer Order" head for cash
            ' or the "Credit Card" head for card. Processing then continues to rewrite the
            ' transaction row.
            If ACTION = EnumACTION.UPDATE.ToString Then
                If ObjAlteration.CreditCardIDForAdvance < 0 Then
                    MaintainShopAccountBalanceForCustomerOrders(ObjAlteration, Trans, ObjAlteration.ShopID, "Customer Order", ObjAlteration.AdvanceReceived, AlterationID, False, 0, False)
                ElseIf ObjAlteration.CreditCardIDForAdvance >= 0 Then
                    MaintainShopAccountBalanceForCustomerOrders(ObjAlteration, Trans, ObjAlteration.ShopID, "Credit Card", ObjAlteration.AdvanceReceived, AlterationID, False, 0, False)
                End If
            ElseIf ACTION = EnumACTION.DELETE.ToString Then
                ' On DELETE, the balance routine reverses the old amount and removes the account
                ' row, checked against OrderDate and the last closing date. The function then
                ' returns True without reaching the insert or update code below.
                If ObjAlteration.CreditCardIDForAdvance < 0 Then
                    MaintainShopAccountBalanceForCustomerOrders(ObjAlteration, Trans, ObjAlteration.ShopID, "Customer Order", ObjAlteration.AdvanceReceived, AlterationID, True, 0, True, ObjAlteration.OrderDate)
                    funcSaveMemberAccountInfo = True
                    Exit Function
                ElseIf ObjAlteration.CreditCardIDForAdvance >= 0 Then
                    MaintainShopAccountBalanceForCustomerOrders(ObjAlteration, Trans, ObjAlteration.ShopID, "Credit Card", ObjAlteration.AdvanceReceived, AlterationID, True, 0, True, ObjAlteration.OrderDate)
                    funcSaveMemberAccountInfo = True
                    Exit Function
                End If
                Exit Function
            End If

            ' Picks the account head whose field_name equals strTransactionEntity. If the caller
            ' passes neither 'Credit Card' nor 'Customer Order', AccountID stays 0.
            SQL = "select account_id, field_name  from tblDefAccountHeads  where field_name in ('Credit Card','Customer Order')"
            Dim ReaderAccountInfo As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL)
            Using (ReaderAccountInfo)
                If ReaderAccountInfo.HasRows Then
                    While ReaderAccountInfo.Read
                        If strTransactionEntity = Convert.ToString(ReaderAccountInfo("field_name")) Then
                            AccountID = Convert.ToSingle(ReaderAccountInfo("Account_id"))
                        End If
                    End While
                End If
            End Using

            ' The card id sign is tested again below to choose between the cash and card
            ' statements.
            If ObjAlteration.CreditCardIDForAdvance < 0 Then
                Success = True
            Else
                Success = False
            End If

            ' An existing row for this alteration and shop means the advance was posted before, so
            ' it is rewritten. Otherwise a new row is inserted. BlnUpdatingBalance forces the
            ' insert path even when a row exists.
            SQL = "select customer_order_id from tblAccountTransactions  where customer_order_id ='" & AlterationID & "' and shop_id ='" & ObjAlteration.ShopID & "'"
            Dim ReaderExistingTransaction As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL)
            Using (ReaderExistingTransaction)
                ' The reader stays open across this whole block because the Using ends only after
                ' the writes, so the lookup connection is held while the statements run on Trans.
                If ReaderExistingTransaction.HasRows AndAlso Not ObjAlteration.BlnUpdatingBalance Then
                    If ObjAlteration.CreditCardIDForAdvance < 0 Then
                        If ACTION = EnumACTION.SAVE.ToString Then
                            ' For cash on SAVE, the balance is corrected before the row is
                            ' rewritten, because the balance routine reads the old amount from
                            ' this row to reverse it.
                            MaintainShopAccountBalanceForCustomerOrders(ObjAlteration, Trans, ObjAlteration.ShopID, "Customer Order", ObjAlteration.AdvanceReceived, ObjAlteration.OrderAltrationID, False, 0, False, ObjAlteration.OrderDate)
                        End If
                        ' The row is found by OrderAltrationID and POS_Code and is given the shop,
                        ' account, OrderDate as both date and time, the label, the advance amount
                        ' and the comment.
                        SQL = "update tblAccountTransactions set  shop_id = '" & ObjAlteration.ShopID & "' , account_id='" & AccountID & "' , " & _
                        " transaction_date='" & Format((ObjAlteration.OrderDate), "dd/MMM/yyyy hh:mm:ss tt") & "',  transaction_time='" & Format((ObjAlteration.OrderDate), "dd/MMM/yyyy hh:mm:ss tt") & "', " & _
                        " credit_for = '" & transaction_for & "',  amount= '" & ObjAlteration.AdvanceReceived & "',  comments = '" & ReasonToCreditCustomerOrder & "' " & _
                        " where customer_order_id='" & ObjAlteration.OrderAltrationID & "'  and POS_Code ='" & EscapeSQL(ObjAlteration.POSCode) & "'"
                        SQLHelper.ExecuteScaler(Trans, CommandType.Text, SQL)
                        ObjAlteration.ActivityLog.SQLType = "UPDATE"
                        ObjAlteration.ActivityLog.TableName = "tblAccountTransactions"
                        ObjAlteration.ActivityLog.SQL = SQL
                        UtilityDAL.BuildSQLLog(ObjAlteration.ActivityLog, Trans)
                    ElseIf ObjAlteration.CreditCardIDForAdvance < 0 Then
                    ElseIf ObjAlteration.CreditCardIDForAdvance >= 0 Then
                        ' The card version also stores the commission, rounded by Math.Round,
                        ' which rounds halves to the nearest even number: 60.5 becomes 60.
                        SQL = "update tblAccountTransactions set  shop_id = '" & ObjAlteration.ShopID & "' , account_id= '" & AccountID & "', " & _
                        "transaction_date='" & Format((ObjAlteration.OrderDate), "dd/MMM/yyyy hh:mm:ss tt") & "',  transaction_time='" & Format((ObjAlteration.OrderDate), "dd/MMM/yyyy hh:mm:ss tt") & "',  comments = '" & ReasonToCreditCustomerOrder & "',  amount= '" & ObjAlteration.AdvanceReceived & "',  credit_for = '" & transaction_for & "',  cc_commission = '" & Math.Round(ac_cc_amount) & "' " & _
                        " where Customer_Order_id='" & ObjAlteration.OrderAltrationID & "'  and POS_Code ='" & EscapeSQL(ObjAlteration.POSCode) & "'"
                        SQLHelper.ExecuteScaler(Trans, CommandType.Text, SQL)
                        ObjAlteration.ActivityLog.SQLType = "UPDATE"
                        ObjAlteration.ActivityLog.TableName = "tblAccountTransactions"
                        ObjAlteration.ActivityLog.SQL = SQL
                        UtilityDAL.BuildSQLLog(ObjAlteration.ActivityLog, Trans)
                        ' For card advances the balance is adjusted after the rewrite and with no
                        ' order id, so the routine only adds the new amount and reverses nothing.
                        If ACTION = EnumACTION.SAVE.ToString Then
                            MaintainShopAccountBalanceForCustomerOrders(ObjAlteration, Trans, ObjAlteration.ShopID, "Credit Card", ObjAlteration.AdvanceReceived, 0, False, 0, False, ObjAlteration.OrderDate)
                        End If
                    End If
                Else
                    If ACTION = EnumACTION.DELETE.ToString Then
                        Exit Function
                    End If
                    ' New rows record AlterationID as both customer_order_id and entity_id, and
                    ' use the label for credit_for and transaction_entity, so later lookups by
                    ' customer_order_id find them.
                    If ObjAlteration.CreditCardIDForAdvance < 0 Then
                        SQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, customer_order_id, Comments, transaction_time,credit_for,transaction_entity,entity_id,POS_Code) " & _
                            "values ('" & ObjAlteration.ShopID & "','" & AccountID & "','" & Format((ObjAlteration.OrderDate), "dd/MMM/yyyy hh:mm:ss tt") & "','" & ObjAlteration.AdvanceReceived & "','" & AlterationID & "','" & ReasonToCreditCustomerOrder & "','" & Format((ObjAlteration.OrderDate), "dd/MMM/yyyy hh:mm:ss tt") & "','" & transaction_for & "','" & transaction_for & "'," & AlterationID & ",'" & EscapeSQL(ObjAlteration.POSCode) & "')"
                        SQLHelper.ExecuteScaler(Trans, CommandType.Text, SQL)
                        ObjAlteration.ActivityLog.SQLType = "INSERT"
                        ObjAlteration.ActivityLog.TableName = "tblAccountTransactions"
                        ObjAlteration.ActivityLog.SQL = SQL
                        UtilityDAL.BuildSQLLog(ObjAlteration.ActivityLog, Trans)
                        If ACTION = EnumACTION.SAVE.ToString Then
                            ' A fresh posting has no earlier amount to reverse, so the balance
                            ' routine gets order id 0 and just adds the advance to the head's
                            ' running balance.
                            MaintainShopAccountBalanceForCustomerOrders(ObjAlteration, Trans, ObjAlteration.ShopID, "Customer Order", ObjAlteration.AdvanceReceived, 0, False, 0, False, ObjAlteration.OrderDate)
                        End If
                    ElseIf ObjAlteration.CreditCardIDForAdvance >= 0 Then
                        SQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, customer_order_id, Comments, cc_commission, credit_for, transaction_time,transaction_entity,entity_id,POS_Code) " & _
                               "values ('" & ObjAlteration.ShopID & "','" & AccountID & "','" & Format((ObjAlteration.OrderDate), "dd/MMM/yyyy hh:mm:ss tt") & "','" & ObjAlteration.AdvanceReceived & "','" & AlterationID & "','" & ReasonToCreditCustomerOrder & "','" & ac_cc_amount & "','" & transaction_for & "','" & Format((ObjAlteration.OrderDate), "dd/MMM/yyyy hh:mm:ss tt") & "','" & transaction_for & "'," & AlterationID & ",'" & EscapeSQL(ObjAlteration.POSCode) & "')"
                        SQLHelper.ExecuteScaler(Trans, CommandType.Text, SQL)
                        ObjAlteration.ActivityLog.SQLType = "INSERT"
                        ObjAlteration.ActivityLog.TableName = "tblAccountTransactions"
                        ObjAlteration.ActivityLog.SQL = SQL
                        UtilityDAL.BuildSQLLog(ObjAlteration.ActivityLog, Trans)
                        If ACTION = EnumACTION.SAVE.ToString Then
                            MaintainShopAccountBalanceForCustomerOrders(ObjAlteration, Trans, ObjAlteration.ShopID, "Credit Card", ObjAlteration.AdvanceReceived, 0, False, 0, False, ObjAlteration.OrderDate)
                        End If
                    End If
                End If
            End Using

            funcSaveMemberAccountInfo = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Adjusts tblAccountShopBAB, the running Accumulative_balance per shop and account. If an
    ''' earlier account row is found by CustomerOrderID or AcRecordID, its amount is first
    ''' subtracted from its own account. Then the row is either deleted or Transaction_Amount is
    ''' added to the ChargeToAccount head. Every write uses Trans and is logged.
    ''' </summary>
    Public Sub MaintainShopAccountBalanceForCustomerOrders(ByVal ObjAlteration As Model.CustomerAlteration, ByVal Trans As SqlTransaction, ByVal ShopID As Single, ByVal ChargeToAccount As String, ByVal Transaction_Amount As Double, Optional ByVal CustomerOrderID As Long = 0, Optional ByVal IsCustomerOrderDeleting As Boolean = False, Optional ByVal AcRecordID As Long = 0, Optional ByVal IsAcRecordDeleting As Boolean = False, Optional ByVal Transaction_date As Date = #1/1/1838#)
        Try
            Dim IsAcOldRecord As Boolean = False
            Dim AccountID As Integer
            Dim OldTransactionAmount As Double
            Dim SQL As String

            ' With both ids 0, no earlier row is looked up and the method only adds the new
            ' amount.
            If CustomerOrderID > 0 Or AcRecordID > 0 Then
                If CustomerOrderID > 0 Then
                    ' CustomerOrderID takes priority; AcRecordID is used only when no order id is
                    ' given.
                    SQL = "select account_record_id ,Account_id , amount   from tblAccountTransactions " & _
                          " where shop_id ='" & ShopID & "' and customer_order_id ='" & CustomerOrderID & "'"
                    Dim ReaderAccountInfo As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL)
                    Using (ReaderAccountInfo)
                        If ReaderAccountInfo.HasRows Then
                            IsAcOldRecord = True
                            ' If several rows match, the last one read supplies the record id,
                            ' account and amount that get reversed.
                            While ReaderAccountInfo.Read
                                AcRecordID = ReaderAccountInfo("account_record_id")
                                AccountID = ReaderAccountInfo("Account_id")
                                OldTransactionAmount = ReaderAccountInfo("amount")
                            End While
                        End If
                    End Using
                ElseIf AcRecordID > 0 Then
                    SQL = "select account_record_id ,Account_id , amount   from tblAccountTransactions " & _
                      " where shop_id ='" & ShopID & "' and account_record_id ='" & AcRecordID & "'"
                    Dim ReaderAccountInfo As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL)
                    Using (ReaderAccountInfo)
                        If ReaderAccountInfo.HasRows Then
                            IsAcOldRecord = True
                            While ReaderAccountInfo.Read
                                AcRecordID = ReaderAccountInfo("account_record_id")
                                AccountID = ReaderAccountInfo("Account_id")
                                OldTransactionAmount = ReaderAccountInfo("amount")
                            End While
                        End If
                    End Using
                End If
                ' For example, an old row of 1000 on account 7 takes 1000 off account 7's balance.
                ' A new 1500 for "Customer Order" then adds 1500 to that head, leaving a net
                ' change of +500 if both are the same account.
                If IsAcOldRecord Then
                    SQL = "Update tblAccountShopBAB set   " & _
                    "Accumulative_balance = Accumulative_balance - " & (Val(OldTransactionAmount)) & "  where shop_id ='" & ShopID & "' and Account_id ='" & AccountID & "'"
                    SQLHelper.ExecuteScaler(Trans, CommandType.Text, SQL)
                    ObjAlteration.ActivityLog.SQLType = "UPDATE"
                    ObjAlteration.ActivityLog.TableName = "tblAccountShopBAB"
                    ObjAlteration.ActivityLog.SQL = SQL
                    UtilityDAL.BuildSQLLog(ObjAlteration.ActivityLog, Trans)
                    ' Either delete flag removes the old account row after its amount is reversed.
                    ' The method then stops, so no new amount is added.
                    If IsCustomerOrderDeleting Then
                        DeleteTransaction(ObjAlteration, Trans, AcRecordID, ShopID, Transaction_date)
                        Exit Sub
                    ElseIf IsAcRecordDeleting Then
                        DeleteTransaction(ObjAlteration, Trans, AcRecordID, ShopID, Transaction_date)
                        Exit Sub
                    End If
                End If
            End If
            ' The head name is turned into an id by GetAccountID. A name with no account head
            ' gives 0, and the update matches no balance row.
            SQL = "Update tblAccountShopBAB set   " & _
                  "Accumulative_balance = Accumulative_balance + " & (Val(Transaction_Amount)) & "  where shop_id ='" & ShopID & "' and Account_id ='" & GetAccountID(ChargeToAccount) & "'"
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, SQL)
            ObjAlteration.ActivityLog.SQLType = "UPDATE"
            ObjAlteration.ActivityLog.TableName = "tblAccountShopBAB"
            ObjAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(ObjAlteration.ActivityLog, Trans)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Looks up an account head id by its field_name. If several rows match, the last one read
    ''' wins, and with no match the result is 0.
    ''' </summary>
    Private Function GetAccountID(ByVal Ac_Name As String) As Long
        Try
            Dim AccountID As Long
            Dim strSQL As String
            Dim myreader As SqlDataReader
            ' The name is escaped because heads are matched by their text.
            strSQL = "select account_id from tblDefAccountHeads where field_name ='" & EscapeSQL(Ac_Name) & "'"
            myreader = SqlHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            Using myreader
                If myreader.HasRows Then
                    While myreader.Read
                        AccountID = myreader("account_id")
                    End While
                Else
                    AccountID = 0
                End If
            End Using
            Return AccountID
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes one tblAccountTransactions row in Trans and logs it. It refuses, by throwing, when
    ''' the transaction date is not later than the shop's last closing date, so closed periods keep
    ''' their postings.
    ''' </summary>
    Private Function DeleteTransaction(ByVal ObjAlteration As Model.CustomerAlteration, ByVal Trans As SqlTransaction, ByVal AcRecordID As Long, ByVal ShopID As Single, Optional ByVal Transaction_date As Date = #1/1/1836#) As Boolean
        Try
            Dim SQL, ShiftType As String
            ShiftType = Utility.Utility.GetSystemConfigurationValue("Shift_Type")
            Dim ClosingDate As Date
            ' The "Shift_Type" configuration value decides which closing date applies: "Time" uses
            ' closing timestamps, and any other value uses closing dates.
            If ShiftType = "Time" Then
                ClosingDate = funGetLastClosingDate(ShopID, DateAndTime.Now.Date, False)
            Else
                ClosingDate = GetLastClosingDate(ShopID, DateAndTime.Now.Date, False)
            End If
            If IsDate(ClosingDate) Then
                ' The check applies on equality too: a closing at 31 Mar 11:59 PM blocks a
                ' transaction dated 31 Mar 10:00 AM. The exception propagates, so the caller's
                ' transaction rolls back. A caller that keeps the 1838 default date is refused
                ' whenever any closing date exists.
                If ClosingDate >= Transaction_date Then
                    DeleteTransaction = False
                    Throw New Exception("Action Failed. Transaction date is less than from last closing date.")
                End If
            End If

            ' The row is matched by record id and shop, so a record id from another shop deletes
            ' nothing.
            SQL = "delete from tblAccountTransactions " & _
                  "where Account_record_id ='" & AcRecordID & "' and  Shop_id ='" & ShopID & "'"
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, SQL)
            ObjAlteration.ActivityLog.SQLType = "DELETE"
            ObjAlteration.ActivityLog.TableName = "tblAccountTransactions"
            ObjAlteration.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(ObjAlteration.ActivityLog, Trans)

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the shop's last closing timestamp from tblDefShopOpenBalance. If no closing exists,
    ''' it returns the configured BUSINESS_START_DATE at 11:59 PM.
    ''' </summary>
    Private Function funGetLastClosingDate(ByVal ShopID As Integer, ByVal SourceDate As Date, ByVal IsSourceDate As Boolean) As Date
        Try
            Dim SQL As String
            Dim ldate As Date
            Dim Objdatereader As SqlDataReader
            ' With IsSourceDate set, every timestamp before SourceDate is read in descending
            ' order, and the loop keeps the value from the last row read. Otherwise only closings
            ' with a closing_balance count.
            If IsSourceDate AndAlso IsDate(SourceDate) Then
                SQL = "select transaction_time as closing_date from tblDefShopOpenBalance  where transaction_time <'" & SourceDate & "'  AND shop_id ='" & ShopID & "' Order by transaction_time desc"
            Else
                ' GROUP BY shop_id makes this return no rows at all when the shop has no closed
                ' balance, which leads to the start-date branch.
                SQL = " select max(transaction_time) as Closing_Date from tblDefShopOpenBalance  where shop_id = '" & ShopID & "' and  closing_balance is not null  GROUP BY shop_id"
            End If
            Objdatereader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, Data.CommandType.Text, SQL)
            Using (Objdatereader)
                If Objdatereader.HasRows Then
                    While Objdatereader.Read()
                        ' A NULL closing also falls back to BUSINESS_START_DATE at 11:59 PM, so
                        ' any transaction on the start day counts as already closed.
                        ldate = IIf(IsDBNull(Objdatereader("Closing_Date")), CDate(Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"), Objdatereader("Closing_Date"))
                    End While
                Else
                    ldate = CDate(Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM")
                End If
            End Using
            Return ldate
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Date-based counterpart of funGetLastClosingDate, reading the dated column. It has no
    ''' declared return type, so it returns Object, and callers convert the value.
    ''' </summary>
    Public Function GetLastClosingDate(ByVal ShopID As Integer, ByVal SourceDate As Date, ByVal IsSourceDate As Boolean)
        Try
            Dim SQL As String
            Dim Objdatereader As SqlDataReader
            If IsSourceDate AndAlso IsDate(SourceDate) Then
                ' Here the source date is moved back one day and the comparison is inclusive: for
                ' SourceDate 10 Apr, closings dated up to 9 Apr qualify.
                SQL = "select dated as closing_date from tblDefShopOpenBalance  where dated <='" & SourceDate.AddDays(-1) & "'  AND shop_id ='" & ShopID & "' Order by dated desc"
            Else
                SQL = " select max(dated) as Closing_Date from tblDefShopOpenBalance  where shop_id = '" & ShopID & "' and  closing_balance is not null  GROUP BY shop_id"
            End If
            Objdatereader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, Data.CommandType.Text, SQL)
            Using (Objdatereader)
                If Objdatereader.HasRows Then
                    While Objdatereader.Read()
                        GetLastClosingDate = IIf(IsDBNull(Objdatereader("Closing_Date")), CDate(Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"), Objdatereader("Closing_Date"))
                    End While
                Else
                    ' With no rows, the start date is returned without the 11:59 PM added in the
                    ' NULL case above. For example, a start date of 1 Jan gives 1 Jan midnight
                    ' here but 1 Jan 11:59 PM for a NULL row.
                    GetLastClosingDate = CDate(Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE"))
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Reports whether a balance payment has been recorded on the alteration: True when the stored
    ''' balance_amount is above 0.
    ''' </summary>
    Public Function IsBalanceActPerformed(ByVal ShopID As Integer, ByVal OrderAlterationID As Integer) As Boolean
        Try
            Dim Balance As Double = 0
            Dim SQL As String
            Dim drReader As SqlDataReader
            ' The SUM over a single alteration turns a NULL or missing balance into 0 through
            ' ISNULL, so the query always yields a number.
            SQL = " select Isnull(Sum(balance_amount),0) as Balance from tblShopOrderAlteration where order_altration_id=" & OrderAlterationID & " and shop_id= " & ShopID & " "
            drReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, Data.CommandType.Text, SQL)
            Using (drReader)
                If drReader.HasRows Then
                    While drReader.Read()
                        Balance = Convert.ToDouble(drReader("Balance"))
                    End While
                Else
                    Balance = 0
                End If

            End Using

            ' Only a positive total counts. A balance of 250 returns True, while 0, NULL or a net
            ' negative such as -100 returns False.
            If Balance > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
End Class
